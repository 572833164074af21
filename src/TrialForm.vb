''' <summary>
''' Shown at every start while the copy is unregistered. OK carries on in trial mode; Cancel (the
''' Exit button, Escape or closing the window) returns 2, which makes the caller exit the program.
''' Nothing is registered or written here.
''' </summary>
Public Class TrialForm

    Private Sub TrialForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' FormOpacity is on a 0 to 10 scale, so 7 gives an opacity of 0.7.
        If MainForm.Transparency = True Then
            Me.Opacity = MainForm.FormOpacity / 10
        End If

        ' The list follows every feature that checks RegisteredVersion and shows the nag message
        ' otherwise, using the names from the menus.
        Label1.Text = "This copy of Picture Viewer Pro has not been registered yet." & vbCrLf & vbCrLf & _
            "The following features are only available to registered users:" & vbCrLf & vbCrLf & _
            "   - Drag and drop (opening a file by dropping it onto the window)" & vbCrLf & _
            "   - Select / Deselect File and Select / Deselect All Files" & vbCrLf & _
            "   - Process Selected File(s)" & vbCrLf & _
            "   - Display Mode: Greyscale" & vbCrLf & _
            "   - Set Image As Wallpaper" & vbCrLf & _
            "   - Show File Exif Info" & vbCrLf & _
            "   - Show Folder Report" & vbCrLf & _
            "   - Fullsize Zoom [1:1]" & vbCrLf & _
            "   - 'Year At A Glance' Calendar" & vbCrLf & _
            "   - LCD Dead Pixel Test" & vbCrLf & vbCrLf & _
            "Everything else works as normal in trial mode." & vbCrLf & vbCrLf & _
            "Click ""Continue Trial"" to carry on, or ""Exit"" to close the program."

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' KeyPreview lets the form see Escape even while a button has focus. Escape counts as Exit.
    ''' </summary>
    Private Sub TrialForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select
    End Sub
End Class
