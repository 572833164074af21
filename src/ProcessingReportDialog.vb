''' <summary>
''' Shown when processing has finished. OK (Yes) tells the caller to open the folder of processed
''' files; Cancel (No, or Escape) stays where the user is.
''' </summary>
Public Class ProcessingReportDialog

    Private Sub ProcessingReportDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' FormOpacity is on a 0 to 10 scale, so 7 gives an opacity of 0.7.
        If MainForm.Transparency = True Then
            Me.Opacity = MainForm.FormOpacity / 10
        End If

        ' ProcessingReport is set by the caller just before this dialog opens, for example
        ' "[An Overall Saving Of 2.86 MB]".
        ReportLabel.Text = MainForm.MarkedCount & " File(s) Processed." & vbCrLf & MainForm.ProcessingReport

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
    ''' KeyPreview lets the form see Escape even while a button has focus.
    ''' </summary>
    Private Sub ProcessingReportDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select
    End Sub
End Class
