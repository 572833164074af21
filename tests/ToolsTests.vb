Imports Picture_Viewer_Pro

''' <summary>
''' Slideshows, delete, processing, wallpaper, mail, Explorer, the dead pixel test, the calendar,
''' help and the crash report.
''' </summary>
Public Class ToolsTests

    ''' <summary>
    ''' The folder the mail class writes each message into, one text file per message.
    ''' </summary>
    Private Shared ReadOnly Outbox As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Outbox")

    ''' <summary>
    ''' The file names start with a sortable timestamp, so the last one by name is the most recent
    ''' mail.
    ''' </summary>
    Private Shared Function LastMail() As String
        Return File.ReadAllText(New DirectoryInfo(Outbox).GetFiles().OrderBy(Function(Mail) Mail.Name).Last().FullName)
    End Function

    ''' <summary>
    ''' Sending a file to the trash leaves an info file under Trash/info whose Path line holds the
    ''' URI-escaped full path. The line feed in the match keeps a longer path that starts the same
    ''' way from counting.
    ''' </summary>
    Private Shared Function InTrash(ByVal FileName As String) As Boolean
        Dim Info As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ".local", "share", "Trash", "info")
        Return Directory.GetFiles(Info).Any(Function(Entry) File.ReadAllText(Entry).Contains("Path=" & Uri.EscapeUriString(FileName) & vbLf))
    End Function

    <Fact>
    Public Sub ASlideshowAtMaximumSpeedEndsOnTheLastImage()
        Ui.Run(Sub()
                   Dim Folder As String = MakeFolder("slideshow", "a.jpg", "b.jpg", "c.jpg")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   ' 0 sets the slideshow delay to zero. S then runs the show, and Press returns
                   ' once it has stepped through b.jpg to c.jpg and ended.
                   Press(Window, Keys.D0)
                   Assert.Equal(0, MainForm.SlideShowDelay)
                   Press(Window, Keys.S)
                   Assert.Equal("c.jpg", Window.CurrentImageTextbox.Text)
                   Assert.Equal("End Of Slide Show", Window.SlideShowLabel.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub HoldingQDownStopsTheSlideshow()
        Ui.Run(Sub()
                   Dim Folder As String = MakeFolder("slideshow q", "a.jpg", "b.jpg", "c.jpg")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   Press(Window, Keys.D9)
                   ' An external process holds the real Q key down for two seconds.
                   ' GetAsyncKeyState reports a held key with its high bit set, so the value is
                   ' negative, and once it is the show started with S is expected to stop at once
                   ' on a.jpg.
                   Process.Start("xdotool", "keydown q sleep 2 keyup q")
                   WaitFor(Function() MainForm.GetAsyncKeyState(Keys.Q) < 0)
                   Press(Window, Keys.S)
                   Assert.Equal("a.jpg", Window.CurrentImageTextbox.Text)
                   Assert.False(MainForm.SlideShowStatus)
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteSendsTheImageAndItsRawVersionToTheTrash()
        Ui.Run(Sub()
                   Dim Folder As String = MakeFolder("delete", "a.jpg", "b.jpg", "Raw/a.cr2", "Raw/b.cr2")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   ' With DeleteRawCheckBox ticked, the RAW file of the same name is sent to the
                   ' trash along with the image.
                   Window.DeleteRawCheckBox.Checked = True
                   ' Two Yes answers are set up: the first for the confirmation checked below, the
                   ' second for the delete from the button.
                   Dim Messages As List(Of String) = WhenMessagesShown("Yes", "Yes")
                   Press(Window, Keys.Delete)
                   Assert.Equal("Are you sure you want to send 'a.jpg' (and the RAW version) to the Recycle Bin?", Messages(0))
                   Assert.True(InTrash(Path.Combine(Folder, "a.jpg")))
                   Assert.True(InTrash(Path.Combine(Folder, "Raw", "a.cr2")))
                   Assert.Equal("b.jpg", Window.CurrentImageTextbox.Text)
                   ' b.jpg is the only image left, so the counter reads 1 of 1 and one RAW file
                   ' remains.
                   Assert.Equal("[File 1 Out Of 1]  100%", Window.FileNumberLabel.Text)
                   Assert.Equal("1", Window.TotalRawFilesStatusLabel.Text)
                   ' Deleting the last image leaves no image open and, with its RAW file gone too,
                   ' an empty folder tree.
                   Window.DeleteButton.PerformClick()
                   Assert.False(MainForm.ImageOpen)
                   Assert.Empty(Directory.GetFiles(Folder, "*", SearchOption.AllDirectories))
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteInFullscreenSendsTheImageToTheTrash()
        Ui.Run(Sub()
                   Dim Folder As String = MakeFolder("delete fullscreen", "a.jpg", "b.jpg")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   WhenMessagesShown("Yes")
                   ' Fullscreen is modal, so its actions and the Yes answer are set up before F
                   ' opens it. F inside fullscreen returns to the window.
                   WhenShown(Of FullscreenForm)(Sub(Fullscreen)
                                                    Press(Fullscreen, Keys.Delete)
                                                    Press(Fullscreen, Keys.F)
                                                End Sub)
                   Press(Window, Keys.F)
                   Assert.True(InTrash(Path.Combine(Folder, "a.jpg")))
                   Assert.Equal("b.jpg", Window.CurrentImageTextbox.Text)
                   Assert.Equal("[File 1 Out Of 1]  100%", Window.FileNumberLabel.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ProcessingCopiesTheSelectedFilesAndOpensThem()
        Ui.Run(Sub()
                   MainForm.RegisteredVersion = True
                   Dim Folder As String = MakeFolder("batch", "a.jpg", "b.jpg", "c.jpg")
                   Dim Destination As String = Path.Combine(MainForm.MyPicturesFolder, "Picture Viewer Pro", "batch [Copy]")
                   If Directory.Exists(Destination) Then Directory.Delete(Destination, True)
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   ' The two plus keys mark a.jpg and then c.jpg, with End moving to the last file
                   ' between them. The tick at the end of the counter shows the open file is
                   ' marked.
                   Press(Window, Keys.Add)
                   Press(Window, Keys.End)
                   Press(Window, Keys.Oemplus)
                   Assert.Equal("[File 3 Out Of 3]  100%  √", Window.FileNumberLabel.Text)
                   Dim Report As String = Nothing
                   WhenShown(Of ProcessingDialog)(Sub(Dialog) Dialog.OK_Button.PerformClick())
                   WhenShown(Of ProcessingReportDialog)(Sub(Dialog)
                                                            Report = Dialog.ReportLabel.Text
                                                            Dialog.OK_Button.PerformClick()
                                                        End Sub)
                   ' Insert runs processing with the default mode, a copy. After OK on the report,
                   ' the window opens the copies, so the current folder becomes the destination.
                   Press(Window, Keys.Insert)
                   Assert.StartsWith("2 File(s) Processed.", Report)
                   Assert.Equal({"a.jpg", "c.jpg"}, Directory.GetFiles(Destination).Select(Function(Copy) Path.GetFileName(Copy)).OrderBy(Function(Name) Name).ToArray())
                   Assert.Equal(Destination, Window.CurrentFolderTextbox.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' BeforeStart creates the current user's Control Panel\Desktop key before the program starts,
    ''' so the wallpaper step finds it.
    ''' </summary>
    <Fact>
    Public Sub WallpaperIsSavedAndSetOnTheDesktop()
        Ui.Run(Sub()
                   MainForm.RegisteredVersion = True
                   Dim Folder As String = MakeFolder("wallpaper", "a.jpg")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   ' W saves the image as a bitmap under the program's Wallpaper folder and sets
                   ' it. The desktop setting is read back from the file the program on PATH
                   ' writes.
                   Press(Window, Keys.W)
                   Dim Saved As String = Path.Combine(MainForm.MyPicturesFolder, "Picture Viewer Pro", "Wallpaper", "Current Wallpaper.Bmp")
                   Assert.True(File.Exists(Saved))
                   Dim Desktop As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ".local", "share", "stand-in-desktop", "wallpaper")
                   Assert.Equal(Saved, File.ReadAllText(Desktop).Trim())
                   ' The window's opacity is expected to be back at 1.0 afterwards.
                   Assert.Equal(1.0, Window.Opacity, 2)
               End Sub, BeforeStart:=Sub() Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Control Panel\Desktop").Close())
    End Sub

    <Fact>
    Public Sub MailOpensAMessageWithTheImageAttached()
        Ui.Run(Sub()
                   Dim Folder As String = MakeFolder("mail", "a.jpg")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   ' M builds a mail with the file name as its subject and the image's path as its
                   ' one attachment. Display writes the Subject line directly before the
                   ' Attachment line, which the check relies on.
                   Press(Window, Keys.M)
                   Assert.Contains("Subject: a.jpg" & Environment.NewLine & "Attachment: " & Path.Combine(Folder, "a.jpg"), LastMail())
               End Sub)
    End Sub

    <Fact>
    Public Sub ExploreFolderOpensTheFolderInExplorer()
        Ui.Run(Sub()
                   Dim Folder As String = MakeFolder("explore", "a.jpg")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   Press(Window, Keys.E)
                   ' Explorer runs as a separate process. The test waits until the log shows the
                   ' file name, then checks that the folder path is there too.
                   WaitFor(Function() File.Exists(StandInLog) AndAlso File.ReadAllText(StandInLog).Contains("a.jpg"))
                   Assert.Contains(Folder, File.ReadAllText(StandInLog))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheHelpKeyOpensTheHelpFile()
        Ui.Run(Sub()
                   ' The help viewer runs as a separate process, so the test waits for the help
                   ' file's text to appear in the log.
                   Press(Window, Keys.F1)
                   WaitFor(Function() File.Exists(StandInLog) AndAlso File.ReadAllText(StandInLog).Contains("Fullsize Zoom"))
                   Assert.Contains("Keyboard Controls", File.ReadAllText(StandInLog))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheDeadPixelTestShowsEachColourInTurn()
        Ui.Run(Sub()
                   MainForm.RegisteredVersion = True
                   Dim Colours As New List(Of Color)
                   ' The options dialog is answered with OK. Each colour screen is then recorded
                   ' and Space moves on, while DoEvents lets the test form close after the last
                   ' colour, which ends the loop.
                   WhenShown(Of TestLCDDialog)(Sub(Dialog) Dialog.OK_Button.PerformClick())
                   WhenShown(Of PixelTest)(Sub(Test)
                                               Do While Test.Visible
                                                   Colours.Add(Test.BackColor)
                                                   Press(Test, Keys.Space)
                                                   Application.DoEvents()
                                               Loop
                                           End Sub)
                   ' D is a registered-only key, hence the RegisteredVersion set above. Five
                   ' colours are expected in order, then the end message.
                   Press(Window, Keys.D)
                   Assert.Equal({Color.Black, Color.White, Color.Red, Color.Green, Color.Blue}, Colours.ToArray())
                   Assert.Equal("End Of Test", Window.MessageLabel.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheCalendarOpensInTheWindowsColour()
        Ui.Run(Sub()
                   MainForm.RegisteredVersion = True
                   Dim Shown As Color
                   ' The calendar opens on Y; its colour is read as soon as it shows, and Button1
                   ' closes it.
                   WhenShown(Of Calendar)(Sub(Year)
                                              Shown = Year.BackColor
                                              Year.Button1.PerformClick()
                                          End Sub)
                   Press(Window, Keys.Y)
                   Assert.Equal(Window.BackColor, Shown)
               End Sub)
    End Sub

    ''' <summary>
    ''' The first stage passes only if the program ends itself after the expected message. The
    ''' second stage opens the good image and steps onto the broken one.
    ''' </summary>
    <Fact>
    Public Sub ACorruptImageEndsTheProgramWhenOpenedAndIsReportedAndMailedWhenSteppedOnto()
        ' The test method runs in the test run and again in each program run, so the folder is
        ' rebuilt each time, with one good image and one broken one.
        Dim Folder As String = MakeFolder("crash", "a.jpg", "b.jpg")
        File.WriteAllText(Path.Combine(Folder, "b.jpg"), "not an image")
        Ui.Run(Sub()
                   ' O shows the Open dialog, which is answered with the broken file.
                   WhenOpenDialogShown(Path.Combine(Folder, "b.jpg"))
                   ' OK answers the expected message; No declines a crash report if one is shown
                   ' in its place.
                   Dim Opened As List(Of String) = WhenMessagesShown("OK", "No")
                   ' Once the message is answered the program ends itself (End), so it is checked
                   ' as the process exits; a crash report in its place is declined.
                   AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() If Not Opened(0).EndsWith("The file trying to be opened is probably corrupt.") Then Environment.FailFast(Opened(0))
                   Press(Window, Keys.O)
                   ' Press returns only if the program did not end, which fails the stage.
                   Throw New Exception("Opening a corrupt image did not end the program.")
               End Sub)
        Ui.Run(Sub()
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   Dim Messages As List(Of String) = WhenMessagesShown("OK", "Yes", "OK")
                   ' PostKey makes the error from stepping onto b.jpg reach the application's
                   ' handler, as a real key's would. The three boxes are OK on the first message,
                   ' Yes to send the report and OK on the thanks.
                   PostKey(Window, Keys.PageDown)
                   WaitFor(Function() Messages.Count = 3)
                   Assert.Contains("Exception Details:", Messages(1))
                   Assert.Equal("The error report has been sent. Thank You!", Messages(2))
                   ' The report goes out through the outbox, so the newest mail carries the crash
                   ' report subject.
                   Assert.Contains("Subject: Picture Viewer Pro - Crash Report", LastMail())
               End Sub)
    End Sub

End Class
