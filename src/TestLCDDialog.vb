''' <summary>
''' Explains the dead pixel test before it starts. The callers run PixelTest only when this returns
''' DialogResult.OK.
''' </summary>
Public Class TestLCDDialog

    Private Sub TestLCDDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' FormOpacity is on a 0 to 10 scale, so 7 gives an opacity of 0.7.
        If MainForm.Transparency = True Then
            Me.Opacity = MainForm.FormOpacity / 10
        End If

        DescriptionLabel.Text = "This test helps you find dead or stuck pixels on your screen." & vbCrLf & vbCrLf & _
            "The whole screen is filled with one colour at a time: black, white, red, green and then blue. " & _
            "Look closely at each colour for any pixels that stay the wrong colour, such as a bright dot on black " & _
            "or a dark dot on white." & vbCrLf & vbCrLf & _
            "Click the mouse or press any key to move on to the next colour. The test ends after blue, " & _
            "or straight away if you press Escape." & vbCrLf & vbCrLf & _
            "Click ""Start"" to begin the test."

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
    Private Sub TestLCDDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select
    End Sub
End Class
