''' <summary>
''' Shows a calendar dialog that follows MainForm's transparency setting and closes on its button or
''' on any keystroke that produces a character.
''' </summary>
Public Class Calendar

    Private Sub Calendar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If MainForm.Transparency = True Then
            Opacity = (MainForm.FormOpacity / 10)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Calendar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Me.Close()
    End Sub
End Class
