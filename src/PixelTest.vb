''' <summary>
''' The LCD dead pixel test. The whole primary screen is filled with one solid colour at a time;
''' a mouse click or any key moves on to the next colour, the window closes after the last one,
''' and Escape closes it at once.
''' </summary>
Public Class PixelTest

    ' The order matches the description in TestLCDDialog.
    Private TestColours() As Color = {Color.Black, Color.White, Color.Red, Color.Green, Color.Blue}
    Private ColourIndex As Integer = 0

    ''' <summary>
    ''' Transparency is not applied here, because a see-through window would not show a solid
    ''' colour.
    ''' </summary>
    Private Sub PixelTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' StartPosition is Manual, so these bounds are kept when the window is shown.
        Me.Bounds = Screen.PrimaryScreen.Bounds
        ColourIndex = 0
        Me.BackColor = TestColours(ColourIndex)
    End Sub

    ''' <summary>
    ''' Moves on to the next colour, or closes the window after the last one.
    ''' </summary>
    Private Sub NextColour()
        ColourIndex += 1
        If ColourIndex > TestColours.GetUpperBound(0) Then
            Me.Close()
        Else
            Me.BackColor = TestColours(ColourIndex)
            Me.Update()
        End If
    End Sub

    Private Sub PixelTest_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        NextColour()
    End Sub

    Private Sub PixelTest_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
            Case Else
                NextColour()
        End Select
    End Sub
End Class
