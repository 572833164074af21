Imports Picture_Viewer_Pro

''' <summary>
''' Opening, stepping through and closing a folder, fullscreen, the zoom view, the display options
''' and the info the window shows.
''' </summary>
Public Class ViewingTests

    <Fact>
    Public Sub OpenAFolderStepThroughItAndReportOnIt()
        Ui.Run(Sub()
                   MainForm.RegisteredVersion = True
                   ' Matching is case-blind: the *.JPG filter taken from A.JPG counts both A.JPG
                   ' and b.jpg, leaves c.png out, and Raw/a.cr2 is the one raw file in a Raw
                   ' subfolder.
                   Dim Folder As String = MakeFolder("open", "b.jpg", "A.JPG", "c.png", "Raw/a.cr2")
                   ' The answer for the open dialog is registered before O is pressed, so it is
                   ' ready when the dialog appears.
                   WhenOpenDialogShown(Path.Combine(Folder, "A.JPG"))
                   Press(Window, Keys.O)
                   Assert.Equal("A.JPG", Window.CurrentImageTextbox.Text)
                   ' A.JPG sorts ahead of b.jpg, so it is file 1 of the 2 matches, and 1 of 2
                   ' gives 50%.
                   Assert.Equal("[File 1 Out Of 2]  50%", Window.FileNumberLabel.Text)
                   Assert.Equal("*.JPG", Window.FilterModeTextbox.Text)
                   Assert.Equal("Yes", Window.RawSubfolderStatusLabel.Text)
                   ' A.JPG counts as having a raw version because a.cr2 in the Raw subfolder
                   ' shares its name apart from case.
                   Assert.Equal("Yes", Window.RawVersionStatusLabel.Text)
                   Assert.Equal("1", Window.TotalRawFilesStatusLabel.Text)
                   Assert.StartsWith("Image Size: 1200x800 [3:2]", Window.ImageSizeLabel.Text)
                   Press(Window, Keys.PageDown)
                   Assert.Equal("b.jpg", Window.CurrentImageTextbox.Text)
                   ' b.jpg has no raw file of its own name, so the status turns to No when the
                   ' view moves to it.
                   Assert.Equal("No", Window.RawVersionStatusLabel.Text)
                   Press(Window, Keys.Home)
                   Assert.Equal("A.JPG", Window.CurrentImageTextbox.Text)
                   ' With two files, the last image is b.jpg again, the same file PageDown reached
                   ' from the first.
                   Window.LastImageButton.PerformClick()
                   Assert.Equal("b.jpg", Window.CurrentImageTextbox.Text)
                   Dim Counts As String = Nothing
                   ' The report is read and closed inside the handler, because the window waits
                   ' while it is shown; Counts is only filled once P opens it.
                   WhenShown(Of FolderReport)(Sub(Report)
                                                  Counts = Report.JPGLabel.Text & ", " & Report.PNGLabel.Text
                                                  Report.OK_Button.PerformClick()
                                              End Sub)
                   Press(Window, Keys.P)
                   ' The report counts by type and ignores the filter: two JPG files and one PNG.
                   Assert.Equal("2 File(s), 1 File(s)", Counts)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheSyncLightIsAmberWhenTheRawFilesMatchBesideTheImages()
        Ui.Run(Sub()
                   ' There is no Raw subfolder here, but A.CR2 and b.cr2 sit beside the images and
                   ' match a.jpg and b.JPG by name apart from case.
                   Dim Folder As String = MakeFolder("amber", "a.jpg", "b.JPG", "A.CR2", "b.cr2")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   Assert.Equal("No", Window.RawSubfolderStatusLabel.Text)
                   Assert.Equal("Yes", Window.RawVersionStatusLabel.Text)
                   ' Dark orange marks raw files that are found beside the images rather than in a
                   ' subfolder.
                   Assert.Equal(Color.DarkOrange, Window.SyncStatusLabel.BackColor)
               End Sub)
    End Sub

    <Fact>
    Public Sub CloseTheImageThenExit()
        Ui.Run(Sub()
                   Dim Folder As String = MakeFolder("close", "a.jpg")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   ' C closes the image but leaves the window open, so the open flag and the name
                   ' box both return to their empty state.
                   Press(Window, Keys.C)
                   Assert.False(MainForm.ImageOpen)
                   Assert.Equal("(No Image Loaded)", Window.CurrentImageTextbox.Text)
                   Press(Window, Keys.Escape)
                   ' This line is only reached if Escape leaves the run going, so the test passes
                   ' only when Escape ends it.
                   Throw New Exception("Escape did not exit.")
               End Sub)
    End Sub

    <Fact>
    Public Sub FullscreenAndBackGoesOnWithTheFileItEndedOn()
        Ui.Run(Sub()
                   Dim Folder As String = MakeFolder("fullscreen", "a.jpg", "b.jpg", "c.jpg")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   ' The keys for fullscreen are queued before F opens it. End moves to c.jpg,
                   ' PageUp steps back to b.jpg, and F returns to the window.
                   WhenShown(Of FullscreenForm)(Sub(Fullscreen)
                                                    Press(Fullscreen, Keys.End)
                                                    Press(Fullscreen, Keys.PageUp)
                                                    Press(Fullscreen, Keys.F)
                                                End Sub)
                   Press(Window, Keys.F)
                   Assert.Equal("b.jpg", Window.CurrentImageTextbox.Text)
                   ' The window takes over the file that fullscreen ended on: 2 of 3 is 66.7%,
                   ' shown as 67%.
                   Assert.Equal("[File 2 Out Of 3]  67%", Window.FileNumberLabel.Text)
                   ' C in fullscreen hands the closing of the image back to the window.
                   WhenShown(Of FullscreenForm)(Sub(Fullscreen) Press(Fullscreen, Keys.C))
                   ' Once the window has closed the image, the hand-back flag is cleared again, so
                   ' it does not carry over to the next fullscreen.
                   Press(Window, Keys.F)
                   Assert.False(MainForm.ImageOpen)
                   Assert.False(MainForm.CloseFSPicture)
               End Sub)
    End Sub

    <Fact>
    Public Sub FullsizeZoomShowsTheImageAtItsOwnSize()
        Ui.Run(Sub()
                   MainForm.RegisteredVersion = True
                   Dim Folder As String = MakeFolder("zoom", "a.jpg")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   Dim Zoomed As Size
                   ' One OK answer is queued for the single message box expected, and the list
                   ' collects its text in the order shown.
                   Dim Messages As List(Of String) = WhenMessagesShown("OK")
                   WhenShown(Of FullsizeZoomForm)(Sub(Zoom)
                                                      Zoomed = Zoom.FullsizePictureBox.Size
                                                      ' The EXIF message belongs to the zoom view,
                                                      ' which is disposed once it closes.
                                                      Press(Zoom, Keys.X)
                                                      ' Z closes the zoom view, so the keys for it must be
                                                      ' queued before Z in the window opens it.
                                                      Press(Zoom, Keys.Z)
                                                  End Sub)
                   Press(Window, Keys.Z)
                   ' The picture box matches the 1200x800 image that the opening test reports, not
                   ' the window's size.
                   Assert.Equal(New Size(1200, 800), Zoomed)
                   Assert.Equal("No EXIF Data Stored In This Image.", Messages(0))
                   Assert.Equal("Returned To Windowed Mode", Window.MessageLabel.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub GreyscaleTurnsAPhotoWithExifGreyAndBack()
        Ui.Run(Sub()
                   MainForm.RegisteredVersion = True
                   Dim Folder As String = MakeFolder("greyscale", "a.jpg")
                   ' The EXIF block is added before the image is opened, so the image loads with
                   ' it.
                   AddExif(Path.Combine(Folder, "a.jpg"), "Canon EOS 400D", "2004:01:26 17:25:05")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   Press(Window, Keys.G)
                   ' Pixel (10, 10) is read from the bitmap that is shown, after the filter has
                   ' been applied.
                   Dim Pixel As Color = DirectCast(Window.ImagePictureBox.Image, Bitmap).GetPixel(10, 10)
                   ' Greyscale means equal red, green and blue; the pixel text is the failure
                   ' message.
                   Assert.True(Pixel.R = Pixel.G AndAlso Pixel.G = Pixel.B, Pixel.ToString())
                   Press(Window, Keys.G)
                   Pixel = DirectCast(Window.ImagePictureBox.Image, Bitmap).GetPixel(10, 10)
                   ' The second G restores the colour; more than 50 more blue than red shows that
                   ' the original, bluish pixel is back.
                   Assert.True(Pixel.B > Pixel.R + 50, Pixel.ToString())
               End Sub)
    End Sub

    <Fact>
    Public Sub AspectRatioModeFitsTheImageToTheViewAndBack()
        Ui.Run(Sub()
                   Dim Folder As String = MakeFolder("aspect", "a.jpg")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   ' The size is taken with the aspect ratio still locked, so it can be compared
                   ' after the mode is toggled twice.
                   Dim Locked As Size = Window.ImagePictureBox.Size
                   Press(Window, Keys.A)
                   Assert.False(MainForm.LockedAspectRatio)
                   Assert.True(Window.MenuItem100.Checked)
                   ' The unlocked mode fills the view, so the box size must change; the second A
                   ' must then bring back exactly the locked size.
                   Assert.NotEqual(Locked, Window.ImagePictureBox.Size)
                   Press(Window, Keys.A)
                   Assert.True(Window.MenuItem99.Checked)
                   Assert.Equal(Locked, Window.ImagePictureBox.Size)
               End Sub)
    End Sub

    <Fact>
    Public Sub InfoBarsFontSizeCyclesDownAndWraps()
        Ui.Run(Sub()
                   ' 1280 x 1024 starts on Large.
                   Assert.True(Window.MenuItem96.Checked)
                   ' Each D5 moves one size down, and after the smallest it wraps back to Large,
                   ' so four presses make a full cycle of four sizes.
                   For Each Expected As MenuItem In {Window.MenuItem24, Window.MenuItem23, Window.MenuItem18, Window.MenuItem96}
                       Press(Window, Keys.D5)
                       Assert.True(Expected.Checked, Expected.Text)
                   Next
                   ' Large is index 3, so the full cycle ends on the index it started from.
                   Assert.Equal(3, MainForm.InfoBarsSizeIndex)
                   Press(Window, Keys.I)
                   Assert.False(MainForm.ViewStatus)
                   Assert.False(Window.MenuItem17.Checked)
               End Sub)
    End Sub

    <Fact>
    Public Sub TransparencyTakesTheChosenLevel()
        Ui.Run(Sub()
                   Press(Window, Keys.T)
                   Assert.True(MainForm.Transparency)
                   ' The third argument compares to two decimal places; turning transparency on
                   ' uses 70% opacity.
                   Assert.Equal(0.7, Window.Opacity, 2)
                   Press(Window, Keys.D4)
                   ' D4 picks the 60% level and checks its menu item.
                   Assert.Equal(0.6, Window.Opacity, 2)
                   Assert.True(Window.MenuItem110.Checked)
                   Press(Window, Keys.T)
                   ' Turning transparency off brings the window back to full opacity, whatever
                   ' level was chosen.
                   Assert.Equal(1.0, Window.Opacity, 2)
                   Assert.False(Window.MenuItem102.Checked)
                   For Count = 1 To 12
                       Press(Window, Keys.D6)
                   Next
                   ' Twelve presses of D6 after the 60% choice leave the stored level at 10.
                   Assert.Equal(10, MainForm.FormOpacity)
               End Sub)
    End Sub

    <Fact>
    Public Sub AColourSchemeIsKeptAcrossARestart()
        Ui.Run(Sub()
                   ' ToArgb is compared because Color equality also compares whether the colour is
                   ' named, and LightGray is a named colour.
                   Assert.Equal(Color.FromArgb(102, 153, 204).ToArgb(), Window.BackColor.ToArgb())
                   Press(Window, Keys.OemPeriod)
                   Assert.Equal(Color.LightGray.ToArgb(), Window.BackColor.ToArgb())
                   Assert.Equal("Colour Scheme: Light Grey", Window.MessageLabel.Text)
               End Sub)
        ' A second run starts the window again, so Light Grey here shows that the scheme was saved
        ' and read back.
        Ui.Run(Sub()
                   Assert.Equal(Color.LightGray.ToArgb(), Window.BackColor.ToArgb())
                   Assert.True(Window.MenuItem58.Checked)
                   ' Nine presses of the keypad decimal key go past the last scheme and wrap
                   ' around to index 1, whose menu item is 82.
                   For Count = 2 To 10
                       Press(Window, Keys.Decimal)
                   Next
                   Assert.Equal(1, MainForm.ColourSchemeIndex)
                   Assert.True(Window.MenuItem82.Checked)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheKeyListNamesTheKeysOfEveryView()
        Ui.Run(Sub()
                   Dim Messages As List(Of String) = WhenMessagesShown("OK")
                   ' K shows the key list in a single message, so it holds the keys for the
                   ' window, fullscreen and the zoom view together.
                   Press(Window, Keys.K)
                   Assert.Contains("F Fullscreen", Messages(0))
                   Assert.Contains("F or Enter Back To The Window", Messages(0))
                   Assert.Contains("Z Back", Messages(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub ShotTakenCameraModelAndExifInfoComeFromTheExifData()
        Ui.Run(Sub()
                   Dim Folder As String = MakeFolder("exif", "a.jpg")
                   ' Average metering (1), and a flash that fired in forced mode (9).
                   AddExif(Path.Combine(Folder, "a.jpg"), "Canon EOS 400D", "2004:01:26 17:25:05", 1, 9)
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   Press(Window, Keys.OemQuestion)
                   Assert.Equal("Shot Taken: 26/01/2004 At 5:25:05 PM", Window.MessageLabel.Text)
                   Press(Window, Keys.Oemcomma)
                   Assert.Equal("Camera Model: Canon EOS 400D", Window.MessageLabel.Text)
                   ' The EXIF info of the window, of fullscreen and of the zoom view.
                   MainForm.RegisteredVersion = True
                   ' Three OK answers are queued, one for each EXIF message: the window's,
                   ' fullscreen's and the zoom view's.
                   Dim Messages As List(Of String) = WhenMessagesShown("OK", "OK", "OK")
                   Press(Window, Keys.X)
                   Dim InfoBar As String = Nothing
                   ' The bottom info bar is read while fullscreen is open, because the form is
                   ' gone once F returns to the window.
                   WhenShown(Of FullscreenForm)(Sub(Fullscreen)
                                                    InfoBar = Fullscreen.BottomInfoBar.Text
                                                    Press(Fullscreen, Keys.X)
                                                    Press(Fullscreen, Keys.F)
                                                End Sub)
                   Press(Window, Keys.F)
                   WhenShown(Of FullsizeZoomForm)(Sub(Zoom)
                                                      Press(Zoom, Keys.X)
                                                      Press(Zoom, Keys.Z)
                                                  End Sub)
                   Press(Window, Keys.Z)
                   ' Only the info bar shows the flash, and it does so briefly, while the three
                   ' messages must each name the metering mode and the flash status in full.
                   Assert.Contains(", With Flash", InfoBar)
                   Assert.Equal(3, Messages.Count)
                   For Each Message As String In Messages
                       Assert.Contains("Metering Mode:" & vbTab & "Average" & vbNewLine, Message)
                       Assert.Contains("Flash Status:" & vbTab & "Flash Fired" & vbNewLine, Message)
                   Next
               End Sub)
    End Sub

End Class
