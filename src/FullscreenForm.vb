' Shows the current image of a shared file list full screen, scaled and centred, with a top and a
' bottom info bar built from the file, its EXIF property items and the viewer's modes. Key, mouse
' and wheel handlers change shared state such as FileIndex, the display flags, selection marks,
' slideshow speed and opacity, then redraw through RenderCurrentImageWithUpdate and ShowStatus.
' Most actions flash a message on the top bar, pause with Sleep and then restore the status text.
' Sleep clears Unlocked while it pumps messages, and the input handlers ignore input while
' Unlocked is false, so the slideshow and the batch copy or conversion of marked files run inside
' one call and poll keys with GetAsyncKeyState instead. Several ways of closing the form first set
' a shared flag naming the request and release the displayed file, and deletion sends files to the
' Recycle Bin through the shell.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.Text
Imports Picture_Viewer_Pro.MainForm

''' <summary>
''' The display state this form reads and writes, such as CurrentFile, FileIndex, MaxIndex,
''' FilteredFiles, StatusArray, ViewStatus and the mode flags, is declared outside this class, so
''' every change made here outlives the form.
''' </summary>
Public Class FullscreenForm

    ''' <summary>
    ''' Binary unit sizes for FormatBytes: each constant is 1024 times the one before it, from 1024
    ''' for KB up to 1024^8 for YB. They are held as Double, and from ZB on the values are beyond
    ''' the Long range.
    ''' </summary>
    Private Const ONE_KB As Double = 1024
    Private Const ONE_MB As Double = 1048576
    Private Const ONE_GB As Double = 1073741824
    Private Const ONE_TB As Double = 1099511627776
    Private Const ONE_PB As Double = 1125899906842624
    Private Const ONE_EB As Double = 1152921504606846976
    Private Const ONE_ZB As Double = 1180591620717411303424.0
    Private Const ONE_YB As Double = 1208925819614629174706176.0
    ''' <summary>
    ''' Greyscale matrix in GDI+ row layout: row i holds the weight of input channel i (R, G, B, A,
    ''' then a constant row) in each output channel. Each of the output R, G and B is 0.3R + 0.59G +
    ''' 0.11B, alpha passes through unchanged and there is no offset. Pure red (255,0,0) gives 76.5
    ''' in all three channels, and white stays white because the weights sum to 1. The display, the
    ''' greyscale toggle and batch conversion all use this one field.
    ''' </summary>
    Public cm As New ColorMatrix(New Single()() {New Single() {0.3, 0.3, 0.3, 0, 0}, New Single() {0.59, 0.59, 0.59, 0, 0}, New Single() {0.11, 0.11, 0.11, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {0, 0, 0, 0, 1}})

    ''' <summary>
    ''' Reads the live state of a key from user32, whatever window has focus and whether or not
    ''' messages have been pumped. The slideshow and batch loops need this because they run inside a
    ''' single handler while Unlocked is false, so they get no KeyDown events.
    ''' </summary>
    <DllImport("user32", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> Public Shared Function GetAsyncKeyState(ByVal key As Keys) As Integer
    End Function
    ''' <summary>
    ''' Managed mirror of the shell's SHFILEOPSTRUCT, passed to SHFileOperationA. The call reads the
    ''' fields by position, so their order and types must stay as they are. The strings are
    ''' marshalled as ANSI to match the A entry point.
    ''' </summary>
    Private Structure SHFILEOPSTRUCT
        Dim hwnd As IntPtr
        Dim wFunc As Integer
        Dim pFrom As String
        Dim pTo As String
        Dim fFlags As Short
        Dim fAnyOperationsAborted As Boolean
        Dim hNameMappings As IntPtr
        Dim lpszProgressTitle As String
    End Structure
    ''' <summary>
    ''' FO_DELETE selects the delete operation. FOF_ALLOWUNDO makes the shell move the file to the
    ''' Recycle Bin instead of erasing it, and FOF_NOCONFIRMATION suppresses the shell's own prompt,
    ''' because DeleteImages asks first.
    ''' </summary>
    Private Const FO_DELETE As Short = &H3
    Private Const FOF_ALLOWUNDO As Short = &H40
    Private Const FOF_NOCONFIRMATION As Short = &H10
    ''' <summary>
    ''' ExactSpelling with the explicit SHFileOperationA entry point binds the ANSI export by name.
    ''' ByRef passes the structure as the pointer the function expects.
    ''' </summary>
    <DllImport("shell32.dll", EntryPoint:="SHFileOperationA", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Shared Function SHFileOperation(ByRef lpFileOp As SHFILEOPSTRUCT) As Integer
    End Function

    ''' <summary>
    ''' The high bit of GetAsyncKeyState's result is set while the key is down, which makes the
    ''' value negative. The test is therefore true only for a key held at the moment of the call,
    ''' and a key pressed and released between two polls is not seen.
    ''' </summary>
    Private Function IsKeyPressed(ByVal key As Keys) As Boolean
        Return GetAsyncKeyState(key) < 0
    End Function

#Region "Basic Form routines"

#Region "Basic Form controls"

    ''' <summary>
    ''' A blocking pause that keeps the window painting: the thread sleeps, then DoEvents handles
    ''' the paint and input messages that queued up. Unlocked is saved to the shared
    ''' StoredStatusForSleep and cleared first, so any KeyDown, MouseDown or MouseWheel event that
    ''' DoEvents delivers is ignored by its handler. Unlocked is then restored to the saved value.
    ''' </summary>
    Public Sub Sleep(ByVal MilliSeconds As Integer)
        StoredStatusForSleep = Unlocked
        Unlocked = False
        Threading.Thread.Sleep(MilliSeconds)
        Application.DoEvents()
        Unlocked = StoredStatusForSleep
    End Sub
    ''' <summary>
    ''' Sizes the form to the screen, hides the cursor, applies opacity when transparency is on,
    ''' then draws the current image. In full-screen slideshow mode the whole slideshow runs from
    ''' inside Load, and the form closes itself when the slideshow returns, however it ended.
    ''' </summary>
    Private Sub FullscreenForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Transparency Then
            ' FormOpacity is kept in tenths from 0 to 10, so 7 gives an Opacity of 0.7.
            Opacity = FormOpacity / 10
        End If

        ' The cursor stays hidden while this form is up; the paths that open a dialog or close the
        ' form show it again first.
        Cursor.Hide()
        Width = ScreenWidth
        Height = ScreenHeight

        ' Both bars span the full form width and are at least 29 pixels high.
        ' RenderCurrentImageWithUpdate places them using that 29 and its half, 14.5.
        TopInfoBar.MinimumSize = New Size(Width, 29)
        BottomInfoBar.MinimumSize = New Size(Width, 29)

        Call SetInfoBarsFontSize()

        Call RenderCurrentImageWithUpdate()

        If FullScreenSSMode Then
            Call SlideShowMode()
            Call Sleep(400) ' Show End Of Slide Show Message
            Cursor.Show()
            ' The image is disposed before Close because Image.FromFile keeps its source file
            ' locked until the image is disposed.
            ImagePictureBox.Image.Dispose()
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Reloads CurrentFile into the picture box, sizes and centres the box for the current aspect
    ''' mode, places the info bars, refreshes the RAW file name and the status text, then forces a
    ''' repaint. Every navigation step and most display toggles end here, so CurrentFile must name a
    ''' loadable image; a failing Image.FromFile throws out of this method.
    ''' </summary>
    Private Sub RenderCurrentImageWithUpdate()
        ' The old image is disposed first, which releases the lock on its file and frees its
        ' memory before the next load.
        If Not ImagePictureBox.Image Is Nothing Then ImagePictureBox.Image.Dispose() : ImagePictureBox.Image = Nothing
        If GreyScaleMode Then
            ' Create Via Greyscale [ColorMatrix]
            Dim img As Image = Image.FromFile(CurrentFile)
            ' A new Bitmap is drawn through the greyscale matrix instead of changing the loaded
            ' image. The loaded file image can then be disposed at once and its lock released,
            ' while the grey copy stays on screen.
            Dim bmp As Bitmap = New Bitmap(img.Width, img.Height)
            Dim g As Graphics = Graphics.FromImage(bmp)

            ' EXIF property items are copied to the new bitmap because ShowStatus and the info
            ' commands read their metadata from ImagePictureBox.Image. Without the copy, the bars
            ' would lose all camera data in greyscale mode. Items the bitmap rejects are skipped
            ' one at a time.
            For Each p As PropertyItem In img.PropertyItems
                Try : bmp.SetPropertyItem(p) : Catch ex As NotSupportedException : End Try
            Next

            Dim attributes As New ImageAttributes()
            attributes.SetColorMatrix(cm)
            g.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height), 0, 0, img.Width, img.Height, _
             GraphicsUnit.Pixel, attributes)
            ImagePictureBox.Image = bmp
            g.Dispose()
            img.Dispose()
        Else
            ' In colour mode the file image itself is shown, so its file stays locked until the
            ' next render or close disposes it.
            ImagePictureBox.Image = Image.FromFile(CurrentFile)
        End If

        If LockedAspectRatio Then
            ' The image is scaled until it touches the screen on one axis. Width / (image aspect)
            ' is the height the image would need at full screen width; if that is at least the
            ' screen height, height is the limiting side. On 1920x1080 a 4000x3000 image (aspect
            ' 1.333) needs 1440 ≥ 1080, so it becomes 1440x1080. A 6000x2000 image (aspect 3)
            ' needs only 640, so it becomes 1920x640. Small images are enlarged by the same rule.
            If AutoExpandSmall Then
                ' Fill Screen
                If Width / (ImagePictureBox.Image.Width / ImagePictureBox.Image.Height) >= Height Then
                    ImagePictureBox.Height = Height
                    ' The Double results are converted to Integer on assignment, rounding to
                    ' nearest with halves going to the even number.
                    ImagePictureBox.Width = Height * (ImagePictureBox.Image.Width / ImagePictureBox.Image.Height)
                Else
                    ImagePictureBox.Width = Width
                    ImagePictureBox.Height = Width / (ImagePictureBox.Image.Width / ImagePictureBox.Image.Height)
                End If
            Else
                ' Don't Expand Small Images
                If ImagePictureBox.Image.Height < Height And ImagePictureBox.Image.Width < Width Then
                    ' With both sides smaller than the screen the image keeps its native size, so
                    ' 800x600 stays 800x600 on 1920x1080. An image larger on either axis falls to
                    ' the branches below and is shrunk by the same fit rule as the expanding case.
                    ImagePictureBox.Width = ImagePictureBox.Image.Width
                    ImagePictureBox.Height = ImagePictureBox.Image.Height
                ElseIf Width / (ImagePictureBox.Image.Width / ImagePictureBox.Image.Height) >= Height Then
                    ImagePictureBox.Height = Height
                    ImagePictureBox.Width = Height * (ImagePictureBox.Image.Width / ImagePictureBox.Image.Height)
                Else
                    ImagePictureBox.Width = Width
                    ImagePictureBox.Height = Width / (ImagePictureBox.Image.Width / ImagePictureBox.Image.Height)
                End If
            End If
        Else
            ' With the aspect ratio unlocked, the box covers the whole form whatever the image's
            ' own proportions; how the image fills it depends on the box's sizing mode.
            ImagePictureBox.Height = Height
            ImagePictureBox.Width = Width
        End If

        ' Centres the box. A 1920x640 box on 1920x1080 is placed at (0, 220). X uses ScreenWidth
        ' and Y the form Height; Load set Width to ScreenWidth, so both refer to the form.
        ImagePictureBox.Location = New Point(ScreenWidth / 2 - ImagePictureBox.Width / 2, _
                                             (Height - ImagePictureBox.Height) / 2)

        ' Each bar is centred in the empty band above or below the image. The band is (Height -
        ' box height) / 2 tall, its middle lies at a quarter of the free height, and 14.5 is half
        ' the 29-pixel bar. For a 640-high image on a 1080 screen the band is 220, so the top bar
        ' goes to 110 - 14.5 = 95.5 and the bottom bar to 955.5, each rounded on conversion. When
        ' the band is 29 pixels or less, the bars are pinned to the screen edges over the image.
        If ImagePictureBox.Location.Y / 2 - 14.5 <= 0 Then
            TopInfoBar.Location = New Point(0, 0)
            BottomInfoBar.Location = New Point(0, Height - 29)
        Else
            TopInfoBar.Location = New Point(0, (Height - ImagePictureBox.Height) / 4 - 14.5)
            BottomInfoBar.Location = New Point(0, Height - (Height - ImagePictureBox.Height) / 4 - 14.5)
        End If


        ' For RAW File Support
        RawFullFileName = GetRealFileName(Path.Combine(RawPath, IO.Path.GetFileNameWithoutExtension(CurrentFile) & RAWFileFormat))
        ' ShowStatus runs after the RAW name is set because it tests that file for its '(Raw
        ' Version Exists)' note.
        Call ShowStatus()

        ' Update repaints at once. During a slideshow the UI thread stays inside SlideShowMode and
        ' pumps messages only within Sleep.
        Call Update()
    End Sub
    ''' <summary>
    ''' Clicks over the picture box are raised on the box, not on the form, so they are handled
    ''' here; Me_MouseDown does the same for the rest of the form. Left closes the form without
    ''' setting a flag, right toggles the enlarging of small images, the first extra button toggles
    ''' the info bars, and the second sets ExitProgramFlag and closes. Nothing happens while
    ''' Unlocked is false.
    ''' </summary>
    Private Sub ImagePictureBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImagePictureBox.MouseDown
        If Unlocked Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Cursor.Show()
                ImagePictureBox.Image.Dispose()
                Close()
            End If
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Call ToggleAutoExpandSmall()
            End If
            If e.Button = Windows.Forms.MouseButtons.XButton1 Then
                Call FlipStatus()
            End If
            If e.Button = Windows.Forms.MouseButtons.XButton2 Then
                Cursor.Show()
                ImagePictureBox.Image.Dispose()
                ExitProgramFlag = True
                Close()
            End If
        End If
    End Sub
#End Region

#End Region

#Region "General Routines"

    ''' <summary>
    ''' Same button mapping as ImagePictureBox_MouseDown, for clicks on the form outside the picture
    ''' box; the two handlers must be changed together.
    ''' </summary>
    Private Sub Me_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If Unlocked Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Cursor.Show()
                ImagePictureBox.Image.Dispose()
                Close()
            End If
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Call ToggleAutoExpandSmall()
            End If
            If e.Button = Windows.Forms.MouseButtons.XButton1 Then
                Call FlipStatus()
            End If
            If e.Button = Windows.Forms.MouseButtons.XButton2 Then
                Cursor.Show()
                ImagePictureBox.Image.Dispose()
                ExitProgramFlag = True
                Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key map for the viewer, ignored while Unlocked is false. Keys that leave the viewer set a
    ''' shared flag naming the request: C sets CloseFSPicture, M MailFS, H HideFS, W WallpaperFS and
    ''' Escape ExitProgramFlag, while F and Enter set none. They then show the cursor, dispose the
    ''' image to free its file and close. Selection keys do nothing when DisableSelectionFeatures is
    ''' set, and each digit on the main row and the keypad maps to the same action.
    ''' </summary>
    Private Sub FullscreenForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If Unlocked Then
            ' Screen Keyboard
            Select Case e.KeyCode
                ' Image Traversal [Banks Of Six & Five]
                Case Keys.Home : Call FirstImage()
                Case Keys.End : Call LastImage()
                Case Keys.PageUp : Call PreviousImage()
                Case Keys.PageDown : Call NextImage()
                Case Keys.Delete : Call DeleteImages()
                ' Image Status [Bank Of Five]
                Case Keys.I : Call FlipStatus()
                Case Keys.G : Call ToggleGreyScaleMode()
                Case Keys.S : Call SlideShowMode()
                Case Keys.C : CloseFSPicture = True : Cursor.Show() : ImagePictureBox.Image.Dispose() : Close()
                Case Keys.R : Call ToggleSlideShowRepeat()
                ' Transition Between Fullscreen & Windowed Mode [Bank Of Five]
                Case Keys.F : Cursor.Show() : ImagePictureBox.Image.Dispose() : Close()
                Case Keys.Enter : Cursor.Show() : ImagePictureBox.Image.Dispose() : Close()
                Case Keys.M : MailFS = True : Cursor.Show() : ImagePictureBox.Image.Dispose() : Close()
                ' Slideshow Speed
                Case Keys.D7 : Call SelectSlowSSAndMsg()
                Case Keys.NumPad7 : Call SelectSlowSSAndMsg()
                Case Keys.D8 : Call SelectMediumSSAndMsg()
                Case Keys.NumPad8 : Call SelectMediumSSAndMsg()
                Case Keys.D9 : Call SelectFastSSAndMsg()
                Case Keys.NumPad9 : Call SelectFastSSAndMsg()
                Case Keys.D0 : Call SelectMaximumSSAndMsg()
                Case Keys.NumPad0 : Call SelectMaximumSSAndMsg()
                ' Wallpaper Style
                Case Keys.D2 : Call CycleWallpaperStyle()
                Case Keys.NumPad2 : Call CycleWallpaperStyle()
                ' Info Bars Font Size
                Case Keys.D5 : Call CycleInfoBarsFontSize()
                Case Keys.NumPad5 : Call CycleInfoBarsFontSize()
                ' Aspect Ratio & Screen Fitting
                Case Keys.A ' Bank Of Five
                    ' ModifierKeys is compared for equality, so Ctrl+A selects all files only when
                    ' Control is the sole modifier; Ctrl+Shift+A toggles the aspect ratio like a
                    ' plain A.
                    If Control.ModifierKeys = Keys.Control Then
                        If Not DisableSelectionFeatures Then Call SelectAllFiles()
                    Else
                        Call ToggleAspectRatio()
                    End If
                Case Keys.L : Call ToggleAutoExpandSmall()
                ' Hide
                Case Keys.H : HideFS = True : Cursor.Show() : ImagePictureBox.Image.Dispose() : Close()
                ' Show Key Controls
                Case Keys.K : Cursor.Show() : Call ShowKeyControls() : Cursor.Hide()
                ' Show Calendar
                Case Keys.Y : Cursor.Show() : Call ShowCalendar() : Cursor.Hide()
                ' Image Zoom Mode [1:1]
                Case Keys.Z : Call ShowFullsizeZoomForm()
                ' Show Exif Info
                Case Keys.X : Call ShowExifInfo()
                ' Set As Wallpaper [Use Last Wallpaper Style & Type]
                Case Keys.W : WallpaperFS = True : Cursor.Show() : ImagePictureBox.Image.Dispose() : Close()
                ' Show Summary Report
                Case Keys.P : Cursor.Show() : Call ShowFolderReport() : Cursor.Hide()
                ' Image Transparency Options [Bank Of Seven]
                Case Keys.T : Call ToggleTransparencyModeAndMsg()
                Case Keys.D4 : Call DecreaseTransparencyLevel()
                Case Keys.NumPad4 : Call DecreaseTransparencyLevel()
                Case Keys.D6 : Call IncreaseTransparencyLevel()
                Case Keys.NumPad6 : Call IncreaseTransparencyLevel()
                ' Info Text [Bank Of Four]
                Case Keys.Oemcomma : Call ShowCameraModel()
                Case Keys.OemQuestion : Call ShowShotTakenInfo()
                ' Monitor Check
                Case Keys.D : Call TestLCD()
                ' Show Version Info
                Case Keys.V : Call ShowVersionInfo()
                ' Multi File Selection & Processing
                Case Keys.Space ' Toggle Selection
                    If Not DisableSelectionFeatures Then Call ToggleFile()
                Case Keys.Oemplus ' Mark File [Add Key Is Same If Accessed From The Normal Keyboard]
                    If Not DisableSelectionFeatures Then Call SelectFile()
                Case Keys.Add ' Mark File [Numeric Keypad]
                    If Not DisableSelectionFeatures Then Call SelectFile()
                Case Keys.OemMinus ' Unmark File [Subtract / Minus Key Is Same If Accessed From The Normal Keyboard]
                    If Not DisableSelectionFeatures Then Call DeselectFile()
                Case Keys.Subtract ' Unmark File [Numeric Keypad]
                    If Not DisableSelectionFeatures Then Call DeselectFile()
                Case Keys.OemOpenBrackets : If Not DisableSelectionFeatures Then Call SelectAllFiles()
                Case Keys.OemCloseBrackets : If Not DisableSelectionFeatures Then Call DeselectAllFiles()
                Case Keys.Insert : If Not DisableSelectionFeatures Then Call ProcessSelectedFiles()
                Case Keys.Oemtilde : If Not DisableSelectionFeatures Then Call ProcessSelectedFiles()
                    ' Closing Program
                Case Keys.Escape
                    Cursor.Show()
                    ImagePictureBox.Image.Dispose()
                    ExitProgramFlag = True
                    Close()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The cursor is hidden for the life of this form, so it is shown while the modal version
    ''' dialog is open and hidden again afterwards.
    ''' </summary>
    Private Sub ShowVersionInfo()
        Cursor.Show()
        MainForm.ShowVersionInfo()
        Cursor.Hide()
    End Sub

#Region "Selecting Multiple Files"

    ''' <summary>
    ''' Flips the mark on the current file by calling SelectFile or DeselectFile, so their message
    ''' and status refresh happen as well. Unregistered builds get the nag message instead.
    ''' </summary>
    Private Sub ToggleFile()
        If RegisteredVersion Then
            If StatusArray(FileIndex) Then Call DeselectFile() Else Call SelectFile()
        Else
            Cursor.Show()
            UnregisteredNagMsg()
            Cursor.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Marks FileIndex in StatusArray. With the info bars off, 'File Selected' is flashed on the
    ''' top bar for 750 ms, and ShowStatus then hides the bars again. With the bars on, ShowStatus
    ''' only redraws them, adding the check mark to the top bar.
    ''' </summary>
    Private Sub SelectFile()
        If RegisteredVersion Then
            StatusArray(FileIndex) = True
            If Not ViewStatus Then
                TopInfoBar.Text = "File Selected"
                TopInfoBar.Visible = True
                Update()
                Sleep(750)
            End If
            Call ShowStatus()
            Update()
        Else
            Cursor.Show()
            UnregisteredNagMsg()
            Cursor.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of SelectFile that clears the mark; with the bars on, the check mark is gone after
    ''' the redraw.
    ''' </summary>
    Private Sub DeselectFile()
        If RegisteredVersion Then
            StatusArray(FileIndex) = False
            If Not ViewStatus Then
                TopInfoBar.Text = "File Deselected"
                TopInfoBar.Visible = True
                Update()
                Sleep(750)
            End If
            Call ShowStatus()
            Update()
        Else
            Cursor.Show()
            UnregisteredNagMsg()
            Cursor.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Marks indices 0 to MaxIndex, so StatusArray must hold at least MaxIndex + 1 entries. The
    ''' message is shown whether or not the bars are on, and ShowStatus then restores the normal bar
    ''' state.
    ''' </summary>
    Private Sub SelectAllFiles()
        If RegisteredVersion Then
            For j = 0 To MaxIndex
                StatusArray(j) = True
            Next
            TopInfoBar.Text = "All Files Selected"
            TopInfoBar.Visible = True
            Update()
            Sleep(900)
            Call ShowStatus()
            Update()
        Else
            Cursor.Show()
            UnregisteredNagMsg()
            Cursor.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Clears every mark from 0 to MaxIndex, in the same way SelectAllFiles sets them.
    ''' </summary>
    Private Sub DeselectAllFiles()
        If RegisteredVersion Then
            For j = 0 To MaxIndex
                StatusArray(j) = False
            Next
            TopInfoBar.Text = "All Files Deselected"
            TopInfoBar.Visible = True
            Update()
            Sleep(900)
            Call ShowStatus()
            Update()
        Else
            Cursor.Show()
            UnregisteredNagMsg()
            Cursor.Hide()
        End If
    End Sub

#Region "Processing Marked Files"

    ''' <summary>
    ''' Batch job over the marked files. It counts the marks and their total size, asks for
    ''' confirmation in ProcessingDialog, then copies or converts each marked file into one output
    ''' folder according to ProcessingMode, with progress on the top bar. It ends with a size report
    ''' and may switch the viewer to the output folder, or stops early on Q (cancel) or Escape (exit
    ''' program). A ProcessingMode matching none of the cases writes nothing but still reaches the
    ''' report.
    ''' </summary>
    Private Sub ProcessSelectedFiles()
        Dim DirectoryName As String
        Dim PercentText As String
        Dim i As Integer
        Dim QuitFlag As Boolean = False
        Cursor.Show()
        If RegisteredVersion Then

            MarkedCount = 0
            i = 0
            FileSizeCount = 0
            ProcessedFileSizeCount = 0

            For j = 0 To MaxIndex
                If StatusArray(j) Then
                    MarkedCount += 1
                    ' FileInfo gets only the file name, so the name is resolved against the
                    ' process's current directory. The size total depends on that directory being
                    ' the folder the files are in. FileSizeCount feeds the before-and-after
                    ' comparison at the end.
                    Dim FileInformation As New IO.FileInfo(IO.Path.GetFileName(FilteredFiles(j)))
                    FileSizeCount += FileInformation.Length
                End If
            Next
            ' With no marks, the dialog is skipped and a message explains how to mark files.
            If MarkedCount > 0 Then
                Dim ProcessingDialogue As New ProcessingDialog
                ProcessingDialogue.BackColor = MainForm.BackColor
                ProcessingDialogue.DescriptionTextbox.BackColor = MainForm.BackColor

                ' Only OK goes on; any other result leaves the files untouched.
                Conf = ProcessingDialogue.ShowDialog()
                ProcessingDialogue.Dispose()
                If Conf = DialogResult.OK Then

                    Cursor.Hide()
                    ' Substring from the last separator keeps that separator, so RootPath
                    ' "C:\Photos\Trip" with mode "Copy" gives MyPicturesFolder & CopyFolder &
                    ' "\Trip [Copy]". RootPath must contain a separator, because otherwise
                    ' LastIndexOf gives -1 and Substring throws.
                    DirectoryName = MyPicturesFolder & CopyFolder & RootPath.Substring(RootPath.LastIndexOf(Path.DirectorySeparatorChar)) & " [" & ProcessingMode & "]"
                    ' The 1800 ms pause leaves time to read the message and to hold Q, but Q is
                    ' first checked only after the first index has been handled.
                    TopInfoBar.Text = "Processing. . . (Press ""Q"" To Quit)"
                    TopInfoBar.Visible = True

                    Update()
                    Sleep(1800) ' Show Progress Message && Give Time To Quit

                    ' \pic_copy\foldername [mode]\

                    If Not Directory.Exists(DirectoryName) Then
                        ' A failed create is ignored; each copy or save below then throws and is
                        ' caught, so no files are written.
                        Try
                            Directory.CreateDirectory(DirectoryName)
                        Catch ex As Exception
                        End Try
                    End If

                    ' The trailing separator lets each file name be appended directly to
                    ' DirectoryName below.
                    DirectoryName &= Path.DirectorySeparatorChar

                    ' i counts the marked files handled so far, for the percentage. With 8 marked
                    ' files the third shows 3 / 8 × 100 = 37.5, which Math.Round takes to the even
                    ' 38.
                    For j = 0 To MaxIndex
                        If StatusArray(j) Then
                            i += 1
                            PercentText = " (" & CInt(Math.Round((i / MarkedCount) * 100)) & "%)"
                            ' Case expressions are evaluated in order, so the Substring calls on
                            ' ProcessingFiletype run only when the mode is not 'Copy'. For '.jpg'
                            ' they give 'Jpg', so the labels become 'Greyscale Jpg' and 'Converted
                            ' Jpg'. ProcessingFiletype must then be at least two characters long,
                            ' or Substring throws.
                            Select Case ProcessingMode
                                Case "Copy" ' Copy Operation
                                    TopInfoBar.Text = "Copying File: " & _
                                    IO.Path.GetFileName(FilteredFiles(j)) & PercentText
                                    Update()
                                    Sleep(75)
                                    Try
                                        ' Overwrite is True, so running a batch again replaces
                                        ' earlier copies. A failed copy is skipped with no message
                                        ' and still counts toward the percentage.
                                        IO.File.Copy(FilteredFiles(j), DirectoryName & _
                                                     IO.Path.GetFileName(FilteredFiles(j)), True)
                                    Catch ex As Exception
                                    End Try
                                ' Greyscale conversion uses the same matrix and metadata copy as
                                ' the display path, then saves under the original base name with
                                ' the new extension.
                                Case "Greyscale " & ProcessingFiletype.Substring(1, 1).ToUpper & ProcessingFiletype.Substring(2)
                                    ' Create Filenames With Greyscale Suffix

                                    TopInfoBar.Text = "Converting File: " & _
                                    IO.Path.GetFileName(FilteredFiles(j)) & PercentText
                                    Update()

                                    ' Go Through Metadata Collection & Transfer Into New Image
                                    ' A file that is no loadable image is passed over, as a failed copy is.
                                    Dim img As Image
                                    Try : img = Image.FromFile(FilteredFiles(j), True) : Catch ex As Exception : Continue For : End Try
                                    Dim bmp As Bitmap = New Bitmap(img.Width, img.Height)
                                    Dim g As Graphics = Graphics.FromImage(bmp)
                                    For Each p As PropertyItem In img.PropertyItems
                                        Try : bmp.SetPropertyItem(p) : Catch ex As NotSupportedException : End Try
                                    Next
                                    Dim attributes As New ImageAttributes()
                                    attributes.SetColorMatrix(cm)
                                    g.DrawImage(img, _
                                                New Rectangle(0, 0, img.Width, img.Height), _
                                                0, 0, img.Width, img.Height, GraphicsUnit.Pixel, attributes)
                                    g.Dispose()
                                    attributes.Dispose()
                                    img.Dispose()

                                    TopInfoBar.ForeColor = Color.Red
                                    TopInfoBar.Text = "Saving File: " & _
                                    IO.Path.GetFileNameWithoutExtension( _
                                        FilteredFiles(j)) & ProcessingFiletype & PercentText
                                    Update()
                                    Sleep(300)
                                    TopInfoBar.ForeColor = Color.White

                                    ' Save Converted File
                                    Try
                                        ' Only .jpg, .bmp, .png and .tif are written. Any other
                                        ' ProcessingFiletype falls to Case Else and the converted
                                        ' bitmap is discarded. Save errors are swallowed, and the
                                        ' bitmap is disposed either way.
                                        Select Case ProcessingFiletype
                                            Case ".jpg"
                                                bmp.Save(DirectoryName & IO.Path.GetFileNameWithoutExtension( _
                                                FilteredFiles(j)) & ProcessingFiletype, Imaging.ImageFormat.Jpeg)
                                            Case ".bmp"
                                                bmp.Save(DirectoryName & IO.Path.GetFileNameWithoutExtension( _
                                                FilteredFiles(j)) & ProcessingFiletype, Imaging.ImageFormat.Bmp)
                                            Case ".png"
                                                bmp.Save(DirectoryName & IO.Path.GetFileNameWithoutExtension( _
                                                FilteredFiles(j)) & ProcessingFiletype, Imaging.ImageFormat.Png)
                                            Case ".tif"
                                                bmp.Save(DirectoryName & IO.Path.GetFileNameWithoutExtension( _
                                                FilteredFiles(j)) & ProcessingFiletype, Imaging.ImageFormat.Tiff)
                                            Case Else
                                        End Select
                                    Catch ex As Exception
                                    End Try
                                    bmp.Dispose()
                                ' Format conversion with no colour change: the image is redrawn at
                                ' full size onto a new bitmap that carries its metadata, then
                                ' saved by the same rules as the greyscale case.
                                Case "Converted " & ProcessingFiletype.Substring(1, 1).ToUpper & ProcessingFiletype.Substring(2)
                                    TopInfoBar.Text = "Converting File: " & IO.Path.GetFileName(FilteredFiles(j)) & PercentText
                                    Update()
                                    Sleep(150)
                                    Dim img As Image
                                    Try : img = Image.FromFile(FilteredFiles(j), True) : Catch ex As Exception : Continue For : End Try
                                    Dim bmp As Bitmap = New Bitmap(img.Width, img.Height)
                                    Dim g As Graphics = Graphics.FromImage(bmp)
                                    For Each p As PropertyItem In img.PropertyItems
                                        Try : bmp.SetPropertyItem(p) : Catch ex As NotSupportedException : End Try
                                    Next
                                    ' The source image is disposed before the save, so only the
                                    ' new bitmap is held while it is written.
                                    g.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height), 0, 0, img.Width, img.Height, GraphicsUnit.Pixel)
                                    g.Dispose()
                                    img.Dispose()

                                    TopInfoBar.ForeColor = Color.Red
                                    TopInfoBar.Text = "Saving File: " & Path.GetFileNameWithoutExtension(FilteredFiles(j)) & ProcessingFiletype & PercentText
                                    Update()
                                    Sleep(300)
                                    TopInfoBar.ForeColor = Color.White
                                    Try
                                        Select Case ProcessingFiletype
                                            Case ".jpg"
                                                bmp.Save(DirectoryName & IO.Path.GetFileNameWithoutExtension(FilteredFiles(j)) & ProcessingFiletype, Imaging.ImageFormat.Jpeg)
                                            Case ".bmp"
                                                bmp.Save(DirectoryName & IO.Path.GetFileNameWithoutExtension(FilteredFiles(j)) & ProcessingFiletype, Imaging.ImageFormat.Bmp)
                                            Case ".png"
                                                bmp.Save(DirectoryName & IO.Path.GetFileNameWithoutExtension(FilteredFiles(j)) & ProcessingFiletype, Imaging.ImageFormat.Png)
                                            Case ".tif"
                                                bmp.Save(DirectoryName & IO.Path.GetFileNameWithoutExtension(FilteredFiles(j)) & ProcessingFiletype, Imaging.ImageFormat.Tiff)
                                            Case Else
                                        End Select
                                    Catch ex As Exception
                                    End Try
                                    bmp.Dispose()
                            End Select
                        End If
                        ' Checked after every index, marked or not, but not after a file passed
                        ' over as no image. Setting j to MaxIndex ends the loop at the next Next.
                        ' If Q and Escape are both down, both flags are set and the QuitFlag
                        ' branch below runs.
                        If IsKeyPressed(Keys.Q) Then
                            j = MaxIndex : QuitFlag = True
                        End If
                        If IsKeyPressed(Keys.Escape) Then
                            j = MaxIndex : ExitProgramFlag = True
                        End If
                    Next

                    ' On normal completion the count is shown, then the sizes are compared and the
                    ' report is offered.
                    If Not ExitProgramFlag And Not QuitFlag Then
                        Sleep(900)
                        TopInfoBar.Text = MarkedCount & " File(s) Processed."
                        Update()
                        Sleep(900)
                        Call ShowStatus()

                        ' The output folder's size, as MainForm.GetFolderSize returns it, is
                        ' compared with FileSizeCount. With 5,000,000 bytes marked and 3,000,000
                        ' written, the report reads 'An Overall Saving Of 1.91 MB', since
                        ' 2,000,000 / 1,048,576 = 1.907.
                        ProcessedFileSizeCount = MainForm.GetFolderSize(DirectoryName, True)
                        If ProcessedFileSizeCount = FileSizeCount Then
                            ProcessingReport = "[No Size Change]"
                        ElseIf ProcessedFileSizeCount > FileSizeCount Then
                            ProcessingReport = "[An Overall Increase Of " & FormatBytes(ProcessedFileSizeCount - FileSizeCount) & "]"
                        Else
                            ProcessingReport = "[An Overall Saving Of " & FormatBytes(FileSizeCount - ProcessedFileSizeCount) & "]"
                        End If

                        Cursor.Show()
                        Dim ProcessingReportDialogue As New ProcessingReportDialog
                        ProcessingReportDialogue.BackColor = MainForm.BackColor
                        Conf = ProcessingReportDialogue.ShowDialog()
                        ProcessingReportDialogue.Dispose()
                        Cursor.Hide()
                        Update()

                        ' The viewer then moves to the output folder. The new listing keeps only
                        ' files ending in ProcessingFiletype; with none, the window opens nothing.
                        If Conf = DialogResult.OK Then
                            Cursor.Show()
                            Update()
                            OpenNewFolderFS = True
                            ImagePictureBox.Image.Dispose()
                            ' TrimEnd removes the separator added above, so RootPath has no
                            ' trailing separator. The current directory moves there too, which the
                            ' next size count depends on.
                            RootPath = DirectoryName.TrimEnd(Path.DirectorySeparatorChar)
                            FilteredFiles = GetFolderFiles(RootPath, "*" & ProcessingFiletype)
                            CurrentFile = If(FilteredFiles.Length > 0, FilteredFiles(0), "")
                            Directory.SetCurrentDirectory(RootPath)
                            Close()
                        End If
                    ElseIf QuitFlag Then
                        ' On Q the cancel is reported and viewing goes on in the current folder;
                        ' files already written are kept.
                        TopInfoBar.Text = "Processing Cancelled."
                        Update()
                        Sleep(1500)
                        Call ShowStatus()
                        Update()
                    Else
                        ' Escape already set ExitProgramFlag in the loop, so here the form only
                        ' closes.
                        Cursor.Show()
                        ImagePictureBox.Image.Dispose()
                        Close()
                    End If
                Else
                    ' If the dialog is not confirmed, viewing goes on with no changes.
                    Cursor.Hide()
                    Update()
                End If
            Else
                MsgBox("You need to select some file(s) first before you can process them!" & vbNewLine & _
                       "Use the Plus and Minus keys on the keyboard to select/deselect files.", , _
                       "Picture Viewer Pro - Process Selected File(s)")
                Cursor.Hide()
                Update()
            End If
        Else
            UnregisteredNagMsg()
            Cursor.Hide()
            Update()
        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Shows the camera-model tag on the top bar for 1.5 s, then restores the bars. Tag ids are
    ''' matched as lower-case hex without leading zeros, the form ToString("x") gives, so 0x0110
    ''' becomes '110'. The value bytes are decoded as UTF-8, and null characters are stripped after
    ''' the loop.
    ''' </summary>
    Private Sub ShowCameraModel()
        Dim EncodingType As Encoding = System.Text.Encoding.UTF8
        Dim Output As String = ""
        For Each p As PropertyItem In ImagePictureBox.Image.PropertyItems
            Try
                Select Case p.Id.ToString("x")
                    Case "110" ' Camera Model
                        If Not Trim(EncodingType.GetString(p.Value)) = "" Then
                            Output &= "Camera Model: " & EncodingType.GetString(p.Value)
                        End If
                End Select
            Catch ex As Exception
            End Try
        Next
        Output = Replace(Output, vbNullChar, "")
        If Output = "" Then Output = "Camera Model Not Stored In This Image"
        TopInfoBar.Text = Output
        TopInfoBar.Visible = True
        Update()
        Sleep(1500)
        Call ShowStatus()
        Update()
    End Sub

    ''' <summary>
    ''' Reads the date-taken tag, stored as 'YYYY:MM:DD HH:MM:SS', and rebuilds it as DD/MM/YYYY or
    ''' MM/DD/YYYY depending on UKDateFormat. ' At' is inserted before the time and the hour is
    ''' turned into 12-hour form; the result shows for 3.5 s.
    ''' </summary>
    Private Sub ShowShotTakenInfo()
        Dim HourInt As Integer
        Dim EncodingType As Encoding = System.Text.Encoding.UTF8
        Dim Output As String = ""
        Dim GenString As String
        For Each p As PropertyItem In ImagePictureBox.Image.PropertyItems
            Try
                Select Case p.Id.ToString("x")
                    Case "9003" ' Date & Time Picture Taken
                        If Not Trim(EncodingType.GetString(p.Value)) = "" Then
                            GenString = EncodingType.GetString(p.Value)
                            ' Characters 0-3 hold the year, 5-6 the month and 8-9 the day;
                            ' Substring(10) keeps the space and the time. After the rewrite the
                            ' hour sits at index 14: ten characters of date, then ' At', then the
                            ' space.
                            If UKDateFormat Then
                                GenString = GenString.Substring(8, 2) & "/" & GenString.Substring(5, 2) & "/" & GenString.Substring(0, 4) & " At" & GenString.Substring(10)
                            Else
                                GenString = GenString.Substring(5, 2) & "/" & GenString.Substring(8, 2) & "/" & GenString.Substring(0, 4) & " At" & GenString.Substring(10)
                            End If
                            ' Hour 18 becomes 6 with PM, 12 stays 12 with PM, and 00 becomes 12
                            ' with AM. The leading zero is dropped because the hour is rebuilt
                            ' from an Integer. A string too short for these Substring calls
                            ' throws, and the per-item Try leaves the line out.
                            HourInt = Convert.ToInt32(GenString.Substring(14, 2))
                            If HourInt >= 12 Then
                                If HourInt > 12 Then HourInt -= 12
                                GenString = GenString.Substring(0, 14) & HourInt & GenString.Substring(16) & " PM"
                            Else
                                If HourInt = 0 Then HourInt = 12
                                GenString = GenString.Substring(0, 14) & HourInt & GenString.Substring(16) & " AM"
                            End If
                            Output &= "Shot Taken: " & GenString
                        End If
                End Select
            Catch ex As Exception
            End Try
        Next
        Output = Replace(Output, vbNullChar, "")
        If Output = "" Then Output = "No Shot Taken Info Stored In This Image"
        TopInfoBar.Text = Output
        TopInfoBar.Visible = True
        Update()
        Sleep(3500)
        Call ShowStatus()
        Update()
    End Sub

    ''' <summary>
    ''' In registered builds, shows a message box listing the readable EXIF fields of the displayed
    ''' image, one per line with a tab between label and value. Each property item is decoded in its
    ''' own Try, so a malformed or short value drops only that line. The image size goes first, and
    ''' the software and description lines go last, whatever order the tags arrive in.
    ''' </summary>
    Private Sub ShowExifInfo()
        Dim ImageHeight As Integer, ImageWidth As Integer
        Dim DescriptionStr As String, EditedWithStr As String
        Dim EncodingType As Encoding = System.Text.Encoding.UTF8
        Cursor.Show()
        Dim Output As String = ""
        DescriptionStr = ""
        EditedWithStr = ""
        If RegisteredVersion Then
            Dim SsStr As String
            Dim HourInt As Integer
            Dim GenString As String
            For Each p As PropertyItem In ImagePictureBox.Image.PropertyItems
                Dim dblTemp As Double
                Try
                    Select Case p.Id.ToString("x")
                        ' ASCII tags are decoded as UTF-8. Some cases strip nulls before testing
                        ' for blank text; others test the raw text and rely on the Replace after
                        ' the loop.
                        Case "10e" ' Image Name
                            GenString = Trim(Replace(EncodingType.GetString(p.Value), vbNullChar, ""))
                            If Not GenString = "" Then
                                Output &= "Image Name:" & vbTab & GenString & vbNewLine
                            End If
                        Case "10f" ' Manufacturer
                            If Not Trim(EncodingType.GetString(p.Value)) = "" Then
                                Output &= "Manufacturer:" & vbTab & EncodingType.GetString(p.Value) & vbNewLine
                            End If
                        Case "110" ' Camera Model
                            If Not Trim(EncodingType.GetString(p.Value)) = "" Then
                                Output &= "Camera Model:" & vbTab & EncodingType.GetString(p.Value) & vbNewLine
                            End If
                        Case "112" ' Orientation
                            ' Short values are read as an Int16 from the first two bytes of the
                            ' value, in the machine's byte order.
                            Select Case BitConverter.ToInt16(p.Value, 0)
                                Case 1 : GenString = "Normal"
                                Case 2 : GenString = "Flip Horizontal"
                                Case 3 : GenString = "Rotate 180"
                                Case 4 : GenString = "Flip Vertical"
                                Case 5 : GenString = "Transpose"
                                Case 6 : GenString = "Rotate 90"
                                Case 7 : GenString = "Transverse"
                                Case 8 : GenString = "Rotate 270"
                                Case 9 : GenString = "Rotate 270"
                                Case Else : GenString = "Unknown"
                            End Select
                            Output &= "Orientation:" & vbTab & GenString & vbNewLine
                        Case "131" ' Software Used
                            GenString = Trim(Replace(EncodingType.GetString(p.Value), vbNullChar, ""))
                            If Not GenString = "" Then
                                EditedWithStr = "Edited With:" & vbTab & GenString & vbNewLine
                            End If
                        Case "9003" ' Date & Time Picture Taken
                            If Not Trim(EncodingType.GetString(p.Value)) = "" Then
                                GenString = EncodingType.GetString(p.Value)
                                If UKDateFormat Then
                                    GenString = GenString.Substring(8, 2) & "/" & _
                                    GenString.Substring(5, 2) & "/" & GenString.Substring(0, 4) & GenString.Substring(10)
                                Else
                                    GenString = GenString.Substring(5, 2) & "/" & _
                                    GenString.Substring(8, 2) & "/" & GenString.Substring(0, 4) & GenString.Substring(10)
                                End If
                                ' Without ' At' the hour starts at index 11, right after the
                                ' ten-character date and the space. 00 becomes 12 AM, 13 to 23
                                ' lose 12 and get PM, and the leading zero is dropped, so 09 shows
                                ' as 9.
                                HourInt = Convert.ToInt32(GenString.Substring(11, 2))
                                If HourInt >= 12 Then
                                    If HourInt > 12 Then HourInt -= 12
                                    GenString = GenString.Substring(0, 11) & HourInt & GenString.Substring(13) & " PM"
                                Else
                                    If HourInt = 0 Then HourInt = 12
                                    GenString = GenString.Substring(0, 11) & HourInt & GenString.Substring(13) & " AM"
                                End If
                                Output &= "Date And Time:" & vbTab & GenString & vbNewLine
                            End If
                        Case "a002" ' Image Width
                            ImageWidth = BitConverter.ToInt32(p.Value, 0)
                        Case "a003" ' Image Height
                            ImageHeight = BitConverter.ToInt32(p.Value, 0)
                        Case "829a" ' Shutter Speed
                            ' Rational tags hold a 32-bit numerator at byte 0 and a denominator at
                            ' byte 4. The quotient, a Double, is formatted to five decimals and
                            ' looked up in a table of common shutter speeds: 1/250 gives 0.004,
                            ' '0.00400', shown as '1/250'. A value missing from the table, such as
                            ' 1/7, is shown with three decimals, '0.143'. The division is floating
                            ' point, so a zero denominator gives a non-finite value, not an
                            ' exception.
                            dblTemp = BitConverter.ToInt32(p.Value, 0) / BitConverter.ToInt32(p.Value, 4)
                            Select Case dblTemp.ToString("0.00000")
                                Case "0.00013" : SsStr = "1/8000"
                                Case "0.00016" : SsStr = "1/6400"
                                Case "0.00020" : SsStr = "1/5000"
                                Case "0.00025" : SsStr = "1/4000"
                                Case "0.00031" : SsStr = "1/3200"
                                Case "0.00040" : SsStr = "1/2500"
                                Case "0.00050" : SsStr = "1/2000"
                                Case "0.00063" : SsStr = "1/1600"
                                Case "0.00080" : SsStr = "1/1250"
                                Case "0.00100" : SsStr = "1/1000"
                                Case "0.00125" : SsStr = "1/800"
                                Case "0.00156" : SsStr = "1/640"
                                Case "0.00200" : SsStr = "1/500"
                                Case "0.00250" : SsStr = "1/400"
                                Case "0.00313" : SsStr = "1/320"
                                Case "0.00400" : SsStr = "1/250"
                                Case "0.00500" : SsStr = "1/200"
                                Case "0.00625" : SsStr = "1/160"
                                Case "0.00800" : SsStr = "1/125"
                                Case "0.01000" : SsStr = "1/100"
                                Case "0.01250" : SsStr = "1/80"
                                Case "0.01667" : SsStr = "1/60"
                                Case "0.02000" : SsStr = "1/50"
                                Case "0.02500" : SsStr = "1/40"
                                Case "0.03333" : SsStr = "1/30"
                                Case "0.04000" : SsStr = "1/25"
                                Case "0.05000" : SsStr = "1/20"
                                Case "0.06667" : SsStr = "1/15"
                                Case "0.07692" : SsStr = "1/13"
                                Case "0.10000" : SsStr = "1/10"
                                Case "0.12500" : SsStr = "1/8"
                                Case "0.16667" : SsStr = "1/6"
                                Case "0.20000" : SsStr = "1/5"
                                Case "0.25000" : SsStr = "1/4"
                                Case "0.33333" : SsStr = "1/3"
                                Case "0.40000" : SsStr = "0.4"
                                Case "0.50000" : SsStr = "0.5"
                                Case "0.60000" : SsStr = "0.6"
                                Case "0.80000" : SsStr = "0.8"
                                Case "1.00000" : SsStr = "1"
                                Case "1.30000" : SsStr = "1.3"
                                Case "1.60000" : SsStr = "1.6"
                                Case "2.00000" : SsStr = "2"
                                Case "2.50000" : SsStr = "2.5"
                                Case "3.20000" : SsStr = "3.2"
                                Case "4.00000" : SsStr = "4"
                                Case "5.00000" : SsStr = "5"
                                Case "6.00000" : SsStr = "6"
                                Case "8.00000" : SsStr = "8"
                                Case "10.00000" : SsStr = "10"
                                Case "13.00000" : SsStr = "13"
                                Case "15.00000" : SsStr = "15"
                                Case "20.00000" : SsStr = "20"
                                Case "25.00000" : SsStr = "25"
                                Case "30.00000" : SsStr = "30"
                                Case Else
                                    dblTemp = BitConverter.ToInt32(p.Value, 0) / BitConverter.ToInt32(p.Value, 4)
                                    SsStr = dblTemp.ToString("0.000")
                            End Select
                            Output &= "Shutter Speed:" & vbTab & SsStr & " sec" & vbNewLine
                        Case "829d" ' Aperture
                            dblTemp = BitConverter.ToInt32(p.Value, 0) / BitConverter.ToInt32(p.Value, 4)
                            ' Aperture is shown with one decimal and '.0' removed, so 56/10 gives
                            ' 'f/5.6' and 8/1 gives 'f/8'.
                            Output &= "Aperture Size:" & vbTab & "f/" & Replace(dblTemp.ToString("0.0"), ".0", "") & vbNewLine
                        Case "8827" ' ISO [Equivalent]
                            Output &= "ISO Equivalent:" & vbTab & BitConverter.ToInt16(p.Value, 0).ToString() & vbNewLine
                        Case "8822" ' Shooting Mode
                            Select Case BitConverter.ToInt16(p.Value, 0)
                                Case 1 : GenString = "Manual Control"
                                Case 2 : GenString = "Normal (Auto)"
                                Case 3 : GenString = "Aperture Priority"
                                Case 4 : GenString = "Shutter Priority"
                                Case 5 : GenString = "Program Creative (Slow Program)"
                                Case 6 : GenString = "Sports Mode"
                                Case 7 : GenString = "Portrait Mode"
                                Case 8 : GenString = "Landscape Mode"
                                Case Else : GenString = "Unknown"
                            End Select
                            Output &= "Program Mode:" & vbTab & GenString & vbNewLine
                        Case "9204" ' Exposure Bias
                            dblTemp = BitConverter.ToInt32(p.Value, 0) / BitConverter.ToInt32(p.Value, 4)
                            Output &= "Exposure Bias:" & vbTab & dblTemp.ToString("0.00") & vbNewLine
                        Case "9207" ' Metering Mode
                            Select Case BitConverter.ToInt16(p.Value, 0)
                                Case 1 : GenString = "Average"
                                Case 2 : GenString = "CW Average"
                                Case 3 : GenString = "Spot"
                                Case 4 : GenString = "Multi-spot"
                                Case 5 : GenString = "Evaluative"
                                Case 6 : GenString = "Partial"
                                Case Else : GenString = "Unknown"
                            End Select
                            Output &= "Metering Mode:" & vbTab & GenString & vbNewLine
                        Case "9208" ' White Balance
                            Select Case BitConverter.ToInt16(p.Value, 0)
                                Case 1 : GenString = "Daylight"
                                Case 2 : GenString = "Fluorescent"
                                Case 3 : GenString = "Tungsten"
                                Case 10 : GenString = "Flash"
                                Case 17 : GenString = "Standard Light A"
                                Case 18 : GenString = "Standard Light B"
                                Case 19 : GenString = "Standard Light C"
                                Case 20 : GenString = "D55"
                                Case 21 : GenString = "D65"
                                Case 22 : GenString = "D75"
                                Case Else : GenString = "Unknown"
                            End Select
                            Output &= "White Balance:" & vbTab & GenString & vbNewLine
                        Case "9209" ' Flash Information
                            ' Only the low three bits of the flash value are tested: bit 0 means
                            ' the flash fired, and the labels tie bits 1-2 to the return-light
                            ' state. A value of 25 (binary 11001) gives 1, 'Flash Fired'; a value
                            ' of 16 gives 0, 'No Flash Fired'.
                            Select Case BitConverter.ToInt16(p.Value, 0) And 7
                                Case 1 : GenString = "Flash Fired"
                                Case 5 : GenString = "Flash Fired But Strobe Return Light Not Detected"
                                Case 7 : GenString = "Flash Fired And Strobe Return Light Detected"
                                Case Else : GenString = "No Flash Fired"
                            End Select
                            Output &= "Flash Status:" & vbTab & GenString & vbNewLine
                        Case "920a" ' Focal Length
                            dblTemp = BitConverter.ToInt32(p.Value, 0) / BitConverter.ToInt32(p.Value, 4)
                            Output &= "Focal Length:" & vbTab & dblTemp.ToString("0.0mm") & vbNewLine
                        Case "9c9b" ' Description
                            GenString = Trim(Replace(EncodingType.GetString(p.Value), vbNullChar, ""))
                            ' Descriptions longer than 61 characters are split once, and two tabs
                            ' line up the rest under the value column; text past a second 61
                            ' characters is not split again.
                            If GenString.Length > 61 Then
                                GenString = GenString.Substring(0, 61) & vbNewLine & vbTab & vbTab & GenString.Substring(61)
                            End If
                            If Not GenString = "" Then
                                DescriptionStr = "Description:" & vbTab & GenString & vbNewLine
                            End If
                    End Select
                Catch ex As Exception
                End Try
            Next
            Output = Replace(Output, vbNullChar, "")
            ' Output holds only the tags gathered in the loop, so an image whose only tags are
            ' software or description still reports no EXIF data. The size line is added only when
            ' both dimensions were found and neither is zero.
            If Output = "" Then
                Output = "No EXIF Data Stored In This Image."
            Else
                If ImageWidth * ImageHeight <> 0 Then
                    Output = "Image Size:" & vbTab & ImageWidth.ToString() & "x" & ImageHeight.ToString() & vbNewLine & Output
                End If
                If Not EditedWithStr = "" Then Output &= EditedWithStr
                If Not DescriptionStr = "" Then Output &= DescriptionStr
            End If
            ' With the bars hidden, FlipStatus shows them while the message box is open and hides
            ' them again once it closes.
            If Not ViewStatus Then
                FlipStatus()
                MsgBox(Output, , "Exif Info:")
                FlipStatus()
            Else
                MsgBox(Output, , "Exif Info:")
            End If
        Else
            UnregisteredNagMsg()
        End If
        Cursor.Hide()
    End Sub

#Region "Display Modes"

#Region "Slideshow Modes"

    ''' <summary>
    ''' SlideShowDelay counts the 5 ms slices of SlideShowMode's wait loops, which run
    ''' SlideShowDelay + 1 times. Slow (950) waits at least about 4.8 s per slide, medium (400)
    ''' about 2 s, fast (150) about 0.75 s, and maximum (0) a single slice. The end-of-show message
    ''' also lasts SlideShowDelay × 5 ms.
    ''' </summary>
    Private Sub SelectSlowSSAndMsg()

        SlideShowDelay = 950
        TopInfoBar.Text = "Slideshow Speed: Slow"
        TopInfoBar.Visible = True
        Update()
        Sleep(750)
        Call ShowStatus()
        Update()

    End Sub

    Private Sub SelectMediumSSAndMsg()

        SlideShowDelay = 400
        TopInfoBar.Text = "Slideshow Speed: Medium"
        TopInfoBar.Visible = True
        Update()
        Sleep(750)
        Call ShowStatus()
        Update()

    End Sub

    Private Sub SelectFastSSAndMsg()

        SlideShowDelay = 150
        TopInfoBar.Text = "Slideshow Speed: Fast"
        TopInfoBar.Visible = True
        Update()
        Sleep(750)
        Call ShowStatus()
        Update()

    End Sub

    Private Sub SelectMaximumSSAndMsg()

        SlideShowDelay = 0
        TopInfoBar.Text = "Slideshow Speed: Maximum"
        TopInfoBar.Visible = True
        Update()
        Sleep(750)
        Call ShowStatus()
        Update()

    End Sub

#End Region

#Region "Cycle Wallpaper Style"

    Private Sub WallpaperStyleCentredAndMsg()

        WallpaperStyle = 0
        TopInfoBar.Text = "Wallpaper Style: Centred"
        TopInfoBar.Visible = True
        Update()
        Sleep(900)
        Call ShowStatus()
        Update()

    End Sub

    Private Sub WallpaperStyleTiledAndMsg()

        WallpaperStyle = 1
        TopInfoBar.Text = "Wallpaper Style: Tiled"
        TopInfoBar.Visible = True
        Update()
        Sleep(900)
        Call ShowStatus()
        Update()

    End Sub

    Private Sub WallpaperStyleStretchedAndMsg()

        WallpaperStyle = 2
        TopInfoBar.Text = "Wallpaper Style: Stretched"
        TopInfoBar.Visible = True
        Update()
        Sleep(900)
        Call ShowStatus()
        Update()

    End Sub

    ''' <summary>
    ''' Steps 0 → 1 → 2 → 0 and shows the new style's name for 900 ms. A stored value outside 0 to 2
    ''' is not wrapped back and matches no case, so no message appears.
    ''' </summary>
    Private Sub CycleWallpaperStyle()
        WallpaperStyle += 1
        If WallpaperStyle = 3 Then WallpaperStyle = 0
        Select Case WallpaperStyle
            Case 0 : Call WallpaperStyleCentredAndMsg()
            Case 1 : Call WallpaperStyleTiledAndMsg()
            Case 2 : Call WallpaperStyleStretchedAndMsg()
        End Select
    End Sub

#End Region

#Region "General"

    ''' <summary>
    ''' Applies the size selected by InfoBarsSizeIndex to both bars, keeping the top bar's font
    ''' family but resetting the style to Regular. An index outside 0 to 3 leaves the fonts
    ''' unchanged.
    ''' </summary>
    Private Sub SetInfoBarsFontSize()
        ' Font Size:
        ' Tiny [0] = 8
        ' Small [1] = 10
        ' Medium [2] = 12
        ' Large [3] = 14

        ' TopInfoBar.Font
        Dim FontX As Font = TopInfoBar.Font
        Select Case InfoBarsSizeIndex
            Case 0
                TopInfoBar.Font = New Font(FontX.Name, 8, FontStyle.Regular)
                BottomInfoBar.Font = New Font(FontX.Name, 8, FontStyle.Regular)
            Case 1
                TopInfoBar.Font = New Font(FontX.Name, 10, FontStyle.Regular)
                BottomInfoBar.Font = New Font(FontX.Name, 10, FontStyle.Regular)
            Case 2
                TopInfoBar.Font = New Font(FontX.Name, 12, FontStyle.Regular)
                BottomInfoBar.Font = New Font(FontX.Name, 12, FontStyle.Regular)
            Case 3
                TopInfoBar.Font = New Font(FontX.Name, 14, FontStyle.Regular)
                BottomInfoBar.Font = New Font(FontX.Name, 14, FontStyle.Regular)
        End Select
    End Sub

    ''' <summary>
    ''' Cycles downward: Large → Medium → Small → Tiny → Large. With the bars off, the new size name
    ''' is flashed for 900 ms; with them on, the bars already show the change, so only a 50 ms pause
    ''' follows.
    ''' </summary>
    Private Sub CycleInfoBarsFontSize()
        ' Font Size:
        ' Tiny [0] = 8
        ' Small [1] = 10
        ' Medium [2] = 12
        ' Large [3] = 14
        InfoBarsSizeIndex -= 1
        If InfoBarsSizeIndex < 0 Then InfoBarsSizeIndex = 3
        Call SetInfoBarsFontSize()
        If Not ViewStatus Then
            Select Case InfoBarsSizeIndex
                Case 0 : TopInfoBar.Text = "Info Bars Font Size: Tiny"
                Case 1 : TopInfoBar.Text = "Info Bars Font Size: Small"
                Case 2 : TopInfoBar.Text = "Info Bars Font Size: Medium"
                Case 3 : TopInfoBar.Text = "Info Bars Font Size: Large"
            End Select
            TopInfoBar.Visible = True
            Update()
            Sleep(900)
            Call ShowStatus()
        Else
            Sleep(50)
        End If
        Update()
    End Sub

#End Region

#Region "Transparency Options"

    ''' <summary>
    ''' Enabling and disabling both show their message before Opacity changes: enabling fades the
    ''' form to FormOpacity tenths afterwards, and disabling returns it to fully opaque afterwards.
    ''' </summary>
    Private Sub EnableTransparencyAndMsg()

        Transparency = True
        TopInfoBar.Text = "Transparency Mode: On"
        TopInfoBar.Visible = True
        Update()
        Sleep(650)
        Opacity = FormOpacity / 10
        Call ShowStatus()
        Update()

    End Sub

    Private Sub DisableTransparencyAndMsg()

        Transparency = False
        TopInfoBar.Text = "Transparency Mode: Off"
        TopInfoBar.Visible = True
        Update()
        Sleep(750)
        Call ShowStatus()
        Opacity = 1
        Update()

    End Sub

    ''' <summary>
    ''' Transparency is flipped here and then set to the same value again by the routine chosen.
    ''' TransparencyModeUsed records that this toggle was used.
    ''' </summary>
    Private Sub ToggleTransparencyModeAndMsg()

        TransparencyModeUsed = True
        Transparency = Not Transparency
        If Transparency Then Call EnableTransparencyAndMsg() Else _
        Call DisableTransparencyAndMsg()

    End Sub

    ''' <summary>
    ''' Lowers FormOpacity by one tenth with a floor of 0, so 7 → 6 gives an Opacity of 0.6. With
    ''' transparency on, the change shows at once and only a 50 ms pause follows. With it off, the
    ''' new level is reported as a percentage, 60%, and applies the next time transparency is
    ''' enabled. At 0 with transparency on, the form is fully transparent.
    ''' </summary>
    Private Sub DecreaseTransparencyLevel()

        FormOpacity -= 1
        If FormOpacity < 0 Then FormOpacity = 0
        If Transparency Then Opacity = FormOpacity / 10
        If Not Transparency Then
            TopInfoBar.Text = "Transparency Level: " & FormOpacity * 10 & "%"
            TopInfoBar.Visible = True
            Update()
            Sleep(550)
            Call ShowStatus()
        Else
            Sleep(50)
        End If
        Update()

    End Sub

    ''' <summary>
    ''' Raises FormOpacity by one tenth with a cap of 10, which is fully opaque; otherwise it
    ''' behaves like DecreaseTransparencyLevel.
    ''' </summary>
    Private Sub IncreaseTransparencyLevel()

        FormOpacity += 1
        If FormOpacity = 11 Then FormOpacity = 10
        If Transparency Then Opacity = FormOpacity / 10
        If Not Transparency Then
            TopInfoBar.Text = "Transparency Level: " & FormOpacity * 10 & "%"
            TopInfoBar.Visible = True
            Update()
            Sleep(550)
            Call ShowStatus()
        Else
            Sleep(50)
        End If
        Update()

    End Sub

#End Region

#Region "Fullsize Image Viewer [1:1]"

    ''' <summary>
    ''' Opens FullsizeZoomForm as a modal dialog for 1:1 viewing. While it is open, Opacity is 0 if
    ''' transparency is on; afterwards it goes back to FormOpacity tenths, or to 1. If
    ''' ExitProgramFlag is set when the dialog returns, this form closes as well without restoring
    ''' anything.
    ''' </summary>
    Private Sub ShowFullsizeZoomForm()
        If RegisteredVersion Then
            TopInfoBar.Text = "Entering Fullsize Zoom Mode [1:1]"
            TopInfoBar.Visible = True
            Update()
            Sleep(1200)
            Call ShowStatus()
            ' Problems With Transparency Colour Changes
            If Transparency Then Opacity = 0
            Update()
            Cursor.Show()
            Dim FullsizeZoomDisplay As New FullsizeZoomForm
            FullsizeZoomDisplay.ShowDialog()
            FullsizeZoomDisplay.Dispose()
            If ExitProgramFlag Then
                Close()
            Else
                If Transparency Then Opacity = FormOpacity / 10 Else Opacity = 1
                Cursor.Hide()
                TopInfoBar.Text = "Returned To Fullscreen Mode"
                TopInfoBar.Visible = True
                Update()
                Sleep(1200)
                Call ShowStatus()
                Update()
            End If
        Else
            Cursor.Show()
            UnregisteredNagMsg()
            Cursor.Hide()
        End If
    End Sub

#End Region

#Region "Mousewheel Scrolling (Undocumented - High Resolution Mice)"

    ''' <summary>
    ''' A wheel-up Delta, or zero, goes to the previous image and a negative one to the next. Each
    ''' wheel event moves one image, so a mouse that sends several small deltas per notch moves
    ''' several images. The wheel also needs ImageOpen.
    ''' </summary>
    Private Sub FullscreenForm_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        If ImageOpen And Unlocked Then
            If e.Delta > -1 Then Call PreviousImage() Else Call NextImage()
        End If
    End Sub

#End Region

#End Region

#Region "Status Bars"

    ''' <summary>
    ''' Rebuilds both info bars from the file name, the position in the list, the EXIF tags of the
    ''' displayed image, the display modes, the selection mark, the RAW file, the aspect ratio and
    ''' the file size. When ViewStatus is off it hides both bars instead. ImagePictureBox.Image must
    ''' be set and CurrentFile must exist. ImageAR and ImageARInt are updated on every call, even
    ''' with the bars hidden.
    ''' </summary>
    Public Sub ShowStatus()
        Dim EncodingType As Encoding = System.Text.Encoding.UTF8
        ImageAR = Math.Round(ImagePictureBox.Image.Width / ImagePictureBox.Image.Height, 2)
        ImageARInt = CInt(ImageAR * 100)
        If ViewStatus Then
            TopInfoBar.Text = "Viewing """ & IO.Path.GetFileName(CurrentFile) & """ - "
            Dim File As New IO.FileInfo(CurrentFile)
            With TopInfoBar
                ' The position is 1-based: FileIndex 2 with MaxIndex 9 reads 'File 3 Out Of 10
                ' (30%)'.
                .Text &= "File " & FileIndex + 1 & " Out Of " & MaxIndex + 1 & _
                    " (" & Math.Round(((FileIndex + 1) / (MaxIndex + 1)) * 100) & "%)"
            End With
            Dim SubTextField As String = ""
            Dim DateTakenStr As String = ""
            Dim HourInt As Integer
            Dim SsStr As String = ""

            Dim ApStr As String = ""
            Dim FocalLengthStr As String = ""
            Dim FlashStr As String = ""
            Dim IsoStr As String = ""
            Dim ShootingModeStr As String = ""
            For Each p As PropertyItem In ImagePictureBox.Image.PropertyItems
                Dim dblTemp As Double
                Try
                    Select Case p.Id.ToString("x")
                        Case "9003" ' Date & Time Picture Taken
                            If Not Trim(EncodingType.GetString(p.Value)) = "" Then
                                DateTakenStr = EncodingType.GetString(p.Value)
                                ' Fixed Bug With UK Date Format
                                If UKDateFormat Then
                                    DateTakenStr = DateTakenStr.Substring(8, 2) & "/" & _
                                    DateTakenStr.Substring(5, 2) & "/" & DateTakenStr.Substring(0, 4) & DateTakenStr.Substring(10)
                                Else
                                    DateTakenStr = DateTakenStr.Substring(5, 2) & "/" & _
                                    DateTakenStr.Substring(8, 2) & "/" & DateTakenStr.Substring(0, 4) & DateTakenStr.Substring(10)
                                End If
                                ' Same date rewrite as ShowExifInfo: the hour is at index 11 and
                                ' is turned into 12-hour form with AM or PM. The tag's trailing
                                ' null ends up before ' AM' or ' PM' and is removed when
                                ' SubTextField is built.
                                HourInt = Convert.ToInt32(DateTakenStr.Substring(11, 2))
                                If HourInt >= 12 Then
                                    If HourInt > 12 Then HourInt -= 12
                                    DateTakenStr = DateTakenStr.Substring(0, 11) & HourInt & DateTakenStr.Substring(13) & " PM"
                                Else
                                    If HourInt = 0 Then HourInt = 12
                                    DateTakenStr = DateTakenStr.Substring(0, 11) & HourInt & DateTakenStr.Substring(13) & " AM"
                                End If
                                SubTextField = Replace(" [Taken " & DateTakenStr & "] ", vbNullChar, "")
                            End If
                        Case "829a" ' Shutter Speed
                            dblTemp = BitConverter.ToInt32(p.Value, 0) / BitConverter.ToInt32(p.Value, 4)
                            ' Same shutter table as ShowExifInfo; SsStr then gets ' sec '
                            ' appended, so the next piece follows after a space.
                            Select Case dblTemp.ToString("0.00000")
                                Case "0.00013" : SsStr = "1/8000"
                                Case "0.00016" : SsStr = "1/6400"
                                Case "0.00020" : SsStr = "1/5000"
                                Case "0.00025" : SsStr = "1/4000"
                                Case "0.00031" : SsStr = "1/3200"
                                Case "0.00040" : SsStr = "1/2500"
                                Case "0.00050" : SsStr = "1/2000"
                                Case "0.00063" : SsStr = "1/1600"
                                Case "0.00080" : SsStr = "1/1250"
                                Case "0.00100" : SsStr = "1/1000"
                                Case "0.00125" : SsStr = "1/800"
                                Case "0.00156" : SsStr = "1/640"
                                Case "0.00200" : SsStr = "1/500"
                                Case "0.00250" : SsStr = "1/400"
                                Case "0.00313" : SsStr = "1/320"
                                Case "0.00400" : SsStr = "1/250"
                                Case "0.00500" : SsStr = "1/200"
                                Case "0.00625" : SsStr = "1/160"
                                Case "0.00800" : SsStr = "1/125"
                                Case "0.01000" : SsStr = "1/100"
                                Case "0.01250" : SsStr = "1/80"
                                Case "0.01667" : SsStr = "1/60"
                                Case "0.02000" : SsStr = "1/50"
                                Case "0.02500" : SsStr = "1/40"
                                Case "0.03333" : SsStr = "1/30"
                                Case "0.04000" : SsStr = "1/25"
                                Case "0.05000" : SsStr = "1/20"
                                Case "0.06667" : SsStr = "1/15"
                                Case "0.07692" : SsStr = "1/13"
                                Case "0.10000" : SsStr = "1/10"
                                Case "0.12500" : SsStr = "1/8"
                                Case "0.16667" : SsStr = "1/6"
                                Case "0.20000" : SsStr = "1/5"
                                Case "0.25000" : SsStr = "1/4"
                                Case "0.33333" : SsStr = "1/3"
                                Case "0.40000" : SsStr = "0.4"
                                Case "0.50000" : SsStr = "0.5"
                                Case "0.60000" : SsStr = "0.6"
                                Case "0.80000" : SsStr = "0.8"
                                Case "1.00000" : SsStr = "1"
                                Case "1.30000" : SsStr = "1.3"
                                Case "1.60000" : SsStr = "1.6"
                                Case "2.00000" : SsStr = "2"
                                Case "2.50000" : SsStr = "2.5"
                                Case "3.20000" : SsStr = "3.2"
                                Case "4.00000" : SsStr = "4"
                                Case "5.00000" : SsStr = "5"
                                Case "6.00000" : SsStr = "6"
                                Case "8.00000" : SsStr = "8"
                                Case "10.00000" : SsStr = "10"
                                Case "13.00000" : SsStr = "13"
                                Case "15.00000" : SsStr = "15"
                                Case "20.00000" : SsStr = "20"
                                Case "25.00000" : SsStr = "25"
                                Case "30.00000" : SsStr = "30"
                                Case Else
                                    dblTemp = BitConverter.ToInt32(p.Value, 0) / BitConverter.ToInt32(p.Value, 4)
                                    SsStr = dblTemp.ToString("0.000")
                            End Select
                            SsStr &= " sec "
                        Case "829d" ' Aperture
                            ' The leading '@' joins the aperture to the shutter speed in the
                            ' bottom bar, as in '1/250 sec @ f/5.6'.
                            ApStr = "@ f/" & Replace((BitConverter.ToInt32(p.Value, 0) / BitConverter.ToInt32(p.Value, 4)).ToString("0.0"), ".0", "")
                        Case "920a" ' Focal Length
                            FocalLengthStr = FLengthText & (BitConverter.ToInt32(p.Value, 0) / _
                            BitConverter.ToInt32(p.Value, 4)).ToString("0.0mm")
                        Case "8827" ' ISO [Equivalent]
                            IsoStr = ", ISO " & BitConverter.ToInt16(p.Value, 0).ToString()
                        Case "9209" ' Flash Information
                            ' Only bit 0, the fired bit, is used here, while ShowExifInfo reads
                            ' three bits.
                            Select Case BitConverter.ToInt16(p.Value, 0) And 1
                                Case 1 : FlashStr = ", With Flash"
                                Case Else : FlashStr = ", No Flash"
                            End Select
                        Case "8822" ' Shooting Mode
                            ' Shooting modes other than 1 to 4 leave ShootingModeStr empty, so no
                            ' mode is shown.
                            Select Case BitConverter.ToInt16(p.Value, 0)
                                Case 1 : ShootingModeStr = ", M Mode"
                                Case 2 : ShootingModeStr = ", P Mode"
                                Case 3 : ShootingModeStr = ", Av Mode"
                                Case 4 : ShootingModeStr = ", Tv Mode"
                            End Select
                        Case Else
                    End Select
                Catch ex As Exception
                End Try
            Next
            TopInfoBar.Text &= SubTextField
            If SlideShowStatus Then
                If RepeatSlideShow Then
                    TopInfoBar.Text &= " [Repeat Slide Show]"
                Else
                    TopInfoBar.Text &= " [Slide Show]"
                End If
            End If
            ImageMode = ""
            ' The mode label compares the image's own pixel size with the form, not the picture
            ' box. Equal to the screen on both axes is 'Screen Size'. Fitting inside the screen is
            ' 'Real Size', or 'Expanded' when small images are enlarged and neither side already
            ' matches the screen. Anything larger is 'Shrunk'. With auto-expand on, 800x600 on
            ' 1920x1080 is 'Expanded' and 1920x900 is 'Real Size'.
            If LockedAspectRatio Then
                ' Shrunk/Expanded/Real Size
                If ImagePictureBox.Image.Width = Width And ImagePictureBox.Image.Height = Height Then
                    ImageMode = " [Locked AR, Screen Size]"
                ElseIf ImagePictureBox.Image.Width <= Width And ImagePictureBox.Image.Height <= Height Then
                    If Not AutoExpandSmall Then
                        ImageMode = " [Locked AR, Real Size]"
                    Else
                        If ImagePictureBox.Image.Width = Width Or ImagePictureBox.Image.Height = Height Then
                            ImageMode = " [Locked AR, Real Size]"
                        Else
                            ImageMode = " [Locked AR, Expanded]"
                        End If
                    End If
                Else
                    ImageMode = " [Locked AR, Shrunk]"
                End If
            Else
                If ImagePictureBox.Image.Width = Width And ImagePictureBox.Image.Height = Height Then
                    ImageMode = " [Manual AR, Screen Size]"
                Else
                    ImageMode = " [Manual AR, Force To Fit]"
                End If
            End If
            TopInfoBar.Text &= ImageMode

            ' AndAlso keeps StatusArray from being read when selection features are off.
            If Not DisableSelectionFeatures AndAlso StatusArray(FileIndex) Then TopInfoBar.Text &= " √"
            ' Bottom Status Bar
            BottomInfoBar.Text = ImagePictureBox.Image.Width & "x" & ImagePictureBox.Image.Height & " Pixels "
            ' Pieces are joined in this order: shutter, aperture, focal length, ISO, flash, shooting
            ' mode. SsStr ends with a space and the ISO, flash and mode pieces start with a comma, so
            ' any piece may be empty.
            Dim StatusString As String = "[" & SsStr & ApStr & FocalLengthStr & _
                        IsoStr & FlashStr & ShootingModeStr & "] "
            ' Null characters from tag text are removed, and an empty bracket pair is dropped, so
            ' an image with no camera tags shows only its size, RAW note, ratio and file size.
            StatusString = Replace(StatusString, vbNullChar, "")
            If StatusString = "[] " Then StatusString = ""
            BottomInfoBar.Text &= StatusString
            ' RawFullFileName is set by RenderCurrentImageWithUpdate, which runs before this in
            ' every render.
            If IO.File.Exists(RawFullFileName) Then
                BottomInfoBar.Text &= "(Raw Version Exists) "
            Else
                BottomInfoBar.Text &= "(No Raw Version) "
            End If
            ' The ratio is width / height rounded to two places, times 100. 4000x3000 gives 1.33 →
            ' 133 → '[4:3]', 1920x1080 gives 1.78 → 178 → '[16:9]', and a 2000x3000 portrait gives
            ' 0.67 → 67 → '[2:3]'. A value not listed adds no ratio tag.
            Select Case ImageARInt
                Case 50 : BottomInfoBar.Text &= "[1:2] "
                Case 67 : BottomInfoBar.Text &= "[2:3] "
                Case 75 : BottomInfoBar.Text &= "[3:4] "
                Case 100 : BottomInfoBar.Text &= "[1:1] "
                Case 122 : BottomInfoBar.Text &= "[11:9] "
                Case 125 : BottomInfoBar.Text &= "[5:4] "
                Case 133 : BottomInfoBar.Text &= "[4:3] "
                Case 167 : BottomInfoBar.Text &= "[1.66:1] "
                Case 150 : BottomInfoBar.Text &= "[3:2] "
                Case 160 : BottomInfoBar.Text &= "[16:10] "
                Case 178 : BottomInfoBar.Text &= "[16:9] "
                Case 200 : BottomInfoBar.Text &= "[2:1] "
                Case 235 : BottomInfoBar.Text &= "[2.35:1] "
            End Select
            ' The length comes from the FileInfo for CurrentFile, so this is the size of the file
            ' on disk, not of the decoded bitmap.
            BottomInfoBar.Text &= FormatBytes(File.Length)


            TopInfoBar.Visible = True
            BottomInfoBar.Visible = True
        Else
            TopInfoBar.Visible = False
            BottomInfoBar.Visible = False
        End If
    End Sub

    Public Sub FlipStatus()
        ViewStatus = Not ViewStatus
        Call ShowStatus()
        Update()
    End Sub

    ''' <summary>
    ''' Picks the first binary unit that keeps the number at or below 999, then formats it with
    ''' ThreeNonZeroDigits. 1000 bytes is over 999, so it shows as 1000 / 1024 = 0.98 KB; 1,500,000
    ''' bytes shows as 1.43 MB. Sizes above 999 ZB fall through to YB with no upper limit.
    ''' </summary>
    Private Function FormatBytes(ByVal num_bytes As Double) As String
        If num_bytes <= 999 Then
            Return Format$(num_bytes, "0") & " bytes"
        ElseIf num_bytes <= ONE_KB * 999 Then
            Return ThreeNonZeroDigits(num_bytes / ONE_KB) & " KB"
        ElseIf num_bytes <= ONE_MB * 999 Then
            Return ThreeNonZeroDigits(num_bytes / ONE_MB) & " MB"
        ElseIf num_bytes <= ONE_GB * 999 Then
            Return ThreeNonZeroDigits(num_bytes / ONE_GB) & " GB"
        ElseIf num_bytes <= ONE_TB * 999 Then
            Return ThreeNonZeroDigits(num_bytes / ONE_TB) & " TB"
        ElseIf num_bytes <= ONE_PB * 999 Then
            Return ThreeNonZeroDigits(num_bytes / ONE_PB) & " PB"
        ElseIf num_bytes <= ONE_EB * 999 Then
            Return ThreeNonZeroDigits(num_bytes / ONE_EB) & " EB"
        ElseIf num_bytes <= ONE_ZB * 999 Then
            Return ThreeNonZeroDigits(num_bytes / ONE_ZB) & " ZB"
        Else
            Return ThreeNonZeroDigits(num_bytes / ONE_YB) & " YB"
        End If
    End Function

    ''' <summary>
    ''' Chooses the number of decimals by magnitude so about three digits show. 123.6 gives '124',
    ''' since CInt rounds to nearest with halves to even; 45.67 gives '45.7'; 1.234 gives '1.23'.
    ''' </summary>
    Private Function ThreeNonZeroDigits(ByVal value As Double) As String
        If value >= 100 Then
            ' No digits after the decimal.
            Return Format$(CInt(value))
        ElseIf value >= 10 Then
            ' One digit after the decimal.
            Return Format$(value, "0.0")
        Else
            ' Two digits after the decimal.
            Return Format$(value, "0.00")
        End If
    End Function 'ThreeNonZeroDigits

#End Region

#Region "Renavigate Between Images - Slideshow Flag & Aspect Ratio [Windows Environment Control]"


    ' First Image [Home]
    ' Last Image [End]
    ' Next Image [Page Down]
    ' Previous Image [Page Up]
#Region "Renavigate Between Images"

    ''' <summary>
    ''' Jumps to index 0 and redraws; FilteredFiles must hold at least one entry.
    ''' </summary>
    Private Sub FirstImage()
        FileIndex = 0
        CurrentFile = FilteredFiles(FileIndex)
        Call RenderCurrentImageWithUpdate()
    End Sub

    ''' <summary>
    ''' Jumps to MaxIndex, which must be a valid index into FilteredFiles.
    ''' </summary>
    Private Sub LastImage()
        FileIndex = MaxIndex
        CurrentFile = FilteredFiles(FileIndex)
        Call RenderCurrentImageWithUpdate()
    End Sub

    ''' <summary>
    ''' Stops at the last image without wrapping; SlideShowMode handles the restart itself through
    ''' FirstImage.
    ''' </summary>
    Private Sub NextImage()
        If Not FileIndex = MaxIndex Then
            FileIndex += 1
            CurrentFile = FilteredFiles(FileIndex)
            Call RenderCurrentImageWithUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Stops at the first image without wrapping.
    ''' </summary>
    Private Sub PreviousImage()
        If Not FileIndex = 0 Then
            FileIndex -= 1
            CurrentFile = FilteredFiles(FileIndex)
            Call RenderCurrentImageWithUpdate()
        End If
    End Sub

#End Region

#Region "Aspect Ratio Lock [A]"

    ''' <summary>
    ''' Switches between fitting with the aspect ratio and filling the form, flashes the mode for
    ''' 1100 ms, then re-renders. The box size and bar positions depend on this flag, so the image
    ''' is reloaded, which in greyscale mode rebuilds the grey bitmap too.
    ''' </summary>
    Private Sub ToggleAspectRatio()
        LockedAspectRatio = Not LockedAspectRatio
        If LockedAspectRatio Then
            TopInfoBar.Text = "Aspect Ratio: Locked"
        Else
            TopInfoBar.Text = "Aspect Ratio: Manual (Force To Fit)"
        End If
        TopInfoBar.Visible = True
        Update()
        Sleep(1100)
        Call ShowStatus()
        Call RenderCurrentImageWithUpdate()
    End Sub

#End Region

#Region "Automatically Expand Small Images [L]"

    ''' <summary>
    ''' Same pattern for enlarging small images. Only images smaller than the screen on both axes
    ''' change size when this flag flips.
    ''' </summary>
    Private Sub ToggleAutoExpandSmall()
        AutoExpandSmall = Not AutoExpandSmall
        If AutoExpandSmall Then
            TopInfoBar.Text = "Expand Small Images: On"
        Else
            TopInfoBar.Text = "Expand Small Images: Off"
        End If
        TopInfoBar.Visible = True
        Update()
        Sleep(900)
        Call ShowStatus()
        Call RenderCurrentImageWithUpdate()
    End Sub

#End Region

#End Region

#Region "Monitor Technical Check"

    ''' <summary>
    ''' Asks for confirmation in TestLCDDialog, then shows PixelTest modally and reports the end of
    ''' the test on the top bar. Unregistered builds get the nag message instead.
    ''' </summary>
    Private Sub TestLCD()
        Cursor.Show()
        If RegisteredVersion Then
            Dim TestLCDMsg As New TestLCDDialog
            TestLCDMsg.BackColor = MainForm.BackColor
            TestLCDMsg.DescriptionLabel.BackColor = MainForm.BackColor
            Conf = TestLCDMsg.ShowDialog()
            TestLCDMsg.Dispose()
            ' The pixel test runs only on OK.
            If Conf = DialogResult.OK Then
                Cursor.Hide()
                Dim TestLCDForm As New PixelTest
                TestLCDForm.ShowDialog()
                TestLCDForm.Dispose()
                TopInfoBar.Text = "End Of Test"
                TopInfoBar.Visible = True
                Update()
                Sleep(1400)
                Call ShowStatus()
                Update()
                Cursor.Show()
            End If
        Else
            UnregisteredNagMsg()
        End If
        Cursor.Hide()
    End Sub

#End Region

#Region "Slideshow Status"

    ''' <summary>
    ''' Flips RepeatSlideShow and shows the new state. While a slideshow runs, ShowStatus adds
    ''' '[Repeat Slide Show]' or '[Slide Show]' to the top bar.
    ''' </summary>
    Private Sub ToggleSlideShowRepeat()
        RepeatSlideShow = Not RepeatSlideShow
        If RepeatSlideShow Then
            TopInfoBar.Text = "Repeat Mode: On"
        Else
            TopInfoBar.Text = "Repeat Mode: Off"
        End If
        TopInfoBar.Visible = True
        Update()
        Sleep(750)
        Call ShowStatus()
        Update()
    End Sub

#End Region

#Region "Greyscale Mode"

    ''' <summary>
    ''' Flips between colour and greyscale for the current image without running the layout again,
    ''' since the pixel size does not change. The greyscale path repeats the one in
    ''' RenderCurrentImageWithUpdate, so a change to the matrix or to the metadata copy belongs in
    ''' both, and in the batch conversion as well.
    ''' </summary>
    Private Sub ToggleGreyScaleMode()
        If RegisteredVersion Then
            ' Load, Set, Save-As Method - Rewritten To Fix
            ' -1*Crashing On Greyscale Change From Low Memory
            ' Notes: File Lock & Item Resize Problems + Issues
            ' Need To Pass Through Exif Data To The Converted File
            GreyScaleMode = Not GreyScaleMode : TopInfoBar.Text = "Display Mode: "
            If Not ImagePictureBox.Image Is Nothing Then ImagePictureBox.Image.Dispose() : ImagePictureBox.Image = Nothing
            If GreyScaleMode Then
                ' Create Via Greyscale [ColorMatrix]
                Dim img As Image = Image.FromFile(CurrentFile)
                ' Go Through Metadata Collection & Transfer Into New Image
                Dim bmp As Bitmap = New Bitmap(img.Width, img.Height)
                Dim g As Graphics = Graphics.FromImage(bmp)
                For Each p As PropertyItem In img.PropertyItems
                    Try : bmp.SetPropertyItem(p) : Catch ex As NotSupportedException : End Try
                Next
                Dim attributes As New ImageAttributes()
                attributes.SetColorMatrix(cm)
                g.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height), 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, attributes)
                ImagePictureBox.Image = bmp
                g.Dispose()
                img.Dispose()
                TopInfoBar.Text &= "Greyscale"
            Else
                ImagePictureBox.Image = Image.FromFile(CurrentFile)
                TopInfoBar.Text &= "Colour"
            End If
            TopInfoBar.Visible = True
            Update()
            Sleep(900)
            Call ShowStatus()
            Update()
        Else
            Cursor.Show()
            UnregisteredNagMsg()
            Cursor.Hide()
        End If
    End Sub

#End Region

#End Region

#Region "Performing Slideshow"

    ''' <summary>
    ''' Runs the whole slideshow inside this call. The event handlers are shut off through Unlocked,
    ''' and keys are polled every 5 ms slice instead. During each wait Q cancels, Escape cancels and
    ''' ends the program, and CheckMainKeys handles the other live keys. The show steps from the
    ''' current image to the last, waits once more on the last, and starts again from the first
    ''' while repeat is on and nothing was cancelled. Unlocked becomes True again only at a normal
    ''' end; on Escape the form closes instead.
    ''' </summary>
    Private Sub SlideShowMode()
        Unlocked = False
        TopInfoBar.Text = ""
        If RepeatSlideShow Then TopInfoBar.Text = "Repeat "
        TopInfoBar.Text &= "Slide Show (Press ""Q"" To Quit)"
        TopInfoBar.Visible = True
        Update()
        ' SlideShowStatus also makes ShowStatus add the slideshow tag to the top bar.
        SlideShowStatus = True
        Dim FinishedFlag As Boolean, Counter As Integer
        ' This first wait shows the current image before the first step. The loop bound is read
        ' once on entry, so a speed key pressed during a wait takes effect from the next wait.
        For Counter = 0 To SlideShowDelay
            ' Time Delay To Allow The Screen To Refresh
            Sleep(5)
            ' Cancel The Slideshow
            If IsKeyPressed(Keys.Q) Then
                ' Q cancels without ending the program: FinishedFlag and SlideShowStatus are
                ' cleared, so neither the stepping loop nor the repeat runs.
                FinishedFlag = False : Counter = SlideShowDelay : SlideShowStatus = False
            Else
                CheckMainKeys()
                If IsKeyPressed(Keys.Escape) Then
                    FinishedFlag = False : Counter = SlideShowDelay : SlideShowStatus = False : ExitProgramFlag = True
                End If
            End If
        Next
        Call ShowStatus() : Update()
        ' Read once here, so changing RepeatSlideShow after this point does not affect this run;
        ' CheckMainKeys has no R key. A Q or Escape in the first delay leaves no repeat.
        FinishedFlag = RepeatSlideShow And SlideShowStatus

        Do
            ' Steps forward until the last index, or until Q or Escape clears SlideShowStatus. An
            ' image that is already last when the show begins gets no steps, only the final wait.
            Do While Not FileIndex = MaxIndex And SlideShowStatus
                For Counter = 0 To SlideShowDelay
                    ' Time Delay To Allow The Screen To Refresh
                    Sleep(5)
                    ' Cancel The Slideshow
                    If IsKeyPressed(Keys.Q) Then
                        FinishedFlag = False : Counter = SlideShowDelay : SlideShowStatus = False
                    Else
                        CheckMainKeys()
                        If IsKeyPressed(Keys.Escape) Then
                            FinishedFlag = False : Counter = SlideShowDelay : SlideShowStatus = False : ExitProgramFlag = True
                        End If
                    End If
                Next
                If SlideShowStatus Then Call NextImage()
            Loop
            ' Final wait on the last image. Q here clears only FinishedFlag, which ends the
            ' repeat; the end-of-show branch below clears SlideShowStatus.
            For Counter = 0 To SlideShowDelay
                ' Time Delay To Allow The Screen To Refresh 
                Sleep(5)
                ' Cancel The Slideshow
                If IsKeyPressed(Keys.Q) Then
                    FinishedFlag = False : Counter = SlideShowDelay
                Else
                    CheckMainKeys()
                    If IsKeyPressed(Keys.Escape) Then
                        FinishedFlag = False : Counter = SlideShowDelay : SlideShowStatus = False : ExitProgramFlag = True
                    End If
                End If
            Next
            ' With repeat on and no cancel, the show restarts at index 0 and the outer loop runs
            ' again.
            If FinishedFlag Then Call FirstImage()
        Loop While FinishedFlag

        If Not ExitProgramFlag Then
            SlideShowStatus = False
            TopInfoBar.Text = "End Of Slide Show"
            TopInfoBar.Visible = True
            Update()
            ' The end message stays for SlideShowDelay × 5 ms: 4750 ms at slow speed, none at
            ' maximum.
            Sleep(SlideShowDelay * 5)
            Call ShowStatus()
            Unlocked = True
            Update()
        Else
            Cursor.Show()
            ImagePictureBox.Image.Dispose()
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs once per 5 ms slice, so a held key is seen on every poll. Several keys get an extra
    ''' Sleep(SlideShowDelay) after their action to space out repeats while held, and at maximum
    ''' speed that pause is 0 ms. In a single-line If, the statements after the colon belong to
    ''' Then, so each extra Sleep runs only when its key is down.
    ''' </summary>
    Private Sub CheckMainKeys()
        ' Secondary Keyboard Controls - For Use Within Pre-Process Delay!
        If IsKeyPressed(Keys.I) Then FlipStatus() : Sleep(SlideShowDelay)
        If IsKeyPressed(Keys.D7) Then SelectSlowSSAndMsg()
        If IsKeyPressed(Keys.NumPad7) Then SelectSlowSSAndMsg()
        If IsKeyPressed(Keys.D8) Then SelectMediumSSAndMsg()
        If IsKeyPressed(Keys.NumPad8) Then SelectMediumSSAndMsg()
        If IsKeyPressed(Keys.D9) Then SelectFastSSAndMsg()
        If IsKeyPressed(Keys.NumPad9) Then SelectFastSSAndMsg()
        If IsKeyPressed(Keys.D0) Then SelectMaximumSSAndMsg()
        If IsKeyPressed(Keys.NumPad0) Then SelectMaximumSSAndMsg()
        If IsKeyPressed(Keys.D5) Then CycleInfoBarsFontSize()
        If IsKeyPressed(Keys.NumPad5) Then CycleInfoBarsFontSize() : Sleep(SlideShowDelay)
        If IsKeyPressed(Keys.Oemcomma) Then ShowCameraModel()
        If IsKeyPressed(Keys.G) Then ToggleGreyScaleMode()
        If IsKeyPressed(Keys.T) Then ToggleTransparencyModeAndMsg()
        If IsKeyPressed(Keys.D4) Then DecreaseTransparencyLevel()
        If IsKeyPressed(Keys.NumPad4) Then DecreaseTransparencyLevel()
        If IsKeyPressed(Keys.D6) Then IncreaseTransparencyLevel()
        If IsKeyPressed(Keys.NumPad6) Then IncreaseTransparencyLevel()
        If IsKeyPressed(Keys.A) Then
            If Control.ModifierKeys = Keys.Control Then
                If Not DisableSelectionFeatures Then Call SelectAllFiles()
            Else
                ToggleAspectRatio()
            End If
        End If
        If IsKeyPressed(Keys.L) Then ToggleAutoExpandSmall()

        ' Add Extra 'Sleep' To Prevent Key Repeat!
        If IsKeyPressed(Keys.Space) Then
            If Not DisableSelectionFeatures Then Call ToggleFile()
            Sleep(SlideShowDelay)
        End If
        If IsKeyPressed(Keys.Add) Then
            If Not DisableSelectionFeatures Then Call SelectFile()
            Sleep(SlideShowDelay)
        End If
        If IsKeyPressed(Keys.Oemplus) Then
            If Not DisableSelectionFeatures Then Call SelectFile()
            Sleep(SlideShowDelay)
        End If
        If IsKeyPressed(Keys.Subtract) Then
            If Not DisableSelectionFeatures Then Call DeselectFile()
            Sleep(SlideShowDelay)
        End If
        If IsKeyPressed(Keys.OemMinus) Then
            If Not DisableSelectionFeatures Then Call DeselectFile()
            Sleep(SlideShowDelay)
        End If
        If IsKeyPressed(Keys.OemOpenBrackets) Then If Not DisableSelectionFeatures Then Call SelectAllFiles()
        If IsKeyPressed(Keys.OemCloseBrackets) Then If Not DisableSelectionFeatures Then Call DeselectAllFiles()
    End Sub

#End Region

#Region "Delete Images [Delete]"

    ''' <summary>
    ''' Sends one file to the Recycle Bin through the shell with no shell prompt. pFrom must end
    ''' with two null characters: the marshaller adds one and the appended vbNullChar gives the
    ''' other. A missing file shows a message and returns -1. Otherwise the function returns 0
    ''' whatever SHFileOperation reports, and only a managed exception from the call is shown.
    ''' </summary>
    Private Function Recycle(ByRef sPath As String) As Integer
        Dim FileOperation As SHFILEOPSTRUCT
        If Not File.Exists(sPath) Then
            MsgBox("Could not find " & sPath & "." & vbCrLf & "Please verify the path.")
            Return -1
        Else
            FileOperation.wFunc = FO_DELETE
            FileOperation.pFrom = sPath & vbNullChar
            FileOperation.pTo = vbNullChar
            FileOperation.fFlags = FOF_ALLOWUNDO Or FOF_NOCONFIRMATION
            FileOperation.lpszProgressTitle = "Sending " & sPath & " to the Recycle Bin"
            Try
                SHFileOperation(FileOperation)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Asks before recycling the current file, and its RAW twin too when DeleteRawStatus is on and
    ''' that file exists. On Yes it disposes the shown image to release its file lock and recycles.
    ''' Then it either closes the form, when the list held a single file, or lists the folder again
    ''' and shifts the selection marks to match.
    ''' </summary>
    Private Sub DeleteImages()
        Dim DeletedFileFlag As Boolean = False
        Cursor.Show()
        RAWClause = ""
        RawFullFileName = GetRealFileName(Path.Combine(RawPath, IO.Path.GetFileNameWithoutExtension(CurrentFile) & RAWFileFormat))
        If DeleteRawStatus And File.Exists(RawFullFileName) Then RAWClause = " (and the RAW version)"
        Conf = MessageBox.Show("Are you sure you want to send '" & _
        IO.Path.GetFileName(CurrentFile) & "'" & RAWClause & _
        " to the Recycle Bin?", "Confirm File Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        ' MessageBox.Show returns DialogResult.Yes, which has the same value, 6, as vbYes, so the
        ' comparison holds.
        If Conf = vbYes Then
            Cursor.Current = Cursors.WaitCursor
            ImagePictureBox.Image.Dispose()

            Recycle(CurrentFile)
            If Not RAWClause = "" Then Recycle(RawFullFileName)

            ' Deleting the last entry moves the index back one, so the viewer lands on the new
            ' last file; DeletedFileFlag records this for the mark shift below.
            If FileIndex = MaxIndex Then
                FileIndex -= 1
                DeletedFileFlag = True
            End If
            ' A single-file list leaves nothing to show, so the form closes with CloseFSPicture
            ' set.
            If MaxIndex = 0 Then
                Cursor.Show()
                Cursor.Current = Cursors.Default
                CloseFSPicture = True
                Close()
            Else
                MaxIndex -= 1
                ' The new listing is taken to be the old one minus the recycled file, in the same
                ' order, so FileIndex now names the file after the deleted one, or the new last
                ' file.
                FilteredFiles = GetFolderFiles(RootPath, "*." & FilterMode)
                CurrentFile = FilteredFiles(FileIndex)
                If Not DisableSelectionFeatures Then
                    ' Ok, Deletion Works & Resort Array
                    If MaxIndex <> 0 Then
                        If FileIndex = MaxIndex Then
                            If Not DeletedFileFlag Then StatusArray(FileIndex) = StatusArray(FileIndex + 1)
                        Else
                            For i = FileIndex To MaxIndex
                                StatusArray(i) = StatusArray(i + 1)
                            Next
                        End If
                    Else
                        If Not DeletedFileFlag Then StatusArray(FileIndex) = StatusArray(MaxIndex + 1)
                    End If
                End If
                ' Re-renders the file now at FileIndex, which also refreshes the RAW name and the
                ' status bars.
                Call RenderCurrentImageWithUpdate()
                Cursor.Current = Cursors.Default
            End If
        End If
        Cursor.Hide()
        Update()
    End Sub

#End Region

End Class
