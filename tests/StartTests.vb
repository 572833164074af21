Imports Picture_Viewer_Pro

''' <summary>
''' The start, the trial nag, a start with a file, and the licence check.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' With the settings cleared and the nag answered with the default Continue Trial, the title
    ''' shows the unregistered mark and the default RAW format. A splash image is also shown and the
    ''' tray icon is up.
    ''' </summary>
    <Fact>
    Public Sub StartShowsTheNagThenTheWindowWithTheSplash()
        Ui.Run(Sub()
                   Assert.StartsWith("Picture Viewer Pro [Unregistered!] - RAW File Format: Canon SLR (CR2)", Window.Text)
                   Assert.NotNull(Window.ImagePictureBox.Image)
                   Assert.True(Window.NotifyIcon1.Visible)
                   Assert.False(MainForm.RegisteredVersion)
               End Sub)
    End Sub

    <Fact>
    Public Sub DecliningTheTrialExits()
        ' Cancel on the nag must end the program before the main window shows. If Body ever runs
        ' it throws, the program exits with 1, and the test fails.
        Ui.Run(Sub() Throw New Exception("The main window opened."),
               OnNag:=Sub(Nag) Nag.Cancel_Button.PerformClick())
    End Sub

    <Fact>
    Public Sub AStartWithAnImageOpensStraightIntoFullscreen()
        ' The image path, quoted for the space in the folder name, is the program's command line.
        ' The program opens it straight into fullscreen, where the test records the current file
        ' and leaves with F.
        Dim Folder As String = Path.Combine(Ui.Pictures, "command line")
        Dim Shown As String = Nothing
        Ui.Run(Sub()
                   Assert.Equal(Path.Combine(Folder, "a.jpg"), Shown)
                   Assert.True(MainForm.ImageOpen)
                   Assert.Equal("a.jpg", Window.CurrentImageTextbox.Text)
               End Sub, Arguments:="""" & Path.Combine(Folder, "a.jpg") & """",
               BeforeStart:=Sub()
                                ' BeforeStart runs in the program run, so the folder exists before
                                ' the program reads its command line.
                                MakeFolder("command line", "a.jpg", "b.jpg")
                                WhenShown(Of FullscreenForm)(Sub(Fullscreen)
                                                                 Shown = MainForm.CurrentFile
                                                                 Press(Fullscreen, Keys.F)
                                                             End Sub)
                            End Sub)
    End Sub

    <Fact>
    Public Sub ASecondStartHandsItsFileToTheRunningWindow()
        Ui.Run(Sub()
                   Dim Folder As String = MakeFolder("second start", "a.jpg")
                   ' A second copy is started with the file while this one runs. The running
                   ' window is expected to receive the file and open it, which is given up to 30
                   ' seconds.
                   Process.Start("mono", """" & GetType(MainForm).Assembly.Location & """ """ & Path.Combine(Folder, "a.jpg") & """")
                   WaitFor(Function() MainForm.ImageOpen, 30)
                   Assert.Equal(Path.Combine(Folder, "a.jpg"), MainForm.CurrentFile)
               End Sub)
    End Sub

    <Fact>
    Public Sub ARegisteredFeatureNagsAnUnregisteredUser()
        Ui.Run(Sub()
                   Dim Folder As String = MakeFolder("licence", "a.jpg")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   Dim Messages As List(Of String) = WhenMessagesShown("OK")
                   ' P is a registered-only key, so an unregistered user gets the nag message,
                   ' answered with OK.
                   Press(Window, Keys.P)
                   Assert.Equal("This feature is only available to registered users. Sorry!", Messages(0))
               End Sub)
    End Sub

End Class
