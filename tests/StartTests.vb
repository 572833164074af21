Imports Picture_Viewer_Pro

Public Class StartTests

    <Fact>
    Public Sub StartShowsTheNagThenTheWindowWithTheSplash()
        Ui.Run(Sub()
                   Dim Window As MainForm = Picture_Viewer_Pro.My.MyProject.Forms.MainForm
                   Assert.StartsWith("Picture Viewer Pro [Unregistered!] - RAW File Format: ", Window.Text)
                   Assert.NotNull(Window.ImagePictureBox.Image)
                   Assert.True(Window.NotifyIcon1.Visible)
               End Sub)
    End Sub

End Class
