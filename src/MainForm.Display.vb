Imports System.IO
Imports System.Drawing.Imaging

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Settings are read before the registration check. The rest of Load runs only if
    ''' ExitProgramFlag is still False after these four calls.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReadAndSetColourScheme()
        ReadAndSetRAWFileFormat()
        ReadAndSetDateFormat()
        CheckRegStatusAndNag()
        If ExitProgramFlag = False Then
            MaxFormSize = False ' Reset here for the resolution split
            Dim DisplayBounds As New Rectangle
            DisplayBounds = Screen.PrimaryScreen.Bounds
            ScreenWidth = DisplayBounds.Width
            ScreenHeight = DisplayBounds.Height
            If ScreenWidth < 1280 Then
                FLengthText = ", Lens "
            Else
                ' Do Nothing
            End If
            ' This is an exact Double comparison. 1680/1050 and 1920/1200 divide to the same
            ' Double as the literal 1.6 and pass, while 1920/1080 (1.777...) fails.
            WideLCD = (ScreenWidth / ScreenHeight) = 1.6   ' Boolean test for compatibility with LCDs supporting a widescreen format of 16:10
            ' This mode keeps the designer size and layout and only changes the info bar.
            If ScreenWidth = 1280 And ScreenHeight = 1024 Then
                VideoMode = "Supported"
                MaxFormSize = True
                SelectLargeInfoBar()
            End If
            ' Any 16:10 screen, e.g. 1280x800, gets the 1024x768 layout. 1280x1024 is not 16:10,
            ' so at most one of these resolution blocks matches.
            If WideLCD Or (ScreenWidth = 1024 And ScreenHeight = 768) Or (ScreenWidth = 1152 And ScreenHeight = 864) Then
                VideoMode = "Supported"
                SizeMainForm1024x768()
            End If
            If ScreenWidth = 800 And ScreenHeight = 600 Then
                VideoMode = "Supported"
                SizeForm800x600()
                SelectSmallInfoBar()
            End If
            ' Unmatched resolutions fall back to the 1024x768 layout. This relies on VideoMode
            ' holding "Unsupported" when Load starts.
            If VideoMode = "Unsupported" Then
                SizeMainForm1024x768()
            End If
            VideoMode = VideoMode & " Video Mode: " & ScreenWidth & " x" & ScreenHeight & vbCrLf
            ' Math.Round rounds halves to even by default. 1280/1024 = 1.25 becomes 1.2 and
            ' DisplayARInt 12 (5:4); 1024/768 gives 13, 1680/1050 gives 16, and 1920/1080 gives
            ' 18, which falls to Case Else.
            DisplayAR = Math.Round(ScreenWidth / ScreenHeight, 1) ' Value of 1.5, ..., 1.6, ..., 1.7, ..., 2.0, ..., 2.8
            DisplayARInt = CInt(DisplayAR * 10)
            Select Case DisplayARInt
                Case 12
                    VideoMode = VideoMode & "Supported Aspect Ratio: [5:4]"
                Case 13
                    VideoMode = VideoMode & "Supported Aspect Ratio: [4:3]"
                Case 16
                    VideoMode = VideoMode & "Supported Aspect Ratio: [16:10]"
                Case Else
                    VideoMode = VideoMode & "Unsupported Aspect Ratio: [" & DisplayAR & ":1]"
            End Select
            ' These are captured after the layout calls above. FormImageClose then restores the
            ' box to the size chosen for this screen, not the designer size.
            DefaultPictureBoxWidth = ImagePictureBox.Width
            DefaultPictureBoxHeight = ImagePictureBox.Height
            DefaultPictureBoxLocationX = ImagePictureBox.Location.X
            DefaultPictureBoxLocationY = ImagePictureBox.Location.Y
            Me.Text = "Picture Viewer Pro [" & RegName & "] - RAW File Format: " & RAWFileFormatDesc
            CmdLineArguments = System.Environment.GetCommandLineArgs() ' Assign Command Line Arguments (usually a filename)
            ' Element 0 is the program path, so a file argument makes the upper bound at least 1.
            ' Only the first argument is used.
            If UBound(CmdLineArguments) >= 1 Then
                CurrentFile = CmdLineArguments(1)
                RootPath = Path.GetDirectoryName(CmdLineArguments(1))
                ViewStatus = False
                RepeatSlideShow = True
                ' A file on the command line skips the splash and opens straight into full screen
                ' with repeat on.
                ProcessInitialFile()
                If FilterMode = "" Then ' In theory an "Empty Folder" Condition
                    ExitProgram()
                Else
                    FullScreenMode()
                End If
            Else
                ' The splash comes from a resource embedded in the assembly, looked up in the
                ' namespace of this form's type.
                ImagePictureBox.Image = New Bitmap(Me.GetType, "Picture Viewer Pro Splash.jpg")
                Try
                    ' Sound is optional: any playback exception is swallowed so startup continues.
                    My.Computer.Audio.Play(My.Resources.Camera, AudioPlayMode.Background)
                Catch ex As Exception 'e.g. because a sound card is missing
                End Try
            End If
        Else
            ExitProgram()
        End If

    End Sub

    ''' <summary>
    ''' This is a fixed pixel layout with a 3:2 picture box (684x456). CenterToScreen comes last so
    ''' that it centres the final size.
    ''' </summary>
    Private Sub SizeMainForm1024x768()
        Me.Width = 940
        Me.Height = 668
        OpenImageButton.Width = 80
        OpenImageButton.Height = 24
        CloseImageButton.Width = 80
        CloseImageButton.Height = 24
        ImagePictureBox.Location = New Point(152, 122)
        ImagePictureBox.Width = 684
        ImagePictureBox.Height = 456
        SyncButton.Location = New Point(33, 303)
        SyncButton.Width = 80
        SyncButton.Height = 72
        SyncLabel.Location = New Point(42, 356)
        ExploreButton.Location = New Point(216, 13)
        FirstImageButton.Location = New Point(346, 13)
        LastImageButton.Location = New Point(478, 13)
        PreviousImageButton.Location = New Point(613, 13)
        NextImageButton.Location = New Point(744, 13)
        ExitButton.Location = New Point(852, 296)
        CurrentFolderLabel.Location = New Point(128, 56)
        CurrentImageLabel.Location = New Point(128, 80)
        CurrentFolderTextbox.Location = New Point(216, 48)
        CurrentFolderTextbox.Width = 624
        CurrentFolderTextbox.Height = 20
        CurrentImageTextbox.Location = New Point(216, 79)
        FileNumberLabel.Location = New Point(432, 79)
        FileNumberLabel.Width = 174
        FilterModeLabel.Location = New Point(602, 83)
        FilterModeTextbox.Location = New Point(672, 79)
        RawSubfolderLabel.Location = New Point(736, 87)
        RawSubfolderStatusLabel.Location = New Point(872, 79)
        RawVersionLabel.Location = New Point(16, 168)
        RawVersionStatusLabel.Location = New Point(48, 215)
        TotalRawFilesLabel.Location = New Point(8, 432)
        TotalRawFilesStatusLabel.Location = New Point(42, 474)
        SyncStatusLabel.Location = New Point(58, 544)
        SlideShowLabel.Location = New Point(152, 584)
        RepeatLabel.Location = New Point(385, 584)
        DeleteButton.Location = New Point(470, 584)
        DeleteRawCheckBox.Location = New Point(582, 584)
        FileSizeLabel.Location = New Point(840, 587)
        ImageSizeLabel.Location = New Point(673, 582)
        MessageLabel.Location = New Point(235, 330)
        ProgressBar1.Location = New Point(433, 104)
        ProgressBar1.Width = 280
        ProgressBar1.Height = 13
        CenterToScreen()
    End Sub

    ''' <summary>
    ''' This is the smallest layout, with the picture box cut to 420x280, still 3:2. It is centred
    ''' after sizing like the larger layout.
    ''' </summary>
    Private Sub SizeForm800x600()
        Me.Width = 734
        Me.Height = 513
        OpenImageButton.Width = 80
        OpenImageButton.Height = 24
        OpenImageButton.Location = New Point(26, 16)
        CloseImageButton.Width = 80
        CloseImageButton.Height = 24
        CloseImageButton.Location = New Point(26, 56)
        ImagePictureBox.Location = New Point(137, 117)
        ImagePictureBox.Width = 420
        ImagePictureBox.Height = 280
        SyncButton.Location = New Point(30, 200)
        SyncButton.Width = 80
        SyncButton.Height = 72
        SyncLabel.Location = New Point(40, 253)
        ExploreButton.Location = New Point(601, 216)
        FirstImageButton.Location = New Point(216, 13)
        LastImageButton.Location = New Point(352, 13)
        PreviousImageButton.Location = New Point(486, 13)
        NextImageButton.Location = New Point(616, 13)
        ExitButton.Location = New Point(616, 272)
        CurrentFolderLabel.Location = New Point(128, 56)
        CurrentImageLabel.Location = New Point(128, 80)
        CurrentFolderTextbox.Location = New Point(216, 48)
        CurrentFolderTextbox.Width = 496
        CurrentFolderTextbox.Height = 20
        CurrentImageTextbox.Location = New Point(216, 80)
        FileNumberLabel.Location = New Point(432, 80)
        FileNumberLabel.Width = 173
        FilterModeLabel.Location = New Point(601, 85)
        FilterModeTextbox.Location = New Point(672, 80)
        RawSubfolderLabel.Location = New Point(578, 136)
        RawSubfolderStatusLabel.Location = New Point(624, 160)
        RawVersionLabel.Location = New Point(12, 104)
        RawVersionStatusLabel.Location = New Point(45, 142)
        TotalRawFilesLabel.Location = New Point(1, 294)
        TotalRawFilesStatusLabel.Location = New Point(42, 336)
        SyncStatusLabel.Location = New Point(60, 400)
        SlideShowLabel.Location = New Point(137, 416)
        RepeatLabel.Location = New Point(369, 416)
        DeleteButton.Location = New Point(462, 416)
        DeleteRawCheckBox.Location = New Point(610, 416)
        FileSizeLabel.Location = New Point(610, 376)
        ImageSizeLabel.Location = New Point(557, 330)
        ImageSizeLabel.Width = 173
        MessageLabel.Location = New Point(165, 220)
        MessageLabel.Width = 365
        MessageLabel.Height = 30
        ProgressBar1.Location = New Point(137, 401)
        ProgressBar1.Width = 420
        ProgressBar1.Height = 10
        CenterToScreen()
    End Sub

    ''' <summary>
    ''' This mirrors FormImageClose. A control added to one list needs the matching line in the
    ''' other.
    ''' </summary>
    Private Sub FormImageOpen()
        ImageOpen = True
        FirstImageButton.Enabled = True
        LastImageButton.Enabled = True
        PreviousImageButton.Enabled = True
        NextImageButton.Enabled = True
        DeleteButton.Enabled = True
        CloseImageButton.Enabled = True
        ExploreButton.Enabled = True
        RawVersionLabel.Visible = True
        RawVersionStatusLabel.Visible = True
        FileSizeLabel.Visible = True
        ImageSizeLabel.Visible = True
        TotalRawFilesLabel.Visible = True
        TotalRawFilesStatusLabel.Visible = True
        RawSubfolderLabel.Visible = True
        RawSubfolderStatusLabel.Visible = True
        SyncStatusLabel.Visible = True
        FileNumberLabel.Visible = True
        MenuItem14.Enabled = True ' Delete Image File Item
        MenuItem20.Enabled = True ' Rename Item
        MenuItem38.Enabled = True ' Rotate Left Item
        MenuItem21.Enabled = True ' Move File Item
        MenuItem22.Enabled = True ' Copy To File Item
        MenuItem37.Enabled = True ' Slideshow Item
        MenuItem51.Enabled = True ' Zoom Original Item
        MenuItem124.Enabled = True ' Zoom Max Item
        MenuItem53.Enabled = True ' Zoom In Item
        MenuItem41.Enabled = True ' Zoom Out Item
        MenuItem52.Enabled = True ' Zoom ActualSize Item
        MenuItem42.Enabled = True ' Explore Item
        MenuItem85.Enabled = True ' FirstImage Item
        MenuItem86.Enabled = True ' LastImage Item
        MenuItem87.Enabled = True ' NextImage Item
        MenuItem88.Enabled = True ' PreviousImage Item
        MenuItem89.Enabled = True ' Close Image Item
        MenuItem32.Enabled = True ' Summary Image Details Item (Tools Menu) 
        ProgressBar1.Visible = True
    End Sub

    Private Sub FormImageClose()
        ' The disposed image stays assigned until DisplaySplashScreen replaces it, so nothing may
        ' repaint the box in between.
        If Not ImagePictureBox.Image Is Nothing Then ImagePictureBox.Image.Dispose()
        ImageOpen = False
        FirstImageButton.Enabled = False
        LastImageButton.Enabled = False
        PreviousImageButton.Enabled = False
        NextImageButton.Enabled = False
        DeleteButton.Enabled = False
        CloseImageButton.Enabled = False
        ExploreButton.Enabled = False
        SyncButton.Enabled = False
        RawVersionLabel.Visible = False
        RawVersionStatusLabel.Visible = False
        FileSizeLabel.Visible = False
        ImageSizeLabel.Visible = False
        TotalRawFilesLabel.Visible = False
        TotalRawFilesStatusLabel.Visible = False
        RawSubfolderLabel.Visible = False
        RawSubfolderStatusLabel.Visible = False
        SyncStatusLabel.Visible = False
        FileNumberLabel.Visible = False
        DisplaySplashScreen()
        ImagePictureBox.Location = New Point(DefaultPictureBoxLocationX, DefaultPictureBoxLocationY)
        FilterModeTextbox.Text = "*.*"
        CurrentFolderTextbox.Text = "(No Image Loaded)"
        CurrentImageTextbox.Text = "(No Image Loaded)"
        MenuItem14.Enabled = False ' Delete Image File Item
        MenuItem20.Enabled = False ' Rename Item
        MenuItem38.Enabled = False ' Rotate Left Item
        MenuItem21.Enabled = False ' Move File Item
        MenuItem22.Enabled = False ' Copy To File Item
        MenuItem37.Enabled = False ' Slideshow Item
        MenuItem51.Enabled = False ' Zoom Original Item
        MenuItem124.Enabled = False ' Zoom Max Item
        MenuItem53.Enabled = False ' Zoom In Item
        MenuItem41.Enabled = False ' Zoom Out Item
        MenuItem52.Enabled = False ' Zoom ActualSize Item
        MenuItem42.Enabled = False ' Explore Item
        MenuItem43.Enabled = False
        MenuItem85.Enabled = False ' FirstImage Item
        MenuItem86.Enabled = False ' LastImage Item
        MenuItem87.Enabled = False ' NextImage Item
        MenuItem88.Enabled = False ' PreviousImage Item
        MenuItem89.Enabled = False ' Close Image Item
        MenuItem32.Enabled = False ' Summary Image Details Item (Tools Menu)
        SyncLabel.Enabled = False
        ImagePictureBox.Height = DefaultPictureBoxHeight
        ImagePictureBox.Width = DefaultPictureBoxWidth
        ProgressBar1.Value = 0
        ProgressBar1.Visible = False
        Me.Text = "Picture Viewer Pro [" & RegName & "] - RAW File Format: " & RAWFileFormatDesc
        Me.Update()
    End Sub

    ''' <summary>
    ''' With GreyScaleMode on, the embedded splash is redrawn through the colour matrix cm into a
    ''' new bitmap. The source is disposed once drawn.
    ''' </summary>
    Private Sub DisplaySplashScreen()
        If GreyScaleMode = True Then
            Dim OriginalSplashScreen As Image = New Bitmap(Me.GetType, "Picture Viewer Pro Splash.jpg")
            Dim GreySplashScreen As New Bitmap(OriginalSplashScreen.Width, OriginalSplashScreen.Height)
            Dim g As Graphics = System.Drawing.Graphics.FromImage(GreySplashScreen)
            Dim ImageAttributes1 As New ImageAttributes
            ImageAttributes1.SetColorMatrix(cm)
            g.DrawImage(OriginalSplashScreen, New Rectangle(0, 0, OriginalSplashScreen.Width, OriginalSplashScreen.Height), 0, 0, OriginalSplashScreen.Width, OriginalSplashScreen.Height, GraphicsUnit.Pixel, ImageAttributes1)
            ImagePictureBox.Image = GreySplashScreen
            g.Dispose()
            OriginalSplashScreen.Dispose()
        Else
            ImagePictureBox.Image = New Bitmap(Me.GetType, "Picture Viewer Pro Splash.jpg")
        End If
    End Sub

    ''' <summary>
    ''' StoredStatus keeps the Sync button state for UnlockTask. A second LockTask before UnlockTask
    ''' would store False and leave Sync disabled afterwards.
    ''' </summary>
    Private Sub LockTask()
        StoredStatus = SyncButton.Enabled ' Store Sync Button Functional Status
        FirstImageButton.Enabled = False
        LastImageButton.Enabled = False
        PreviousImageButton.Enabled = False
        NextImageButton.Enabled = False
        DeleteButton.Enabled = False
        OpenImageButton.Enabled = False
        CloseImageButton.Enabled = False
        ExploreButton.Enabled = False
        ExitButton.Enabled = False
        SyncButton.Enabled = False
        SyncLabel.Enabled = False
        MenuItem12.Enabled = False      ' File Menu 
        MenuItem84.Enabled = False      ' File/Properties Item 
        MenuItem19.Enabled = False      ' File/Colour Scheme Item 
        MenuItem2.Enabled = False       ' Slideshow Menu Item
        MenuItem36.Enabled = False      ' Tools Menu
        MenuItem125.Enabled = False     ' Zoom Image To Menu
        MenuItem1.Enabled = False       ' Help Menu
        MenuItem85.Enabled = False          ' No compelling circumstance for FirstImage Nav during image operation
        MenuItem86.Enabled = False          ' No compelling circumstance for LastImage Nav during image operation
        MenuItem87.Enabled = False          ' No compelling circumstance for NextImage Nav during image operation
        MenuItem88.Enabled = False          ' No compelling circumstance for PrevImage Nav during image operation
        MenuItem89.Enabled = False          ' No compelling circumstance for CloseImage Nav during image operation
        Unlocked = False
        Me.Update()
    End Sub

    ''' <summary>
    ''' Navigation comes back only while an image is open. Open and Exit always come back, and menu
    ''' items that LockTask never touched are left as they are.
    ''' </summary>
    Private Sub UnlockTask()
        SyncButton.Enabled = StoredStatus ' Recall/Restore Sync Button Functional Status
        SyncLabel.Enabled = StoredStatus ' Recall/Restore Sync Label Functional Status
        MenuItem12.Enabled = True       ' File Menu 
        MenuItem84.Enabled = True       ' File/Properties Item
        MenuItem19.Enabled = True       ' File/Colour Scheme Item 
        MenuItem2.Enabled = True        ' Slideshow Menu Item
        MenuItem36.Enabled = True       ' Tools Menu
        MenuItem125.Enabled = True      ' Zoom Image To Menu
        MenuItem1.Enabled = True        ' Help Menu
        OpenImageButton.Enabled = True  ' Open Image Button is Always Active - Can be Activated when No Image Loaded
        ExitButton.Enabled = True       ' Exit Button is Always Active
        If ImageOpen = True Then        ' Menu Navigation Items Status
            FirstImageButton.Enabled = True
            LastImageButton.Enabled = True  ' Last Image Button Status 
            PreviousImageButton.Enabled = True ' Previous Image Button Status
            NextImageButton.Enabled = True ' Next Image Button Status
            DeleteButton.Enabled = True  ' Delete Button Status
            CloseImageButton.Enabled = True ' CloseImage Button Status
            ExploreButton.Enabled = True ' Explore Folder Button Status
            MenuItem85.Enabled = True ' FirstImage Item
            MenuItem86.Enabled = True ' LastImage Item
            MenuItem87.Enabled = True ' NextImage Item
            MenuItem88.Enabled = True ' PreviousImage Item
            MenuItem89.Enabled = True ' Close Image Item
        End If
        Unlocked = True
        Me.Update()
    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        ExitProgram()
    End Sub

    ''' <summary>
    ''' Ends the program at once, wherever it is called from. The tray icon is taken down first so
    ''' that it does not linger in the tray.
    ''' </summary>
    Private Sub ExitProgram()
        NotifyIcon1.Visible = False
        NotifyIcon1.Dispose()
        ' Mono's message boxes belong to this window and are never disposed; they go before End,
        ' where Mono's finalizer would fail on them.
        For Each Owned As Form In OwnedForms
            Owned.Dispose()
        Next
        End
    End Sub

    ''' <summary>
    ''' FilteredFiles must hold at least one entry, and MaxIndex must be its last index. FileIndex
    ''' stays within 0 to MaxIndex.
    ''' </summary>
    Private Sub FirstImage() ' Used to handle Next, Previous and FirstImageButton_Click 
        FileIndex = 0
        CurrentFile = FilteredFiles(FileIndex)
        RenderCurrentImage()
        Me.Update()
    End Sub

    Private Sub LastImage() ' Used to handle Next, Previous and LastImageButton_Click 
        FileIndex = MaxIndex
        CurrentFile = FilteredFiles(FileIndex)
        RenderCurrentImage()
        Me.Update()
    End Sub

    Private Sub NextImage() ' Used to handle Next, Previous and NextImageButton_Click 
        ' With a single file, MaxIndex is 0 and both Next and Previous do nothing.
        If FileIndex = MaxIndex Then ' Prevents a 'Next Image' wrap past the last image file
            ' Do Nothing
        Else
            FileIndex += 1
            CurrentFile = FilteredFiles(FileIndex)
            RenderCurrentImage()
            Me.Update()
        End If
    End Sub

    Private Sub PreviousImage() ' Used to handle Next and Previous  
        If FileIndex = 0 Then ' Prevents a 'Previous Image' wrap 
            ' Do Nothing
        Else
            FileIndex -= 1
            CurrentFile = FilteredFiles(FileIndex)
            RenderCurrentImage()
            Me.Update()
        End If
    End Sub

    Private Sub FirstImageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstImageButton.Click
        FirstImage()
    End Sub

    Private Sub LastImageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LastImageButton.Click
        LastImage()
    End Sub

    Private Sub NextImageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextImageButton.Click
        NextImage()
    End Sub

    Private Sub PreviousImageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviousImageButton.Click
        PreviousImage()
    End Sub

    Private Sub ExploreButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExploreButton.Click
        ExploreFolder()
    End Sub

    Private Sub MenuItem42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem42.Click
        ExploreFolder()
    End Sub

    Private Sub ExploreFolder()
        ' The quotes keep a folder path with spaces as one argument to Explorer.
        Process.Start("explorer.exe", """" & RootPath & """") ' Pass fully qualified root path
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        SelectSlowSSAndMsg()
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        SelectMediumSSAndMsg()
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        SelectFastSSAndMsg()
    End Sub

    Private Sub MenuItem101_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem101.Click
        SelectMaximumSSAndMsg()
    End Sub

    ''' <summary>
    ''' The four Select routines keep exactly one speed item checked.
    ''' </summary>
    Private Sub SelectSlowSS() ' Set Slide Show Parameters Based on Selection
        SlideShowDelay = 950
        MenuItem7.Checked = True
        MenuItem8.Checked = False
        MenuItem9.Checked = False
        MenuItem101.Checked = False
    End Sub

    Private Sub SelectMediumSS()
        SlideShowDelay = 400
        MenuItem7.Checked = False
        MenuItem8.Checked = True
        MenuItem9.Checked = False
        MenuItem101.Checked = False
    End Sub

    Private Sub SelectFastSS()
        SlideShowDelay = 150
        MenuItem7.Checked = False
        MenuItem8.Checked = False
        MenuItem9.Checked = True
        MenuItem101.Checked = False
    End Sub

    Private Sub SelectMaximumSS()
        SlideShowDelay = 0
        MenuItem7.Checked = False
        MenuItem8.Checked = False
        MenuItem9.Checked = False
        MenuItem101.Checked = True
    End Sub

    Private Sub SelectSlowSSAndMsg() ' Apply Slide Show Parameters plus display duration
        SelectSlowSS()
        MessageLabel.Text = "Slideshow Speed: Slow"
        MessageLabel.Visible = True
        ' The label is made visible before LockTask so that LockTask's Me.Update paints it before
        ' the pause. UnlockTask's Me.Update then paints it hidden.
        LockTask()
        Sleep(750)   ' A Dialog Box was replaced with a Sleep Message to allow a "smooth" or graceful transition to the rendering of the next image in the folder.
        MessageLabel.Visible = False
        UnlockTask()
    End Sub

    Private Sub SelectMediumSSAndMsg()
        SelectMediumSS()
        MessageLabel.Text = "Slideshow Speed: Medium"
        MessageLabel.Visible = True
        LockTask()
        Sleep(750)   ' A Dialog Box was replaced with a Sleep Message to allow a "smooth" or graceful transition to the rendering of the next image in the folder.
        MessageLabel.Visible = False
        UnlockTask()
    End Sub

    Private Sub SelectFastSSAndMsg()
        SelectFastSS()
        MessageLabel.Text = "Slideshow Speed: Fast"
        MessageLabel.Visible = True
        LockTask()
        Sleep(750)   ' A Dialog Box was replaced with a Sleep Message to allow a "smooth" or graceful transition to the rendering of the next image in the folder.
        MessageLabel.Visible = False
        UnlockTask()
    End Sub

    Private Sub SelectMaximumSSAndMsg()
        SelectMaximumSS()
        MessageLabel.Text = "Slideshow Speed: Maximum"
        MessageLabel.Visible = True
        LockTask()
        Sleep(750)   ' A Dialog Box was replaced with a Sleep Message to allow a "smooth" or graceful transition to the rendering of the next image in the folder.
        MessageLabel.Visible = False
        UnlockTask()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ToggleSlideShowRepeat()
    End Sub

    ''' <summary>
    ''' The menu check and RepeatSlideShow flip separately, so they agree after the call only if
    ''' they agreed before it.
    ''' </summary>
    Private Sub ToggleSlideShowRepeat()
        MenuItem3.Checked = Not MenuItem3.Checked
        RepeatSlideShow = Not RepeatSlideShow
        MessageLabel.Text = "Repeat Mode: "
        If RepeatSlideShow = True Then
            MessageLabel.Text += "On"
        Else
            MessageLabel.Text += "Off"
        End If
        MessageLabel.Visible = True
        LockTask()
        Sleep(750) ' A Dialog Box was replaced with a Sleep Message to allow a "smooth" or graceful transition to the rendering of the next image in the folder.
        MessageLabel.Visible = False
        UnlockTask()
    End Sub

    Private Sub ToggleGreyScaleMode()

        ' The menu handlers check registration too. An unregistered call only shows the nag and
        ' changes no state.
        If RegisteredVersion = True Then
            GreyScaleMode = Not GreyScaleMode ' Toggle GreyScale Mode State 
            ' Dispose of any existing PictureBox Image to avoid OutOfMemory Error on the Large Images left open in full screen mode..
            If Not ImagePictureBox.Image Is Nothing Then ImagePictureBox.Image.Dispose()
            If ImageOpen = True Then
                If GreyScaleMode = True Then
                    ' Image.FromFile keeps CurrentFile locked until the image is disposed. In this
                    ' branch the lock is released once the grey copy is drawn.
                    Dim OriginalImage As Image = System.Drawing.Image.FromFile(CurrentFile)
                    Dim GreyImage As New Bitmap(OriginalImage.Width, OriginalImage.Height)
                    Dim g As Graphics = Graphics.FromImage(GreyImage)
                    ' Copying the property items carries the file's metadata over to the new
                    ' bitmap.
                    For Each pi As PropertyItem In OriginalImage.PropertyItems
                        Try : GreyImage.SetPropertyItem(pi) : Catch ex As NotSupportedException : End Try
                    Next
                    Dim ImageAttributes1 As New ImageAttributes
                    ImageAttributes1.SetColorMatrix(cm)
                    g.DrawImage(OriginalImage, New Rectangle(0, 0, OriginalImage.Width, OriginalImage.Height), 0, 0, OriginalImage.Width, OriginalImage.Height, GraphicsUnit.Pixel, ImageAttributes1)
                    ImagePictureBox.Image = GreyImage ' Greyscale Mode transforms the existing ImageBox Image
                    g.Dispose()
                    OriginalImage.Dispose()
                Else
                    ' Here the loaded image stays in the box, so CurrentFile stays locked while it
                    ' is shown.
                    ImagePictureBox.Image = Image.FromFile(CurrentFile)
                End If
            Else
                DisplaySplashScreen()
            End If
            MessageLabel.Text = "Display Mode: "
            If GreyScaleMode = True Then
                MessageLabel.Text += "Greyscale"
                MenuItem92.Checked = False
                MenuItem93.Checked = True
            Else
                MessageLabel.Text += "Colour"
                MenuItem92.Checked = True
                MenuItem93.Checked = False
            End If
            MessageLabel.Visible = True
            LockTask()
            Sleep(750)  ' A Dialog Box was replaced with a Sleep Message to allow a "smooth" or graceful transition to the rendering of the next image in the folder.
            MessageLabel.Visible = False
            UnlockTask()
        Else
            UnregisteredNagMsg()
        End If
    End Sub

    ''' <summary>
    ''' This sets the opposite of the wanted state because ToggleGreyScaleMode flips it. True here
    ''' ends in colour mode, with MenuItem92 checked.
    ''' </summary>
    Private Sub MenuItem92_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem92.Click
        If RegisteredVersion = True Then
            GreyScaleMode = True
            ToggleGreyScaleMode()
        Else
            UnregisteredNagMsg()
        End If
    End Sub

    ''' <summary>
    ''' False here is flipped to True, so this item selects greyscale and ends checked.
    ''' </summary>
    Private Sub MenuItem93_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem93.Click
        If RegisteredVersion = True Then
            GreyScaleMode = False
            ToggleGreyScaleMode()
        Else
            UnregisteredNagMsg()
        End If
    End Sub

    Private Sub ToggleFullscreenInfoBars()
        ViewStatus = Not ViewStatus
        MenuItem17.Checked = ViewStatus
        If ViewStatus = True Then
            MessageLabel.Text = "Fullscreen Info Bars: On"
        Else
            MessageLabel.Text = "Fullscreen Info Bars: Off"
        End If
        MessageLabel.Visible = True
        LockTask()
        Sleep(750)
        MessageLabel.Visible = False
        UnlockTask()
    End Sub

    ''' <summary>
    ''' Index 0 to 3 is Tiny, Small, Medium and Large, as in FullscreenForm.SetInfoBarsFontSize.
    ''' </summary>
    Private Sub SelectInfoBarsFontSize(ByVal SizeIndex As Integer)
        InfoBarsSizeIndex = SizeIndex
        MenuItem18.Checked = (SizeIndex = 0)
        MenuItem23.Checked = (SizeIndex = 1)
        MenuItem24.Checked = (SizeIndex = 2)
        MenuItem96.Checked = (SizeIndex = 3)
    End Sub

    Private Sub SelectLargeInfoBar()
        SelectInfoBarsFontSize(3)
    End Sub

    Private Sub SelectSmallInfoBar()
        SelectInfoBarsFontSize(1)
    End Sub

    Private Sub SelectInfoBarsFontSizeAndMsg(ByVal SizeIndex As Integer)
        SelectInfoBarsFontSize(SizeIndex)
        Select Case SizeIndex
            Case 0 : MessageLabel.Text = "Info Bars Font Size: Tiny"
            Case 1 : MessageLabel.Text = "Info Bars Font Size: Small"
            Case 2 : MessageLabel.Text = "Info Bars Font Size: Medium"
            Case 3 : MessageLabel.Text = "Info Bars Font Size: Large"
        End Select
        MessageLabel.Visible = True
        LockTask()
        Sleep(900)
        MessageLabel.Visible = False
        UnlockTask()
    End Sub

    ''' <summary>
    ''' Counts down with a wrap, as in fullscreen: Large, Medium, Small, Tiny, then Large again.
    ''' </summary>
    Private Sub CycleInfoBarsFontSize()
        If InfoBarsSizeIndex = 0 Then
            SelectInfoBarsFontSizeAndMsg(3)
        Else
            SelectInfoBarsFontSizeAndMsg(InfoBarsSizeIndex - 1)
        End If
    End Sub

    Private Sub ToggleAspectRatio()
        LockedAspectRatio = Not LockedAspectRatio
        MenuItem99.Checked = LockedAspectRatio
        MenuItem100.Checked = Not LockedAspectRatio
        If LockedAspectRatio = True Then
            MessageLabel.Text = "Aspect Ratio: Locked"
        Else
            MessageLabel.Text = "Aspect Ratio: Manual (Force To Fit)"
        End If
        MessageLabel.Visible = True
        LockTask()
        Sleep(1100)
        MessageLabel.Visible = False
        UnlockTask()
        If ImageOpen = True Then RenderCurrentImage()
    End Sub

    Private Sub ToggleAutoExpandSmall()
        AutoExpandSmall = Not AutoExpandSmall
        MenuItem97.Checked = AutoExpandSmall
        If AutoExpandSmall = True Then
            MessageLabel.Text = "Expand Small Images: On"
        Else
            MessageLabel.Text = "Expand Small Images: Off"
        End If
        MessageLabel.Visible = True
        LockTask()
        Sleep(900)
        MessageLabel.Visible = False
        UnlockTask()
        If ImageOpen = True Then RenderCurrentImage()
    End Sub

    Private Sub EnableTransparencyMode()
        Transparency = True
        MenuItem102.Checked = True
        ' FormOpacity is in tenths, so 7 gives 0.7.
        Opacity = FormOpacity / 10
    End Sub

    Private Sub DisableTransparencyMode()
        Transparency = False
        MenuItem102.Checked = False
        Opacity = 1.0
    End Sub

    ''' <summary>
    ''' The message is shown at full opacity, and the new mode is applied once it has gone.
    ''' </summary>
    Private Sub ToggleTransparencyModeAndMsg()
        TransparencyModeUsed = True
        If Transparency = True Then
            MessageLabel.Text = "Transparency Mode: Off"
        Else
            MessageLabel.Text = "Transparency Mode: On"
        End If
        MessageLabel.Visible = True
        LockTask()
        Sleep(650)
        MessageLabel.Visible = False
        If Transparency = True Then
            DisableTransparencyMode()
        Else
            EnableTransparencyMode()
        End If
        UnlockTask()
    End Sub

    ''' <summary>
    ''' Level 0 to 10 is 0% to 100%, one tick a level; it applies at once while Transparency is on.
    ''' </summary>
    Private Function TransparencyLevelMenuItems() As MenuItem()
        Return New MenuItem() {MenuItem50, MenuItem105, MenuItem106, MenuItem107, MenuItem108, MenuItem109, MenuItem110, MenuItem111, MenuItem112, MenuItem113, MenuItem114}
    End Function

    Private Sub SetTransparencyLevel(ByVal Level As Integer)
        FormOpacity = Level
        Dim LevelItems() As MenuItem = TransparencyLevelMenuItems()
        For i As Integer = 0 To LevelItems.Length - 1
            LevelItems(i).Checked = (i = Level)
        Next
        If Transparency = True Then Opacity = FormOpacity / 10
    End Sub

    ''' <summary>
    ''' While transparency is on, the changed opacity is itself the feedback, as in fullscreen.
    ''' </summary>
    Private Sub TransparencyLevelMsg()
        If Transparency = False Then
            MessageLabel.Text = "Transparency Level: " & FormOpacity * 10 & "%"
            MessageLabel.Visible = True
            LockTask()
            Sleep(550)
            MessageLabel.Visible = False
            UnlockTask()
        End If
    End Sub

    Private Sub DecreaseTransparencyLevel()
        SetTransparencyLevel(Math.Max(FormOpacity - 1, 0))
        TransparencyLevelMsg()
    End Sub

    Private Sub IncreaseTransparencyLevel()
        SetTransparencyLevel(Math.Min(FormOpacity + 1, 10))
        TransparencyLevelMsg()
    End Sub

    Private Sub SlideShowMode()
        Dim index As Integer
        Dim cont As Boolean
        LockTask() ' Disable Buttons and Menu Items which are invalid during SlideShow Mode of Operation
        ' The Cursor.Show in the normal ending below undoes this; the Escape path exits without
        ' it.
        Cursor.Hide()
        SlideShowLabel.Text = "Slide Show Mode (Press ""Q"" To Quit)"
        SlideShowLabel.Visible = True
        If RepeatSlideShow = True Then
            RepeatLabel.Visible = True
        Else
            ' Do Nothing
        End If
        Me.Update()
        SlideShowStatus = True
        ' Without repeat, cont starts False and the Do body runs exactly once.
        cont = RepeatSlideShow
        Do ' Core SlideShow Mode Processing Loop
            ' This loop advances until the last filtered file is shown. A show started on the last
            ' image skips straight to the final pause below.
            While (FileIndex <> MaxIndex) And SlideShowStatus
                ' Each pause is SlideShowDelay + 1 calls to Sleep(5), with the keys polled between
                ' them. Slow (950) makes 951 calls, and Maximum (0) still makes one. Setting index
                ' to SlideShowDelay ends the For loop on its next step.
                For index = 0 To SlideShowDelay ' Emulate a Thread.Sleep pause between SlideShow Images
                    Sleep(5)
                    If IsKeyPressed(Keys.Q) Then ' Quit Slideshow Mode as Soon as possible if "Q" pressed by user.
                        cont = False : index = SlideShowDelay : SlideShowStatus = False
                    Else
                        CheckMainKeys()
                        If IsKeyPressed(Keys.Escape) Then cont = False : index = SlideShowDelay : SlideShowStatus = False : ExitProgramFlag = True ' Abort Slideshow Mode as Soon as possible if Escape is pressed and initiate exit program process.
                    End If
                Next
                If SlideShowStatus = True Then NextImage()
            End While  ' End of SlideShow Mode    
            ' This extra pause keeps the last image up for a full interval before the show repeats
            ' or ends. After a Q in the loop above it still runs once, with cont already False.
            For index = 0 To SlideShowDelay
                Sleep(5)
                If IsKeyPressed(Keys.Q) Then ' Quit as Soon as possible if "Q" pressed by user during final sleep interval 
                    ' Unlike the loop above, Q here leaves SlideShowStatus alone. It is cleared
                    ' when the show ends anyway.
                    cont = False : index = SlideShowDelay
                Else
                    CheckMainKeys()
                    If IsKeyPressed(Keys.Escape) Then cont = False : index = SlideShowDelay : SlideShowStatus = False : ExitProgramFlag = True ' Abort Slideshow Mode as Soon as possible if Escape is pressed and initiate exit program process.
                End If
            Next
            ' Repeat restarts from index 0, so the Do loop walks the whole filtered list again.
            If cont Then FirstImage()
        Loop While cont
        ' Escape sets ExitProgramFlag. This path then skips restoring the cursor, the labels and
        ' the controls, and leaves through ExitProgram instead.
        If ExitProgramFlag = False Then
            SlideShowLabel.Text = "End Of Slide Show"
            Me.Update()
            ' The wait scales with the chosen speed: Slow gives Sleep(4750) and Maximum gives
            ' Sleep(0), so at Maximum the end message is barely shown.
            Sleep(SlideShowDelay * 5) ' Extends End of SlideShow Message Duration 
            SlideShowLabel.Visible = False
            If RepeatSlideShow = True Then RepeatLabel.Visible = False
            Cursor.Show()
            Me.Update()
            SlideShowStatus = False
            UnlockTask() ' Enable Buttons/Menu Items
        Else
            ExitProgram()
        End If
    End Sub

    ''' <summary>
    ''' Fullscreen works on the shared CurrentFile, FileIndex and FilteredFiles, so the window goes
    ''' on with the file fullscreen ended on. What fullscreen asked for on leaving comes back
    ''' through the shared flags, each cleared once it is done.
    ''' </summary>
    Private Sub FullScreenMode()
        If Transparency Then
            Opacity = 0 ' Keeps the window out of sight behind a see-through fullscreen
        End If
        Me.Update()
        Dim FullscreenDisplay As New FullscreenForm
        FullscreenDisplay.ShowDialog()
        FullscreenDisplay.Dispose()
        If ExitProgramFlag Then
            Call ExitProgram()
        End If
        If Transparency Then
            Opacity = FormOpacity / 10
        Else
            Opacity = 1.0
        End If
        If OpenNewFolderFS Then
            OpenNewFolderFS = False
            Call ProcessInitialFile()
        ElseIf CloseFSPicture Then
            CloseFSPicture = False
            Call FormImageClose()
        Else
            Call UpdateFolderModeStatus()
            Call RenderCurrentImage()
        End If
        If HideFS Then
            HideFS = False
            Hide()
        End If
        ' Mail and wallpaper were asked for from fullscreen, so fullscreen comes back after them.
        If MailFS Then
            MailFS = False
            ReEnterFullscreen = True
            Call MailImage()
        End If
        If WallpaperFS Then
            WallpaperFS = False
            ReEnterFullscreen = True
            Call ChangeWallpaper()
        End If
        If ReEnterFullscreen Then
            ReEnterFullscreen = False
            Call FullScreenMode()
        End If
    End Sub
End Class
