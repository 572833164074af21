/*
 * user32.c - stand-in for the two functions of the Windows user32.dll that
 * the photo viewer calls: GetAsyncKeyState and SystemParametersInfoA.
 * Mono loads it as libuser32.so from the folder of the calling assembly.
 *
 * Build: gcc -shared -fPIC -O2 -o libuser32.so user32.c -lX11
 */
#include <X11/Xlib.h>
#include <X11/keysym.h>
#include <pthread.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <errno.h>
#include <sys/stat.h>

#define SPI_SETDESKWALLPAPER 20

static Display *dpy;
static int dpy_tried;
static pthread_mutex_t dpy_lock = PTHREAD_MUTEX_INITIALIZER;

/* Windows virtual-key code -> X keysym, or NoSymbol when not supported. */
static KeySym vk_to_keysym(int vk)
{
	if (vk >= 0x41 && vk <= 0x5A)		/* A-Z */
		return XK_a + (vk - 0x41);
	if (vk >= 0x30 && vk <= 0x39)		/* 0-9 */
		return XK_0 + (vk - 0x30);
	if (vk >= 0x60 && vk <= 0x69)		/* NumPad0-9 */
		return XK_KP_0 + (vk - 0x60);
	switch (vk) {
	case 0x1B: return XK_Escape;
	case 0x20: return XK_space;
	case 0x6B: return XK_KP_Add;
	case 0x6D: return XK_KP_Subtract;
	case 0x6E: return XK_KP_Decimal;
	case 0xBB: return XK_equal;		/* Oemplus: the '=' / '+' key */
	case 0xBC: return XK_comma;
	case 0xBD: return XK_minus;
	case 0xBE: return XK_period;
	case 0xDB: return XK_bracketleft;
	case 0xDD: return XK_bracketright;
	}
	return NoSymbol;
}

/*
 * True when X keycode kc gives sym on its first two levels. A keysym can sit
 * on more than one key (KP_Decimal is on the keypad's Delete key and on
 * another), so every key that is down is checked rather than just the one
 * XKeysymToKeycode would pick.
 */
static int key_gives(KeyCode kc, KeySym sym)
{
	KeySym *syms;
	int per, i, hit = 0;

	syms = XGetKeyboardMapping(dpy, kc, 1, &per);
	if (!syms)
		return 0;
	for (i = 0; i < per && i < 2; i++)
		if (syms[i] == sym)
			hit = 1;
	XFree(syms);
	return hit;
}

/* High bit set (negative) while the key is down, 0 otherwise. */
int GetAsyncKeyState(int vk)
{
	KeySym sym = vk_to_keysym(vk);
	char keys[32];
	int kc, down = 0;

	if (sym == NoSymbol)
		return 0;
	pthread_mutex_lock(&dpy_lock);
	if (!dpy && !dpy_tried) {
		dpy_tried = 1;
		dpy = XOpenDisplay(NULL);
	}
	if (dpy) {
		XQueryKeymap(dpy, keys);
		for (kc = 8; kc < 256 && !down; kc++)
			if (((keys[kc / 8] >> (kc % 8)) & 1) && key_gives(kc, sym))
				down = 1;
	}
	pthread_mutex_unlock(&dpy_lock);
	return down ? (int)(short)0x8000 : 0;
}

/* mkdir that is content when the folder is already there. */
static int make_dir(const char *path)
{
	return (mkdir(path, 0700) == 0 || errno == EEXIST) ? 0 : -1;
}

/* The stand-in desktop: SPI_SETDESKWALLPAPER records the path it is given. */
int SystemParametersInfoA(int uAction, int uParam, const char *pvParam, int fWinIni)
{
	const char *home = getenv("HOME");
	char path[4096];
	FILE *f;
	int ok;

	(void)uParam;
	(void)fWinIni;
	if (uAction != SPI_SETDESKWALLPAPER || !pvParam || !home || !*home)
		return 0;

	snprintf(path, sizeof path, "%s/.local", home);
	if (make_dir(path)) return 0;
	snprintf(path, sizeof path, "%s/.local/share", home);
	if (make_dir(path)) return 0;
	snprintf(path, sizeof path, "%s/.local/share/stand-in-desktop", home);
	if (make_dir(path)) return 0;
	snprintf(path, sizeof path, "%s/.local/share/stand-in-desktop/wallpaper", home);

	f = fopen(path, "w");
	if (!f)
		return 0;
	ok = fprintf(f, "%s\n", pvParam) >= 0;
	if (fclose(f) != 0)
		ok = 0;
	return ok;
}
