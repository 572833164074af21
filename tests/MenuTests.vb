Imports Picture_Viewer_Pro

''' <summary>
''' The menu items, buttons and tray items, clicked as a user clicks them.
''' </summary>
Public Class MenuTests

    ''' <summary>
    ''' The test runs the program twice through Ui.Run. Only the first stage clears the saved
    ''' settings, so the second stage sees what the first one stored and can check that the format
    ''' choice survived a restart.
    ''' </summary>
    <Fact>
    Public Sub ARawFormatFromTheMenuChangesTheRawStatusAndIsKept()
        Ui.Run(Sub()
                   ' With a.jpg open, a.nef counts as its RAW version under the format MenuItem74
                   ' picks. Under the .raw format picked next, a.jpg has no RAW version and only
                   ' b.RAW counts, so the total becomes 1.
                   Dim Folder As String = MakeFolder("raw format", "a.jpg", "b.jpg", "Raw/a.nef", "Raw/b.RAW")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   ' The settings were cleared at the start of this stage, so the default format
                   ' is in force, and under it a.jpg has no RAW version.
                   Assert.Equal("No", Window.RawVersionStatusLabel.Text)
                   Window.MenuItem74.PerformClick()
                   Assert.Equal("Yes", Window.RawVersionStatusLabel.Text)
                   Assert.Equal("Yes", Window.RawSubfolderStatusLabel.Text)
                   ' The format items act as one group: choosing one is expected to take the tick
                   ' from MenuItem66.
                   Assert.False(Window.MenuItem66.Checked)
                   ' Leica and Panasonic share .raw; the item chosen is the one kept.
                   Window.MenuItem76.PerformClick()
                   Assert.Equal("No", Window.RawVersionStatusLabel.Text)
                   Assert.Equal("1", Window.TotalRawFilesStatusLabel.Text)
               End Sub)
        ' After the restart the stored choice is read back: the .raw item picked last is ticked,
        ' not its sibling MenuItem73, and the window title ends with that format's name.
        Ui.Run(Sub()
                   Assert.True(Window.MenuItem76.Checked)
                   Assert.False(Window.MenuItem73.Checked)
                   Assert.EndsWith("RAW File Format: Panasonic (RAW)", Window.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' The chosen date format is stored, and the second Ui.Run checks it after a restart, as the
    ''' RAW format test does.
    ''' </summary>
    <Fact>
    Public Sub TheUSDateFormatChangesTheShotTakenTextAndIsKept()
        Ui.Run(Sub()
                   Dim Folder As String = MakeFolder("date format", "a.jpg")
                   ' AddExif writes the capture date in the EXIF colon form. Once the US format is
                   ' chosen, the message label shows it month first, with a 12-hour time.
                   AddExif(Path.Combine(Folder, "a.jpg"), "Nikon D80", "2004:01:26 09:25:05")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   Window.MenuItem128.PerformClick()
                   ' Press calls OnKeyDown directly, so the label is already set when the call
                   ' returns.
                   Press(Window, Keys.OemQuestion)
                   Assert.Equal("Shot Taken: 01/26/2004 At 9:25:05 AM", Window.MessageLabel.Text)
               End Sub)
        ' In the new program run the US item keeps its tick and UKDateFormat reads back as False.
        Ui.Run(Sub()
                   Assert.True(Window.MenuItem128.Checked)
                   Assert.False(MainForm.UKDateFormat)
               End Sub)
    End Sub

    <Fact>
    Public Sub RAWSyncRemovesJustTheOrphanedRawFiles()
        Ui.Run(Sub()
                   ' a.cr2 and B.CR2 have the images a.jpg and b.jpg, matched without regard to
                   ' case. c.cr2 and d.cr2 have none, so the sync is expected to remove exactly
                   ' two.
                   Dim Folder As String = MakeFolder("rawsync", "a.jpg", "b.jpg", "Raw/a.cr2", "Raw/B.CR2", "Raw/c.cr2", "Raw/d.cr2")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   ' Red marks a folder that holds RAW files without an image; after the sync it
                   ' turns green.
                   Assert.Equal(Color.Red, Window.SyncStatusLabel.BackColor)
                   ' The answers are set up before the click. Their polling timer then answers the
                   ' confirmation with Yes from inside the message box's own loop, and the click
                   ' returns only after the box closes.
                   Dim Messages As List(Of String) = WhenMessagesShown("Yes")
                   Window.SyncButton.PerformClick()
                   Assert.StartsWith("2 RAW file(s) no longer have an image", Messages(0))
                   ' Ordinal ordering puts the upper-case B.CR2 before a.cr2, which is why the
                   ' expected array is in that order.
                   Assert.Equal({"B.CR2", "a.cr2"}, Directory.GetFiles(Path.Combine(Folder, "Raw")).Select(Function(Raw) Path.GetFileName(Raw)).OrderBy(Function(Name) Name, StringComparer.Ordinal).ToArray())
                   Assert.Equal(Color.Green, Window.SyncStatusLabel.BackColor)
                   Assert.Equal("2", Window.TotalRawFilesStatusLabel.Text)
                   Messages = WhenMessagesShown("OK")
                   ' Running the sync again from the menu, with nothing left to remove, gives only
                   ' the in-sync message, answered with OK.
                   Window.MenuItem43.PerformClick()
                   Assert.Equal("This folder is in sync: every RAW file has its image.", Messages(0))
               End Sub)
    End Sub

    ''' <summary>
    ''' RegisteredVersion is set in memory so the registered-only Edit items run instead of showing
    ''' the nag.
    ''' </summary>
    <Fact>
    Public Sub TheEditMenuSelectsAndProcessesInGreyscale()
        Ui.Run(Sub()
                   MainForm.RegisteredVersion = True
                   ' Opens a.jpg of a folder, marks every other file, and answers the processing
                   ' dialogs with the buttons picked.
                   Dim MarkTheOthers As Action(Of String, Func(Of ProcessingDialog, Button), Func(Of ProcessingReportDialog, Button)) =
                       Sub(Source, Mode, Answer)
                           Window.NewInstanceHandler(Path.Combine(Source, "a.jpg"))
                           Window.MenuItem86.PerformClick()
                           Window.MenuItem87.PerformClick()
                           ' These answers are only set up here. They run once the caller starts
                           ' processing: the options dialog gets the chosen mode button and then
                           ' OK, and the report dialog gets the button that Answer picks.
                           WhenShown(Of ProcessingDialog)(Sub(Dialog)
                                                              Mode(Dialog).PerformClick()
                                                              Dialog.OK_Button.PerformClick()
                                                          End Sub)
                           WhenShown(Of ProcessingReportDialog)(Sub(Dialog) Answer(Dialog).PerformClick())
                       End Sub
                   ' b.jpg carries EXIF and c.jpg does not, so both kinds of image go through the
                   ' conversion.
                   Dim Folder As String = MakeFolder("edit", "a.jpg", "b.jpg", "c.jpg")
                   AddExif(Path.Combine(Folder, "b.jpg"), "Canon EOS 400D", "2004:01:26 17:25:05")
                   ' A marked file that is no image is passed over.
                   File.WriteAllText(Path.Combine(Folder, "d.jpg"), "not an image")
                   ' The output folder is named after the source folder and the mode. Deleting it
                   ' first keeps files from an earlier run out of the listing below.
                   Dim Destination As String = Path.Combine(MainForm.MyPicturesFolder, "Picture Viewer Pro", "edit [Greyscale Bmp]")
                   If Directory.Exists(Destination) Then Directory.Delete(Destination, True)
                   ' With Cancel on the report, the window is expected to stay in the source
                   ' folder rather than open the copies.
                   MarkTheOthers(Folder, Function(Dialog) Dialog.GreyscaleButton, Function(Report) Report.Cancel_Button)
                   Window.MenuItem89.PerformClick()
                   ' Only b and c appear, as .bmp files: a.jpg was the open file and was left
                   ' unmarked.
                   Assert.Equal({"b.bmp", "c.bmp"}, Directory.GetFiles(Destination).Select(Function(Copy) Path.GetFileName(Copy)).OrderBy(Function(Name) Name).ToArray())
                   Using Grey As New Bitmap(Path.Combine(Destination, "b.bmp"))
                       ' A grey pixel has equal red, green and blue; the colour text is passed as
                       ' the failure message.
                       Dim Pixel As Color = Grey.GetPixel(10, 10)
                       Assert.True(Pixel.R = Pixel.G AndAlso Pixel.G = Pixel.B, Pixel.ToString())
                   End Using
                   Assert.Equal(Folder, Window.CurrentFolderTextbox.Text)
                   ' Converting nothing but a file that is no image leaves no image to open, from the
                   ' window and from fullscreen, which hands the opening back to the window.
                   Dim NoImage As String = MakeFolder("edit nothing", "a.jpg")
                   File.WriteAllText(Path.Combine(NoImage, "b.jpg"), "not an image")
                   Destination = Path.Combine(MainForm.MyPicturesFolder, "Picture Viewer Pro", "edit nothing [Converted Jpg]")
                   If Directory.Exists(Destination) Then Directory.Delete(Destination, True)
                   MarkTheOthers(NoImage, Function(Dialog) Dialog.ConvertButton, Function(Report) Report.OK_Button)
                   Window.MenuItem89.PerformClick()
                   ' The only marked file is unreadable, so after OK on the report there is no
                   ' image to open.
                   Assert.False(MainForm.ImageOpen)
                   MarkTheOthers(NoImage, Function(Dialog) Dialog.ConvertButton, Function(Report) Report.OK_Button)
                   ' The second pass sets up its answers again, then F opens fullscreen from the
                   ' window, and Insert inside fullscreen starts the processing.
                   WhenShown(Of FullscreenForm)(Sub(Fullscreen) Press(Fullscreen, Keys.Insert))
                   Press(Window, Keys.F)
                   Assert.False(MainForm.ImageOpen)
                   ' Neither pass wrote anything to the output folder.
                   Assert.Empty(Directory.GetFiles(Destination))
               End Sub)
    End Sub

    <Fact>
    Public Sub ATransparencyLevelAndASchemeFromTheMenu()
        Ui.Run(Sub()
                   ' MenuItem109 sets FormOpacity to 5 and takes the tick from MenuItem111.
                   Window.MenuItem109.PerformClick()
                   Assert.Equal(5, MainForm.FormOpacity)
                   Assert.True(Window.MenuItem109.Checked)
                   Assert.False(Window.MenuItem111.Checked)
                   ' The level applies once MenuItem102 turns transparency on, giving 0.5,
                   ' compared to two decimal places.
                   Window.MenuItem102.PerformClick()
                   Assert.Equal(0.5, Window.Opacity, 2)
                   ' After MenuItem50 the window is expected to be fully transparent, whatever
                   ' level was chosen.
                   Window.MenuItem50.PerformClick()
                   Assert.Equal(0.0, Window.Opacity, 2)
                   ' MenuItem59 picks the orange scheme, stored as index 3, and takes the tick
                   ' from MenuItem82.
                   Window.MenuItem59.PerformClick()
                   Assert.Equal(Color.Orange.ToArgb(), Window.BackColor.ToArgb())
                   Assert.Equal(3, MainForm.ColourSchemeIndex)
                   Assert.False(Window.MenuItem82.Checked)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheFontSizeAndAspectRatioItemsTickTheirChoice()
        Ui.Run(Sub()
                   ' MenuItem23 picks the info bar size at index 1 and takes the tick from
                   ' MenuItem96.
                   Window.MenuItem23.PerformClick()
                   Assert.Equal(1, MainForm.InfoBarsSizeIndex)
                   Assert.False(Window.MenuItem96.Checked)
                   ' MenuItem100 is clicked twice and LockedAspectRatio stays False both times, so
                   ' the item is expected to set the value rather than toggle it.
                   Window.MenuItem100.PerformClick()
                   Assert.False(MainForm.LockedAspectRatio)
                   Window.MenuItem100.PerformClick()
                   Assert.False(MainForm.LockedAspectRatio)
                   ' The A key in fullscreen changes it without the menu.
                   MainForm.LockedAspectRatio = True
                   ' The flag is changed behind the menu here. After MenuItem26 is clicked, the
                   ' ticks are expected to follow the flag: MenuItem99 on and MenuItem100 off.
                   Window.MenuItem26.PerformClick()
                   Assert.True(Window.MenuItem99.Checked)
                   Assert.False(Window.MenuItem100.Checked)
               End Sub)
    End Sub

    <Fact>
    Public Sub AFullscreenSlideshowPlaysToTheEndAndCloses()
        Ui.Run(Sub()
                   Dim Folder As String = MakeFolder("fullscreen slideshow", "a.jpg", "b.jpg", "c.jpg")
                   Window.NewInstanceHandler(Path.Combine(Folder, "a.jpg"))
                   ' MenuItem101 turns fullscreen slideshows on and MenuItem22 starts one. The
                   ' click is expected to return only after the show has run to c.jpg and
                   ' fullscreen has closed.
                   Window.MenuItem101.PerformClick()
                   Window.MenuItem22.PerformClick()
                   Assert.Equal("c.jpg", Window.CurrentImageTextbox.Text)
                   Assert.False(MainForm.FullScreenSSMode)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheTrayHidesAndShowsTheWindow()
        Ui.Run(Sub()
                   ' The window is hidden, shown again, then hidden once more; the tray icon is
                   ' checked at the end.
                   Window.MenuItem121.PerformClick()
                   Assert.False(Window.Visible)
                   Window.MenuItem34.PerformClick()
                   Assert.True(Window.Visible)
                   Window.MenuItem122.PerformClick()
                   Assert.False(Window.Visible)
                   Assert.True(Window.NotifyIcon1.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheHelpItemsReachTheBrowserAndTheOutbox()
        Ui.Run(Sub()
                   ' The browser runs as a separate process, so the test polls StandInLog, which
                   ' the programs RunProgram puts on PATH write to, until the support address
                   ' turns up.
                   Window.MenuItem25.PerformClick()
                   WaitFor(Function() File.Exists(StandInLog) AndAlso File.ReadAllText(StandInLog).Contains("http://www.support.example"))
                   ' RunProgram deletes the log before each program run, so only this run's
                   ' entries are found.
                   Window.MenuItem130.PerformClick()
                   WaitFor(Function() File.ReadAllText(StandInLog).Contains("http://www.product-updates.example"))
                   ' MenuItem116 writes a mail into the outbox folder. The file names begin with a
                   ' timestamp, so the last one by name is the newest.
                   Window.MenuItem116.PerformClick()
                   Dim Outbox As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Outbox")
                   Assert.StartsWith("To: support@support.example", File.ReadAllText(New DirectoryInfo(Outbox).GetFiles().OrderBy(Function(Mail) Mail.Name).Last().FullName))
                   Dim About As String = Nothing
                   ' The About box is modal, so its answer is set up first: it copies the text and
                   ' clicks OK, and the menu click returns once the box has closed.
                   WhenShown(Of AboutBoxForm)(Sub(Box)
                                                  About = Box.TextBox1.Text
                                                  Box.OK_Button.PerformClick()
                                              End Sub)
                   Window.MenuItem10.PerformClick()
                   Assert.Contains("This Program Is Currently Unregistered!", About)
               End Sub)
    End Sub

End Class
