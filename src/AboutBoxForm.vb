''' <summary>
''' Fills an about dialog on load from the application's version numbers and from shared values on
''' MainForm: build time, operating system, video mode, RAW format description and registration
''' data. MainForm also supplies the transparency setting and a counter that is raised on each load,
''' so the count carries across openings. The OK button and the Escape key both close the dialog.
''' </summary>
Public Class AboutBoxForm
    Private ReleaseType As String = ""
    Private Sub AboutBoxForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If MainForm.Transparency = True Then
            ' FormOpacity is on a tenths scale, so a setting of 8 gives an opacity of 0.8.
            Opacity = (MainForm.FormOpacity / 10)
        End If

        Me.Update()


        ' A missing or unplayable sound must not stop the dialog from opening, so any error from
        ' the audio call is discarded.
        Try
            My.Computer.Audio.Play(My.Resources.Camera, AudioPlayMode.Background)
        Catch ex As Exception

        End Try

        ' RegName holds the unregistered marker text unless a registration is on record; the
        ' registered branch swaps the upgrade notice for the name, date and serial.
        If MainForm.RegName = "Unregistered!" Then
            TextBox1.Text = "Picture Viewer Pro v" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " (" & ReleaseType & "Build " & My.Application.Info.Version.Revision & ")" & vbCrLf & "Compiled: " & MainForm.BuildTime & vbCrLf & vbCrLf & _
            "Running On " & MainForm.GetOSVersion() & _
            vbCrLf & vbCrLf & MainForm.VideoMode & vbCrLf & "RAW File Format: " & MainForm.RAWFileFormatDesc & vbCrLf & vbCrLf & "This Program Is Currently Unregistered!" & vbCrLf & vbCrLf & "(Registering Gives Access To All Features!)"
            TextBox2.Text = "Support: www.support.example" & vbCrLf & "Publisher: www.publisher.example" & vbCrLf & vbCrLf & "Built with Microsoft .NET v2.0 Technology" & vbCrLf & vbCrLf & "(C)2006 - 2008 Sample Publisher"
        Else
            ' ReleaseType stays empty, so the revision follows the parenthesis directly, e.g.
            ' revision 7 gives "(Build 7)".
            TextBox1.Text = "Picture Viewer Pro v" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " (" & ReleaseType & "Build " & My.Application.Info.Version.Revision & ")" & vbCrLf & "Compiled: " & MainForm.BuildTime & vbCrLf & vbCrLf & _
            "Running On " & MainForm.GetOSVersion() & _
            vbCrLf & vbCrLf & MainForm.VideoMode & vbCrLf & "RAW File Format: " & MainForm.RAWFileFormatDesc & vbCrLf & vbCrLf & "Registered To: " & MainForm.RegName & vbCrLf & "Date Of Registration: " & MainForm.RegDate & vbCrLf & "Your Serial Number Is: " & MainForm.RegSerial
            TextBox2.Text = "Support: www.support.example" & vbCrLf & "Publisher: www.publisher.example" & vbCrLf & vbCrLf & "Built with Microsoft .NET v2.0 Technology" & vbCrLf & vbCrLf & "(C)2006 - 2008 Sample Publisher"
        End If

        MainForm.VersionInfoCounter = MainForm.VersionInfoCounter + 1

        ' The test is for equality, so the author notice shows on exactly the sixth load; later
        ' loads push the counter past 6 and skip it.
        If MainForm.VersionInfoCounter = 6 Then
            MessageBox.Show("This program was written by Jane Doe (C)2006 - 2008.", "Author Information:")
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub AboutBoxForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub
End Class
