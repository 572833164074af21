#!/bin/sh
# Starts Picture Viewer Pro under Mono with the stand-ins of stubs/ (see README.md):
#   ./run.sh [image file]
# on $DISPLAY, or on a virtual display of its own (xvfb-run) when there is none.
here=$(cd "$(dirname "$0")" && pwd)
exe="$here/src/bin/Debug/net48/PictureViewerPro.exe"
[ -f "$exe" ] || dotnet build "$here/src" > /dev/null || exit 1
# Windows always has HKCU\Control Panel\Desktop, which setting a wallpaper writes to; Mono keeps
# HKCU under ~/.mono/registry/CurrentUser, with key folders in lower case.
mkdir -p "$HOME/.mono/registry/CurrentUser/control panel/desktop"
# explorer.exe and hh.exe stand in for Windows Explorer and the help viewer.
PATH="$here/stubs:$PATH"
export PATH
# Without RENDER, cairo (under Mono's libgdiplus) draws a 24-bit image shown at its own size.
CAIRO_DEBUG=xrender-version=0.0
export CAIRO_DEBUG
if [ -n "$DISPLAY" ]; then
    exec mono "$exe" "$@"
fi
exec xvfb-run -a -s "-screen 0 1920x1200x24" mono "$exe" "$@"
