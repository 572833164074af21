' Maps keyboard input to viewer actions and runs batch processing of marked files. Two entry
' points feed the same action methods: CheckMainKeys polls key state through IsKeyPressed, while
' MainForm_KeyDown reacts to KeyDown events and requires ImageOpen for most image actions. The
' selection methods set or clear entries of StatusArray, which is indexed with the same index as
' FilteredFiles, from 0 to MaxIndex. ProcessSelectedFiles later reads StatusArray to copy or
' re-encode each marked file into a new folder. Longer steps are wrapped in LockTask and
' UnlockTask, and MessageLabel with Sleep pauses carries short status messages.
Imports System.IO
Imports System.Text
Imports System.Drawing.Imaging

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    '***************************************************************************************************
    '***************************************************************************************************
    '***************************************************************************************************
    '******************************************************************************************************************************************************************************************************** 

    Private Sub CheckMainKeys()
        ' Digit-row and keypad keys are paired so either key runs the same action. The keys 7, 8,
        ' 9 and 0 call the Slow, Medium, Fast and Maximum selectors.
        If IsKeyPressed(Keys.D7) Then
            SelectSlowSSAndMsg()
        End If
        If IsKeyPressed(Keys.NumPad7) Then
            SelectSlowSSAndMsg()
        End If
        If IsKeyPressed(Keys.D8) Then
            SelectMediumSSAndMsg()
        End If
        If IsKeyPressed(Keys.NumPad8) Then
            SelectMediumSSAndMsg()
        End If
        If IsKeyPressed(Keys.D9) Then
            SelectFastSSAndMsg()
        End If
        If IsKeyPressed(Keys.NumPad9) Then
            SelectFastSSAndMsg()
        End If
        If IsKeyPressed(Keys.D0) Then
            SelectMaximumSSAndMsg()
        End If
        If IsKeyPressed(Keys.NumPad0) Then
            SelectMaximumSSAndMsg()
        End If
        If IsKeyPressed(Keys.Oemcomma) Then
            ShowCameraModel()
        End If
        If IsKeyPressed(Keys.Decimal) Then
            CycleScheme()
            Sleep(SlideShowDelay)
        End If
        If IsKeyPressed(Keys.OemPeriod) Then
            CycleScheme()
            Sleep(SlideShowDelay)
        End If
        ' The cursor is visible only while ToggleGreyScaleMode runs and is hidden again
        ' afterwards, as it is around the nag message in the selection methods.
        If IsKeyPressed(Keys.G) Then
            Cursor.Show()
            ToggleGreyScaleMode()
            Cursor.Hide()
        End If
        If IsKeyPressed(Keys.T) Then
            ToggleTransparencyModeAndMsg()
        End If
        ' The keys 4 and 6 step the transparency level down and up, on both the digit row and the
        ' keypad.
        If IsKeyPressed(Keys.D4) Then
            DecreaseTransparencyLevel()
        End If
        If IsKeyPressed(Keys.NumPad4) Then
            DecreaseTransparencyLevel()
        End If
        If IsKeyPressed(Keys.D6) Then
            IncreaseTransparencyLevel()
        End If
        If IsKeyPressed(Keys.NumPad6) Then
            IncreaseTransparencyLevel()
        End If
        If IsKeyPressed(Keys.A) Then
            ' The test is an equality, so only Ctrl on its own counts. With Ctrl+Shift the
            ' comparison fails and A toggles the aspect ratio instead.
            If Control.ModifierKeys = Keys.Control Then
                If Not DisableSelectionFeatures Then
                    SelectAllFiles()
                End If
            Else
                ToggleAspectRatio()
            End If
        End If
        If IsKeyPressed(Keys.L) Then
            ToggleAutoExpandSmall()
        End If
        ' Plus marks and minus unmarks the current file. The pause runs even when selection
        ' features are disabled, so a held key still waits SlideShowDelay on each call.
        If IsKeyPressed(Keys.Add) Then
            If Not DisableSelectionFeatures Then
                SelectFile()
            End If
            Sleep(SlideShowDelay)
        End If
        If IsKeyPressed(Keys.Oemplus) Then
            If Not DisableSelectionFeatures Then
                SelectFile()
            End If
            Sleep(SlideShowDelay)
        End If
        If IsKeyPressed(Keys.Subtract) Then
            If Not DisableSelectionFeatures Then
                DeselectFile()
            End If
            Sleep(SlideShowDelay)
        End If
        If IsKeyPressed(Keys.OemMinus) Then
            If Not DisableSelectionFeatures Then
                DeselectFile()
            End If
            Sleep(SlideShowDelay)
        End If
        ' The open bracket marks all files and the close bracket unmarks them, as in
        ' MainForm_KeyDown but without the ImageOpen test.
        If IsKeyPressed(Keys.OemOpenBrackets) AndAlso Not DisableSelectionFeatures Then
            SelectAllFiles()
        End If
        If IsKeyPressed(Keys.OemCloseBrackets) AndAlso Not DisableSelectionFeatures Then
            DeselectAllFiles()
        End If
    End Sub

    ''' <summary>
    ''' Handles keys as events, and nothing happens unless Unlocked is True, which blocks every key,
    ''' Escape included. Navigation, file and display actions need ImageOpen. Toggles, help, version
    ''' information and Escape work without an image.
    ''' </summary>
    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If Unlocked Then
            Select Case e.KeyCode
                Case Keys.Home
                    If ImageOpen Then
                        FirstImage()
                    End If
                Case Keys.End
                    If ImageOpen Then
                        LastImage()
                    End If
                Case Keys.PageUp
                    If ImageOpen Then
                        PreviousImage()
                    End If
                Case Keys.PageDown
                    If ImageOpen Then
                        NextImage()
                    End If
                Case Keys.Delete
                    If ImageOpen Then
                        DeleteImages()
                    End If
                Case Keys.F
                    If ImageOpen Then
                        FullScreenMode()
                    End If
                Case Keys.S
                    If ImageOpen Then
                        SlideShowMode()
                    End If
                ' C closes the open image, or exits when no image is open, so two presses from a
                ' shown image leave the program.
                Case Keys.C
                    If ImageOpen Then
                        FormImageClose()
                    Else
                        ExitProgram()
                    End If
                Case Keys.O
                    OpenInitialFile()
                Case Keys.R
                    ToggleSlideShowRepeat()
                Case Keys.I
                    ToggleFullscreenInfoBars()
                Case Keys.G
                    ToggleGreyScaleMode()
                Case Keys.E
                    If ImageOpen Then
                        ExploreFolder()
                    End If
                Case Keys.D7
                    SelectSlowSSAndMsg()
                Case Keys.NumPad7
                    SelectSlowSSAndMsg()
                Case Keys.D8
                    SelectMediumSSAndMsg()
                Case Keys.NumPad8
                    SelectMediumSSAndMsg()
                Case Keys.D9
                    SelectFastSSAndMsg()
                Case Keys.NumPad9
                    SelectFastSSAndMsg()
                Case Keys.D0
                    SelectMaximumSSAndMsg()
                Case Keys.NumPad0
                    SelectMaximumSSAndMsg()
                Case Keys.NumPad2
                    CycleWallpaperStyle()
                Case Keys.D2
                    CycleWallpaperStyle()
                Case Keys.NumPad5
                    CycleInfoBarsFontSize()
                Case Keys.D5
                    CycleInfoBarsFontSize()
                Case Keys.A
                    If Control.ModifierKeys = Keys.Control Then
                        ' Selection keys need both an open image and selection features enabled.
                        If ImageOpen And Not DisableSelectionFeatures Then
                            SelectAllFiles()
                        End If
                    Else
                        ToggleAspectRatio()
                    End If
                Case Keys.L
                    ToggleAutoExpandSmall()
                Case Keys.H
                    ' H minimizes the window directly, without calling a helper.
                    WindowState = FormWindowState.Minimized
                Case Keys.K
                    ShowKeyControls()
                Case Keys.M
                    If ImageOpen Then
                        MailImage()
                    End If
                Case Keys.Z
                    If ImageOpen Then
                        ShowFullsizeZoomForm()
                    End If
                Case Keys.X
                    If ImageOpen Then
                        ShowExifInfo()
                    End If
                Case Keys.W
                    If ImageOpen Then
                        ChangeWallpaper()
                    End If
                Case Keys.P
                    If ImageOpen Then
                        ShowFolderReport()
                    End If
                Case Keys.T
                    ToggleTransparencyModeAndMsg()
                Case Keys.D4
                    DecreaseTransparencyLevel()
                Case Keys.NumPad4
                    DecreaseTransparencyLevel()
                Case Keys.D6
                    IncreaseTransparencyLevel()
                Case Keys.NumPad6
                    IncreaseTransparencyLevel()
                Case Keys.Oemcomma
                    If ImageOpen Then
                        ShowCameraModel()
                    End If
                Case Keys.OemQuestion
                    If ImageOpen Then
                        ShowShotTakenInfo()
                    End If
                Case Keys.D
                    ' D and Y are the only cases in this handler that wrap their call in LockTask
                    ' and UnlockTask.
                    LockTask()
                    TestLCD()
                    UnlockTask()
                Case Keys.Y
                    LockTask()
                    ShowCalendar()
                    UnlockTask()
                Case Keys.Decimal
                    CycleScheme()
                Case Keys.OemPeriod
                    CycleScheme()
                Case Keys.F1
                    ShowHelpFile()
                Case Keys.Add
                    If ImageOpen And Not DisableSelectionFeatures Then
                        SelectFile()
                    End If
                Case Keys.Oemplus
                    If ImageOpen And Not DisableSelectionFeatures Then
                        SelectFile()
                    End If
                Case Keys.Subtract
                    If ImageOpen And Not DisableSelectionFeatures Then
                        DeselectFile()
                    End If
                Case Keys.OemMinus
                    If ImageOpen And Not DisableSelectionFeatures Then
                        DeselectFile()
                    End If
                Case Keys.OemOpenBrackets
                    If ImageOpen And Not DisableSelectionFeatures Then
                        SelectAllFiles()
                    End If
                Case Keys.OemCloseBrackets
                    If ImageOpen And Not DisableSelectionFeatures Then
                        DeselectAllFiles()
                    End If
                ' Insert and the tilde key both start batch processing of the marked files.
                Case Keys.Insert
                    If ImageOpen And Not DisableSelectionFeatures Then
                        ProcessSelectedFiles()
                    End If
                Case Keys.Oemtilde
                    If ImageOpen And Not DisableSelectionFeatures Then
                        ProcessSelectedFiles()
                    End If
                Case Keys.V
                    ShowVersionInfo()
                Case Keys.Escape
                    ExitProgram()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Marks the current file by setting StatusArray(FileIndex) and appends a check mark to the
    ''' file counter. With FileIndex 4 and MaxIndex 19, the label reads "[File 5 Out Of 20]"
    ''' followed by ImagePercent and "  √". An unregistered copy gets only the nag message, with the
    ''' cursor shown while the message is up.
    ''' </summary>
    Private Sub SelectFile()
        If RegisteredVersion Then
            StatusArray(FileIndex) = True
            FileNumberLabel.Text = "[File " & CStr(FileIndex + 1) & " Out Of " & CStr(MaxIndex + 1) & "]" & ImagePercent & "  √"
            ' Update repaints the label at once, before control returns to the message loop or
            ' reaches a Sleep in the caller.
            Me.Update()
        Else
            Cursor.Show()
            UnregisteredNagMsg()
            Cursor.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors SelectFile: it clears the entry and rebuilds the counter without the check mark. The
    ''' label text is the only visible sign of a file's state.
    ''' </summary>
    Private Sub DeselectFile()
        If RegisteredVersion Then
            StatusArray(FileIndex) = False
            FileNumberLabel.Text = "[File " & CStr(FileIndex + 1) & " Out Of " & CStr(MaxIndex + 1) & "]" & ImagePercent
            Me.Update()
        Else
            Cursor.Show()
            UnregisteredNagMsg()
            Cursor.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Marks every index from 0 to MaxIndex, so StatusArray must hold at least MaxIndex + 1
    ''' entries; with MaxIndex at -1 the loop does nothing. The confirmation stays visible for 900
    ''' ms between LockTask and UnlockTask. The counter is rewritten with the check mark because the
    ''' current file is now marked too.
    ''' </summary>
    Private Sub SelectAllFiles()
        If RegisteredVersion Then
            For i As Integer = 0 To MaxIndex
                StatusArray(i) = True
            Next
            MessageLabel.Text = "All Files Selected"
            MessageLabel.Visible = True
            LockTask()
            Sleep(900)
            MessageLabel.Visible = False
            FileNumberLabel.Text = "[File " & CStr(FileIndex + 1) & " Out Of " & CStr(MaxIndex + 1) & "]" & ImagePercent & "  √"
            UnlockTask()
        Else
            Cursor.Show()
            UnregisteredNagMsg()
            Cursor.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Follows the same steps as SelectAllFiles, but clears every entry and shows the counter
    ''' without the check mark.
    ''' </summary>
    Private Sub DeselectAllFiles()
        If RegisteredVersion Then
            For i As Integer = 0 To MaxIndex
                StatusArray(i) = False
            Next
            MessageLabel.Text = "All Files Deselected"
            MessageLabel.Visible = True
            LockTask()
            Sleep(900)
            MessageLabel.Visible = False
            FileNumberLabel.Text = "[File " & CStr(FileIndex + 1) & " Out Of " & CStr(MaxIndex + 1) & "]" & ImagePercent
            UnlockTask()
        Else
            Cursor.Show()
            UnregisteredNagMsg()
            Cursor.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Runs in three stages: it counts and sizes the marked files, asks for confirmation, then
    ''' copies or re-encodes each marked file into one destination folder and reports the change in
    ''' total size. ProcessingMode picks the action and ProcessingFiletype the output extension;
    ''' this method reads both but sets neither. After a completed run, the user can reopen the
    ''' viewer on the destination folder.
    ''' </summary>
    Private Sub ProcessSelectedFiles()
        Dim DestinationFolder, PercentText As String
        Dim ProcessedCount As Integer
        Dim QuitFlag As Boolean = False
        If RegisteredVersion Then
            LockTask()
            ' These counters are fields, reset here so that a second run does not add to the
            ' totals of an earlier one.
            MarkedCount = 0
            ProcessedCount = 0
            FileSizeCount = 0
            ProcessedFileSizeCount = 0
            Dim i As Integer
            Dim FileDetails As FileInfo
            Dim ProcessDialog As ProcessingDialog
            Dim GreyBitmap As Bitmap
            Dim GreyGraphics As Graphics
            Dim GreyAttributes As ImageAttributes
            Dim GreySource As Image
            Dim ConvertedBitmap As Bitmap
            Dim ConvertedGraphics As Graphics
            Dim ConvertedSource As Image
            Dim ReportDialog As ProcessingReportDialog
            Dim DrawRect As Rectangle
            For i = 0 To MaxIndex
                If StatusArray(i) Then
                    MarkedCount += 1
                    ' FileSizeCount collects the byte total of the marked source files only. It is
                    ' compared later with the size of the destination folder.
                    FileDetails = New FileInfo(Path.GetFileName(FilteredFiles(i)))
                    FileSizeCount += FileDetails.Length
                End If
            Next
            ' With no file marked, nothing is created, and the message box at the end explains how
            ' to mark files.
            If MarkedCount > 0 Then
                ProcessDialog = New ProcessingDialog()
                ' The dialog and its text box take the form's background colour so that they match
                ' it.
                ProcessDialog.BackColor = BackColor
                ProcessDialog.DescriptionTextbox.BackColor = BackColor
                ' Only OK goes on; any other way of closing the dialog skips processing.
                Conf = CInt(ProcessDialog.ShowDialog())
                ProcessDialog.Dispose()
                If Conf = DialogResult.OK Then
                    LockTask()
                    ' Substring from LastIndexOf keeps the separator. RootPath "C:\Photos\Trip"
                    ' with mode "Copy" appends "\Trip [Copy]" after MyPicturesFolder & CopyFolder.
                    ' RootPath must contain a separator, because an index of -1 makes Substring
                    ' throw.
                    DestinationFolder = MyPicturesFolder & CopyFolder & RootPath.Substring(RootPath.LastIndexOf(Path.DirectorySeparatorChar)) & " [" & ProcessingMode & "]"
                    MessageLabel.Text = "Processing. . . (Press ""Q"" To Quit)"
                    MessageLabel.Visible = True
                    Cursor.Current = Cursors.WaitCursor
                    Me.UseWaitCursor = True
                    Me.Update()
                    Sleep(1800)
                    ' Errors while creating the folder are swallowed. If the folder still does not
                    ' exist, each copy or save below fails inside its own Try, and the file is
                    ' skipped without notice.
                    If Not Directory.Exists(DestinationFolder) Then
                        Try
                            Directory.CreateDirectory(DestinationFolder)
                        Catch ex As Exception
                        End Try
                    End If
                    ' The trailing separator is added after the folder is created so file names
                    ' can be appended directly. It is trimmed off again before the folder is
                    ' reopened.
                    DestinationFolder &= Path.DirectorySeparatorChar
                    For i = 0 To MaxIndex
                        If StatusArray(i) Then
                            ProcessedCount += 1
                            ' In VB, / divides as Double, and Math.Round rounds halves to even.
                            ' File 1 of 3 therefore shows " (33%)", and file 1 of 8, at 12.5,
                            ' shows " (12%)".
                            PercentText = " (" & CStr(CInt(Math.Round(ProcessedCount / MarkedCount * 100))) & "%)"
                            ' The later Case expressions are built from ProcessingFiletype, so
                            ' ".jpg" yields "Greyscale Jpg" and "Converted Jpg".
                            ' ProcessingFiletype needs at least two characters or Substring throws
                            ' when those Cases are evaluated. That does not happen in Copy mode,
                            ' because "Copy" matches first.
                            Select Case ProcessingMode
                                Case "Copy"
                                    MessageLabel.Text = "Copying File: " & Path.GetFileName(FilteredFiles(i)) & PercentText
                                    Me.Update()
                                    Sleep(75)
                                    Try
                                        ' The overwrite flag replaces a file of the same name left
                                        ' from an earlier run; any other failure skips the file
                                        ' silently.
                                        File.Copy(FilteredFiles(i), DestinationFolder & Path.GetFileName(FilteredFiles(i)), True)
                                    Catch ex As Exception
                                    End Try
                                Case "Greyscale " & ProcessingFiletype.Substring(1, 1).ToUpper() & ProcessingFiletype.Substring(2)
                                    MessageLabel.Text = "Converting File: " & Path.GetFileName(FilteredFiles(i)) & PercentText
                                    Me.Update()
                                    ' A file that is no loadable image is passed over, as a failed copy is.
                                    Try : GreySource = Image.FromFile(FilteredFiles(i), True) : Catch ex As Exception : Continue For : End Try
                                    ' The drawing goes to a new blank bitmap of the source's size,
                                    ' and that bitmap, not the decoded source, is what gets saved.
                                    GreyBitmap = New Bitmap(GreySource.Width, GreySource.Height)
                                    GreyGraphics = Graphics.FromImage(GreyBitmap)
                                    ' Metadata items are copied one by one. An item that
                                    ' SetPropertyItem rejects with NotSupportedException is
                                    ' dropped, and the rest are kept.
                                    For Each Item As PropertyItem In GreySource.PropertyItems
                                        Try : GreyBitmap.SetPropertyItem(Item) : Catch ex As NotSupportedException : End Try
                                    Next
                                    GreyAttributes = New ImageAttributes()
                                    ' cm is the ColorMatrix field applied to every pixel as the
                                    ' source is drawn. DrawRect matches the source size, so no
                                    ' scaling occurs.
                                    GreyAttributes.SetColorMatrix(cm)
                                    DrawRect = New Rectangle(0, 0, GreySource.Width, GreySource.Height)
                                    GreyGraphics.DrawImage(GreySource, DrawRect, 0, 0, GreySource.Width, GreySource.Height, GraphicsUnit.Pixel, GreyAttributes)
                                    GreyGraphics.Dispose()
                                    GreyAttributes.Dispose()
                                    ' The source is disposed before saving, which releases the
                                    ' file that Image.FromFile keeps open.
                                    GreySource.Dispose()
                                    ' Update paints the red "Saving File" text, which stays for
                                    ' the 300 ms pause; black is set again before the save itself.
                                    MessageLabel.ForeColor = Color.Red
                                    MessageLabel.Text = "Saving File: " & Path.GetFileNameWithoutExtension(FilteredFiles(i)) & ProcessingFiletype & PercentText
                                    Me.Update()
                                    Sleep(300)
                                    MessageLabel.ForeColor = Color.Black
                                    Try
                                        ' Only these four extensions are written. Any other
                                        ' ProcessingFiletype matches no Case, so nothing is saved
                                        ' and the bitmap is simply disposed.
                                        Select Case ProcessingFiletype
                                            Case ".jpg"
                                                GreyBitmap.Save(DestinationFolder & Path.GetFileNameWithoutExtension(FilteredFiles(i)) & ProcessingFiletype, ImageFormat.Jpeg)
                                            Case ".bmp"
                                                GreyBitmap.Save(DestinationFolder & Path.GetFileNameWithoutExtension(FilteredFiles(i)) & ProcessingFiletype, ImageFormat.Bmp)
                                            Case ".png"
                                                GreyBitmap.Save(DestinationFolder & Path.GetFileNameWithoutExtension(FilteredFiles(i)) & ProcessingFiletype, ImageFormat.Png)
                                            Case ".tif"
                                                GreyBitmap.Save(DestinationFolder & Path.GetFileNameWithoutExtension(FilteredFiles(i)) & ProcessingFiletype, ImageFormat.Tiff)
                                        End Select
                                    Catch ex As Exception
                                    End Try
                                    ' Disposal comes after the Try, so the bitmap is released
                                    ' whether or not Save failed.
                                    GreyBitmap.Dispose()
                                ' Follows the same sequence as the greyscale case, but DrawImage
                                ' is called without ImageAttributes. The pixels are copied as they
                                ' are, and only the format chosen at Save changes.
                                Case "Converted " & ProcessingFiletype.Substring(1, 1).ToUpper() & ProcessingFiletype.Substring(2)
                                    MessageLabel.Text = "Converting File: " & Path.GetFileName(FilteredFiles(i)) & PercentText
                                    Me.Update()
                                    Sleep(150)
                                    Try : ConvertedSource = Image.FromFile(FilteredFiles(i), True) : Catch ex As Exception : Continue For : End Try
                                    ConvertedBitmap = New Bitmap(ConvertedSource.Width, ConvertedSource.Height)
                                    ConvertedGraphics = Graphics.FromImage(ConvertedBitmap)
                                    For Each Item As PropertyItem In ConvertedSource.PropertyItems
                                        Try : ConvertedBitmap.SetPropertyItem(Item) : Catch ex As NotSupportedException : End Try
                                    Next
                                    DrawRect = New Rectangle(0, 0, ConvertedSource.Width, ConvertedSource.Height)
                                    ConvertedGraphics.DrawImage(ConvertedSource, DrawRect, 0, 0, ConvertedSource.Width, ConvertedSource.Height, GraphicsUnit.Pixel)
                                    ConvertedGraphics.Dispose()
                                    ConvertedSource.Dispose()
                                    MessageLabel.ForeColor = Color.Red
                                    MessageLabel.Text = "Saving File: " & Path.GetFileNameWithoutExtension(FilteredFiles(i)) & ProcessingFiletype & PercentText
                                    Me.Update()
                                    Sleep(300)
                                    MessageLabel.ForeColor = Color.Black
                                    Try
                                        Select Case ProcessingFiletype
                                            Case ".jpg"
                                                ConvertedBitmap.Save(DestinationFolder & Path.GetFileNameWithoutExtension(FilteredFiles(i)) & ProcessingFiletype, ImageFormat.Jpeg)
                                            Case ".bmp"
                                                ConvertedBitmap.Save(DestinationFolder & Path.GetFileNameWithoutExtension(FilteredFiles(i)) & ProcessingFiletype, ImageFormat.Bmp)
                                            Case ".png"
                                                ConvertedBitmap.Save(DestinationFolder & Path.GetFileNameWithoutExtension(FilteredFiles(i)) & ProcessingFiletype, ImageFormat.Png)
                                            Case ".tif"
                                                ConvertedBitmap.Save(DestinationFolder & Path.GetFileNameWithoutExtension(FilteredFiles(i)) & ProcessingFiletype, ImageFormat.Tiff)
                                        End Select
                                    Catch ex As Exception
                                    End Try
                                    ConvertedBitmap.Dispose()
                            End Select
                        End If
                        ' Setting i to MaxIndex makes Next step past the bound, so the loop ends
                        ' after the current file. Q and Escape are checked once per index, whether
                        ' or not that file is marked, but not after a file passed over as no image.
                        If IsKeyPressed(Keys.Q) Then
                            i = MaxIndex
                            QuitFlag = True
                        End If
                        If IsKeyPressed(Keys.Escape) Then
                            i = MaxIndex
                            ExitProgramFlag = True
                        End If
                    Next
                    ' Q takes precedence: if both Q and Escape were seen, QuitFlag sends control
                    ' to the cancel branch rather than to ExitProgram. Only a run that was not
                    ' stopped reaches the size report.
                    If Not ExitProgramFlag And Not QuitFlag Then
                        Sleep(900)
                        ' The message uses MarkedCount, the number of files that were marked,
                        ' whether or not each one was written.
                        MessageLabel.Text = CStr(MarkedCount) & " File(s) Processed."
                        Me.Update()
                        Sleep(900)
                        MessageLabel.Visible = False
                        ' The destination folder is measured as a whole after all writes. For
                        ' example, 5,000,000 bytes marked and a folder of 3,200,000 bytes give
                        ' "[An Overall Saving Of " followed by FormatBytes of 1,800,000 and "]".
                        ProcessedFileSizeCount = GetFolderSize(DestinationFolder, True)
                        If ProcessedFileSizeCount = FileSizeCount Then
                            ProcessingReport = "[No Size Change]"
                        ElseIf ProcessedFileSizeCount > FileSizeCount Then
                            ProcessingReport = "[An Overall Increase Of " & FormatBytes(ProcessedFileSizeCount - FileSizeCount) & "]"
                        Else
                            ProcessingReport = "[An Overall Saving Of " & FormatBytes(FileSizeCount - ProcessedFileSizeCount) & "]"
                        End If
                        Cursor.Current = Cursors.Default
                        Me.UseWaitCursor = False
                        ' ProcessingReport is set before the report dialog is created. OK on that
                        ' dialog closes the current image and reopens the viewer on the
                        ' destination folder.
                        ReportDialog = New ProcessingReportDialog()
                        ReportDialog.BackColor = BackColor
                        Conf = CInt(ReportDialog.ShowDialog())
                        ReportDialog.Dispose()
                        If Conf = DialogResult.OK Then
                            FormImageClose()
                            ' TrimEnd removes the separator appended earlier, so RootPath has the
                            ' same form as when DestinationFolder was built.
                            RootPath = DestinationFolder.TrimEnd(Path.DirectorySeparatorChar)
                            ' A three-character extension pattern also matches longer extensions,
                            ' so "*.tif" picks up ".tiff" as well. With no match the file name is
                            ' empty, and ProcessInitialFile opens nothing. In Copy mode the pattern
                            ' still uses ProcessingFiletype.
                            FilteredFiles = GetFolderFiles(RootPath, "*" & ProcessingFiletype)
                            CurrentFile = If(FilteredFiles.Length > 0, FilteredFiles(0), "")
                            ' The working directory moves to the new folder, which is what
                            ' relative paths resolve against, such as the FileInfo lookup at the
                            ' start of this method.
                            Directory.SetCurrentDirectory(RootPath)
                            ProcessInitialFile()
                        End If
                    ElseIf QuitFlag Then
                        ' Files written before Q was seen stay in the destination folder; only the
                        ' status message and the cursor are reset.
                        MessageLabel.Text = "Processing Cancelled."
                        Me.Update()
                        Sleep(1500)
                        MessageLabel.Visible = False
                        Cursor.Current = Cursors.Default
                        Me.UseWaitCursor = False
                    Else
                        ' Escape during processing leaves the program once the loop has ended.
                        ExitProgram()
                    End If
                End If
            Else
                MsgBox("You need to select some file(s) first before you can process them!" & vbCrLf & "Use the Plus and Minus keys on the keyboard to select/deselect files.", MsgBoxStyle.OkOnly, "Picture Viewer Pro - Process Selected File(s)")
            End If
            ' UnlockTask runs on every registered path, whether or not files were marked and
            ' whether or not the dialog was confirmed.
            UnlockTask()
        Else
            ' Here the nag message is shown without the Cursor.Show and Cursor.Hide pair that the
            ' selection methods use.
            UnregisteredNagMsg()
        End If
    End Sub

    ''' <summary>
    ''' Shows the camera model stored in the displayed image's metadata for 1.5 seconds. It reads
    ''' ImagePictureBox.Image, so an image must be shown when it is called.
    ''' </summary>
    Private Sub ShowCameraModel()
        Dim TextEncoding As Encoding = Encoding.UTF8
        Dim ModelText As String = ""
        LockTask()
        For Each Item As PropertyItem In ImagePictureBox.Image.PropertyItems
            Try
                ' Tag 0x110 is the EXIF Model tag, and formatting Id as lowercase hex without
                ' padding gives "110". The value is decoded as UTF-8, and entries that are blank
                ' after trimming are skipped.
                If Item.Id.ToString("x") = "110" AndAlso Trim(TextEncoding.GetString(Item.Value)) <> "" Then
                    ' If more than one matching item exists, their texts are joined one after
                    ' another.
                    ModelText = ModelText & "Camera Model: " & TextEncoding.GetString(Item.Value)
                End If
            Catch ex As Exception
            End Try
        Next
        ' EXIF strings end in a null byte, which is stripped here so that it does not show in the
        ' label. A result that is empty after stripping falls back to a fixed notice.
        ModelText = Replace(ModelText, vbNullChar, "")
        If ModelText = "" Then
            ModelText = "Camera Model Not Stored In This Image"
        End If
        MessageLabel.Text = ModelText
        MessageLabel.Visible = True
        Me.Update()
        Sleep(1500)
        MessageLabel.Visible = False
        UnlockTask()
    End Sub

End Class
