Imports Microsoft.Office.Interop

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Menu items that do the same job share one handler through a multi-item Handles clause, so
    ''' either MenuItem13 or MenuItem31 runs OpenInitialFile; the same pattern repeats below.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click, MenuItem31.Click
        OpenInitialFile()
    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click, MenuItem32.Click
        FormImageClose()
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click, MenuItem28.Click
        ExitProgram()
    End Sub

    Private Sub MenuItem85_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem85.Click
        ' While DisableSelectionFeatures is True, this and the next four selection handlers do
        ' nothing at all, so the guard must be cleared before any selection command can work.
        If Not DisableSelectionFeatures Then SelectFile()
    End Sub

    Private Sub MenuItem86_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem86.Click
        If Not DisableSelectionFeatures Then SelectAllFiles()
    End Sub

    Private Sub MenuItem87_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem87.Click
        If Not DisableSelectionFeatures Then DeselectFile()
    End Sub

    Private Sub MenuItem88_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem88.Click
        If Not DisableSelectionFeatures Then DeselectAllFiles()
    End Sub

    Private Sub MenuItem89_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem89.Click
        If Not DisableSelectionFeatures Then ProcessSelectedFiles()
    End Sub

    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click
        FullScreenMode()
    End Sub

    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        SlideShowMode()
    End Sub

    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        ' The flag is raised only while FullScreenMode runs and is lowered straight after, so
        ' FullScreenMode can read it to tell this entry from a plain fullscreen request made by
        ' MenuItem20 or elsewhere.
        FullScreenSSMode = True
        FullScreenMode()
        FullScreenSSMode = False
    End Sub

    Private Sub MenuItem122_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem122.Click, MenuItem121.Click
        ' Hide keeps the form and its state alive, so MenuItem34 can bring back the same window.
        Hide()
    End Sub

    Private Sub MenuItem34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem34.Click
        ' Setting WindowState to Normal after Show makes sure a window that was minimised does not
        ' come back still minimised.
        Show()
        WindowState = FormWindowState.Normal
    End Sub

    Private Sub MenuItem65_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem65.Click, MenuItem66.Click, MenuItem67.Click, MenuItem68.Click, MenuItem69.Click, MenuItem70.Click, MenuItem71.Click, MenuItem72.Click, MenuItem73.Click, MenuItem74.Click, MenuItem75.Click, MenuItem76.Click, MenuItem77.Click, MenuItem78.Click, MenuItem79.Click
        ' Fifteen items share this handler, and the clicked item's position in the array from
        ' RAWFormatMenuItems is the format number passed on, so the third item gives 2; the array
        ' order must match the format numbering, and an item missing from the array gives -1.
        ChangeRAWFileFormat(Array.IndexOf(RAWFormatMenuItems(), sender))
    End Sub

    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        ToggleFullscreenInfoBars()
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        ' The four font size handlers pass 0 to 3 in menu order: MenuItem18, 23, 24 and then 96.
        SelectInfoBarsFontSizeAndMsg(0)
    End Sub

    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem23.Click
        SelectInfoBarsFontSizeAndMsg(1)
    End Sub

    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        SelectInfoBarsFontSizeAndMsg(2)
    End Sub

    Private Sub MenuItem96_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem96.Click
        SelectInfoBarsFontSizeAndMsg(3)
    End Sub

    ''' <summary>
    ''' Fullscreen may have changed LockedAspectRatio with the A key, so the ticks are set afresh.
    ''' </summary>
    Private Sub MenuItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem26.Click
        ' The two ticks are always set opposite each other, so exactly one of the pair shows as
        ' chosen.
        MenuItem99.Checked = LockedAspectRatio
        MenuItem100.Checked = Not LockedAspectRatio
    End Sub

    Private Sub MenuItem99_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem99.Click
        ' MenuItem99 and MenuItem100 act as a pair over the one LockedAspectRatio flag: each
        ' toggles only when the flag differs from its own choice, so clicking the option already
        ' chosen changes nothing.
        If Not LockedAspectRatio Then ToggleAspectRatio()
    End Sub

    Private Sub MenuItem100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem100.Click
        If LockedAspectRatio Then ToggleAspectRatio()
    End Sub

    Private Sub MenuItem97_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem97.Click
        ToggleAutoExpandSmall()
    End Sub

    Private Sub MenuItem102_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem102.Click
        ToggleTransparencyModeAndMsg()
    End Sub

    Private Sub MenuItem50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem50.Click, MenuItem105.Click, MenuItem106.Click, MenuItem107.Click, MenuItem108.Click, MenuItem109.Click, MenuItem110.Click, MenuItem111.Click, MenuItem112.Click, MenuItem113.Click, MenuItem114.Click
        ' As with the RAW formats, the clicked item's position in the array from
        ' TransparencyLevelMenuItems is the level passed on, giving 0 to 10 for eleven items when
        ' the array lists them in order.
        SetTransparencyLevel(Array.IndexOf(TransparencyLevelMenuItems(), sender))
    End Sub

    Private Sub MenuItem127_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem127.Click
        SelectDateFormat(True)
        ' The choice is stored under DateFormat as "UK" when SelectDateFormat gets True, and
        ' MenuItem128 stores "US" when it gets False.
        CurrentRegistry.SetString(CurrentRegKey, RegNameEntry, "DateFormat", "UK")
    End Sub

    Private Sub MenuItem128_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem128.Click
        SelectDateFormat(False)
        CurrentRegistry.SetString(CurrentRegKey, RegNameEntry, "DateFormat", "US")
    End Sub

    Private Sub MenuItem82_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem82.Click, MenuItem58.Click, MenuItem59.Click, MenuItem54.Click, MenuItem55.Click, MenuItem60.Click, MenuItem61.Click, MenuItem62.Click, MenuItem94.Click, MenuItem115.Click
        ' Adding 1 numbers the schemes from 1, so the first item in the array from SchemeMenuItems
        ' selects scheme 1 and the tenth selects 10; an item missing from the array would give 0.
        SelectColourSchemeAndMsg(Array.IndexOf(SchemeMenuItems(), sender) + 1)
    End Sub

    Private Sub MenuItem37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem37.Click
        MailImage()
    End Sub

    ''' <summary>
    ''' The toolbar button and MenuItem43 start the same RAW sync.
    ''' </summary>
    Private Sub SyncButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SyncButton.Click, MenuItem43.Click
        RAWSync()
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        DeleteImages()
    End Sub

    Private Sub DeleteRawCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRawCheckBox.CheckedChanged
        ' The field follows the check box on every change, so code that reads DeleteRawStatus gets
        ' the box's current state without touching the control.
        DeleteRawStatus = DeleteRawCheckBox.Checked
    End Sub

    ''' <summary>
    ''' Explorer opens an address in the browser, as it opens a folder for ExploreFolder.
    ''' </summary>
    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        ' The doubled quotes put quotation marks around the address inside the argument string
        ' handed to explorer.exe.
        Process.Start("explorer.exe", """http://www.support.example""")
    End Sub

    Private Sub MenuItem130_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem130.Click
        ' Opened the same way as MenuItem25, through explorer.exe with a quoted address.
        Process.Start("explorer.exe", """http://www.product-updates.example""")
    End Sub

    Private Sub MenuItem116_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem116.Click
        ' NewMail is shared with MailImage; here only the recipient is filled in, and Display
        ' leaves the message open for the user to write and send.
        Dim Mail As Outlook._MailItem = NewMail()
        Mail.To = "support@support.example"
        Mail.Display()
    End Sub

    Private Sub MenuItem45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem45.Click
        ShowKeyControls()
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click, MenuItem29.Click
        ' Both MenuItem10 and MenuItem29 show the same version information.
        ShowVersionInfo()
    End Sub

End Class
