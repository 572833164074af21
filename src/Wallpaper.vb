' Sets the Windows desktop wallpaper from a picture file, with an option to convert it to
' greyscale. Change first writes the tiling and style values under the current user's desktop
' registry key. It then produces a BMP in the wallpaper folder under My Pictures, whose path comes
' from the shared CopyFolder, and passes that file to SystemParametersInfo. MainForm.RootPath and
' MainForm.CurrentFile decide whether the picture already sits in that folder and how the copies
' are named. Failures are shown in a message box and returned as False.
Imports Microsoft.Win32

Public Class Wallpaper
    ''' <summary>
    ''' The ANSI entry point is declared, so the wallpaper path is marshalled as a narrow string.
    ''' </summary>
    Private Declare Function SystemParametersInfo Lib "user32" Alias "SystemParametersInfoA" (ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As String, ByVal fuWinIni As Integer) As Integer
    Private Const SPI_SETDESKWALLPAPER As Integer = 20
    Private Const SPIF_UPDATEINIFILE As Integer = &H1
    Private Const SPIF_SENDWININICHANGE As Integer = &H2

    Private _RegKey As RegistryKey
    Private _PictureBmp As String

    Private _imgPicture As Image
    Public Enum WallpaperStyle
        Centered
        Tiled
        Stretched
    End Enum
    ''' <summary>
    ''' Returns True once the wallpaper call has been made and False after a shown error. When
    ''' PicturePath is Nothing it returns the default False, because that branch falls through with
    ''' no Return and no message.
    ''' </summary>
    Public Function Change(ByVal PicturePath As String, ByVal wpStyle As WallpaperStyle, ByVal Greyscale As Boolean) As Boolean

        If PicturePath Is Nothing Then
        Else
            If IO.File.Exists(PicturePath) = True Then

                Try
                    ' If the key cannot be opened, the first call on the null result throws, and
                    ' the catch below returns False.
                    _RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Control Panel\Desktop", True)
                    ' The TileWallpaper/WallpaperStyle pair is written as centred 0/0, tiled 1/0
                    ' and stretched 0/2.
                    Select Case wpStyle
                        Case WallpaperStyle.Centered
                            _RegKey.SetValue("TileWallpaper", "0")
                            _RegKey.SetValue("WallpaperStyle", "0")
                        Case WallpaperStyle.Tiled
                            _RegKey.SetValue("TileWallpaper", "1")
                            _RegKey.SetValue("WallpaperStyle", "0")
                        Case WallpaperStyle.Stretched
                            _RegKey.SetValue("TileWallpaper", "0")
                            _RegKey.SetValue("WallpaperStyle", "2")
                    End Select

                    ' Flush writes the style values out before the wallpaper is applied further
                    ' down.
                    _RegKey.Flush()
                    _RegKey.Close()

                    ' True when the folder being viewed is the copy folder itself; CopyFolder ends
                    ' in a separator, so RootPath gets one added to match.
                    If MainForm.RootPath & IO.Path.DirectorySeparatorChar = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures) & CopyFolder Then

                        ' Inside the copy folder, a colour BMP is already in the right format, so
                        ' it is copied to "Current Wallpaper.bmp" and not decoded and resaved. The
                        ' copy overwrites any earlier one.
                        If MainForm.CurrentFile.ToUpper.EndsWith(".BMP") And Greyscale = False Then
                            ' The copy is skipped when the current picture is already that file,
                            ' since it would be copying onto itself.
                            If System.IO.Path.GetFileNameWithoutExtension(MainForm.CurrentFile) = "Current Wallpaper" Then
                            Else
                                System.IO.File.Copy(MainForm.CurrentFile, IO.Path.Combine(MainForm.RootPath, "Current Wallpaper.bmp"), True)
                            End If
                            _PictureBmp = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures) & CopyFolder & "Current Wallpaper.Bmp"
                        Else
                            ' Greyscale pictures and non-BMP files here take the same
                            ' load-and-resave route as pictures outside the copy folder.
                            If Greyscale Then
                                Dim imgOriginal As Image = Image.FromFile(MainForm.CurrentFile)
                                Dim bmpGreyscale As New Bitmap(imgOriginal.Width, imgOriginal.Height)
                                Dim grx As Graphics = Graphics.FromImage(bmpGreyscale)
                                ' Each output colour channel becomes 0.3 R + 0.59 G + 0.11 B and
                                ' alpha is kept. For example, pure red (255,0,0) comes out as
                                ' about 76.5 in all three channels, a dark grey.
                                Dim cmxPicture As New System.Drawing.Imaging.ColorMatrix(New Single()() { _
                                    New Single() {0.3, 0.3, 0.3, 0, 0}, _
                                    New Single() {0.59, 0.59, 0.59, 0, 0}, _
                                    New Single() {0.11, 0.11, 0.11, 0, 0}, _
                                    New Single() {0, 0, 0, 1, 0}, _
                                    New Single() {0, 0, 0, 0, 1}})
                                Dim iaAttributes As New System.Drawing.Imaging.ImageAttributes()
                                iaAttributes.SetColorMatrix(cmxPicture)
                                ' Drawing through the attributes onto a blank bitmap of the same
                                ' size applies the matrix to every pixel. The source is then
                                ' disposed so that only the new bitmap is kept.
                                grx.DrawImage(imgOriginal, New Rectangle(0, 0, imgOriginal.Width, imgOriginal.Height), 0, 0, imgOriginal.Width, imgOriginal.Height, GraphicsUnit.Pixel, iaAttributes)
                                _imgPicture = bmpGreyscale
                                grx.Dispose()
                                iaAttributes.Dispose()
                                imgOriginal.Dispose()
                            Else
                                ' The colour route loads PicturePath, while the greyscale route
                                ' above loads MainForm.CurrentFile.
                                _imgPicture = Image.FromFile(PicturePath, True)
                            End If

                            ' CreateDirectory builds every missing level, so the nested wallpaper
                            ' folder appears on first use.
                            If System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures) & CopyFolder) = False Then
                                System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures) & CopyFolder)
                            End If

                            ' The picture is saved twice: under the current file's own base name,
                            ' then as "Current Wallpaper.Bmp", which is the path finally applied.
                            ' For example, a.jpg produces a.Bmp and Current Wallpaper.Bmp in the
                            ' copy folder.
                            _PictureBmp = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures) & CopyFolder & System.IO.Path.GetFileNameWithoutExtension(MainForm.CurrentFile) & ".Bmp"
                            _imgPicture.Save(_PictureBmp, Imaging.ImageFormat.Bmp)

                            _PictureBmp = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures) & CopyFolder & "Current Wallpaper.Bmp"
                            _imgPicture.Save(_PictureBmp, Imaging.ImageFormat.Bmp)
                            _imgPicture.Dispose()

                        End If
                    Else
                        ' Outside the copy folder every picture, BMP or not, is resaved; the steps
                        ' mirror the greyscale and save branch above.
                        If Greyscale Then
                            Dim imgOriginal As Image = Image.FromFile(MainForm.CurrentFile)
                            Dim bmpGreyscale As New Bitmap(imgOriginal.Width, imgOriginal.Height)
                            Dim grx As Graphics = Graphics.FromImage(bmpGreyscale)
                            Dim cmxPicture As New System.Drawing.Imaging.ColorMatrix(New Single()() { _
                                New Single() {0.3, 0.3, 0.3, 0, 0}, _
                                New Single() {0.59, 0.59, 0.59, 0, 0}, _
                                New Single() {0.11, 0.11, 0.11, 0, 0}, _
                                New Single() {0, 0, 0, 1, 0}, _
                                New Single() {0, 0, 0, 0, 1}})
                            Dim iaAttributes As New System.Drawing.Imaging.ImageAttributes()
                            iaAttributes.SetColorMatrix(cmxPicture)
                            grx.DrawImage(imgOriginal, New Rectangle(0, 0, imgOriginal.Width, imgOriginal.Height), 0, 0, imgOriginal.Width, imgOriginal.Height, GraphicsUnit.Pixel, iaAttributes)
                            _imgPicture = bmpGreyscale
                            grx.Dispose()
                            iaAttributes.Dispose()
                            imgOriginal.Dispose()
                        Else
                            _imgPicture = Image.FromFile(PicturePath, True)
                        End If

                        If System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures) & CopyFolder) = False Then
                            System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures) & CopyFolder)
                        End If

                        _PictureBmp = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures) & CopyFolder & System.IO.Path.GetFileNameWithoutExtension(MainForm.CurrentFile) & ".Bmp"
                        _imgPicture.Save(_PictureBmp, Imaging.ImageFormat.Bmp)

                        _PictureBmp = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures) & CopyFolder & "Current Wallpaper.Bmp"
                        _imgPicture.Save(_PictureBmp, Imaging.ImageFormat.Bmp)
                        _imgPicture.Dispose()
                    End If

                    ' At this point every branch has left _PictureBmp on the "Current
                    ' Wallpaper.Bmp" path. The two flags write the choice to the user profile and
                    ' broadcast the change so that open windows update.
                    SystemParametersInfo(SPI_SETDESKWALLPAPER, 0, _PictureBmp, SPIF_UPDATEINIFILE Or SPIF_SENDWININICHANGE)

                Catch ex As Exception

                    ' Any exception in the block, whether from the registry, image decoding or
                    ' file I/O, ends here. The wording differs only when a greyscale wallpaper is
                    ' made from "Current Wallpaper" itself.
                    If System.IO.Path.GetFileNameWithoutExtension(MainForm.CurrentFile) = "Current Wallpaper" And Greyscale = True Then
                        MessageBox.Show("Sorry - unable to use this file as your wallpaper." & vbCrLf & "There are certain limitations in resaving the" & vbCrLf & "'Current Wallpaper.bmp' file itself as greyscale!" & vbCrLf & vbCrLf, "Picture Viewer Pro - Wallpaper Function", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else
                        MessageBox.Show("Sorry - unable to use this file as your wallpaper.", "Picture Viewer Pro - Wallpaper Function", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    Return False
                End Try
            Else
                ' A path to a missing file is rejected before any registry value is changed.
                MessageBox.Show("Invalid picture path.", "Picture Viewer Pro - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            Return True
        End If

    End Function
    ''' <summary>
    ''' Both separators are needed, because this is appended straight to the pictures folder path
    ''' and file names are appended straight to it.
    ''' </summary>
    Public Shared CopyFolder As String = IO.Path.DirectorySeparatorChar & IO.Path.Combine("Picture Viewer Pro", "Wallpaper") & IO.Path.DirectorySeparatorChar

End Class
