''' <summary>
''' Lets the user choose how the files marked in MainForm are processed (copy, greyscale or convert)
''' and in which image format, and passes both choices back through MainForm's shared ProcessingMode
''' and ProcessingFiletype fields. Loading shows the marked count and size and selects copy mode.
''' Each mode button resets which format radios are shown and checked, highlights itself and sets
''' ProcessingMode. OK turns the checked radio into an extension and, for non-copy modes, appends
''' the format name to the mode. Cancel and Escape clear both fields.
''' </summary>
Public Class ProcessingDialog
    Private PicturePrefix As String
    
    Private Sub ProcessingDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If MainForm.Transparency = True Then
            ' FormOpacity is divided by 10 to give a fraction, so a value of 8 gives an opacity of
            ' 0.8.
            Me.Opacity = MainForm.FormOpacity / 10

        End If

        ' The match is on this exact string, so any other reported version gets "My " and the note
        ' names the "My Pictures" folder.
        If MainForm.GetOSVersion = "Microsoft Windows Vista" Then
            PicturePrefix = ""
        Else
            PicturePrefix = "My "
        End If

        FileLabel.Text = "You have selected " & MainForm.MarkedCount & " " & MainForm.FilterMode & " file(s) for processing. [Size " & _
                MainForm.FormatBytes(MainForm.FileSizeCount) & "]"

        Label2.Text = "Note: Your processed file(s) will be stored in a folder called ""Picture Viewer Pro"", which you can" & vbCrLf & _
        "find inside your """ & PicturePrefix & "Pictures"" folder. This is always accessible from the Windows Start / Orb menu."


        ' Copy is the default mode, so it is selected on load, which also sets ProcessingMode to
        ' "Copy" before the user clicks anything.
        SelectCopyButton()

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        ' Each check runs on its own, so a later checked radio would overwrite an earlier one. If
        ' no radio is checked, ProcessingFiletype keeps whatever value it already had.
        If JpgRadio.Checked = True Then MainForm.ProcessingFiletype = ".jpg"
        If BmpRadio.Checked = True Then MainForm.ProcessingFiletype = ".bmp"
        If PngRadio.Checked = True Then MainForm.ProcessingFiletype = ".png"
        If TifRadio.Checked = True Then MainForm.ProcessingFiletype = ".tif"

        ' The format name is appended from the extension by dropping the dot and capitalising the
        ' first letter. For example, "Greyscale" with ".png" becomes "Greyscale" & " " & "P" &
        ' "ng" = "Greyscale Png". Copy mode is left as plain "Copy".
        If MainForm.ProcessingMode <> "Copy" Then
            MainForm.ProcessingMode = MainForm.ProcessingMode & " " & MainForm.ProcessingFiletype.Substring(1, 1).ToUpper & MainForm.ProcessingFiletype.Substring(2)

        End If

        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Emptying both fields is how MainForm learns that nothing was chosen, on top of the
        ' Cancel dialog result.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        MainForm.ProcessingMode = ""
        MainForm.ProcessingFiletype = ""
        Me.Close()

    End Sub

    Private Sub ProcessingDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape repeats the Cancel button's steps exactly.
        Select Case e.KeyCode
            Case Keys.Escape
                DialogResult = System.Windows.Forms.DialogResult.Cancel
                MainForm.ProcessingMode = ""
                MainForm.ProcessingFiletype = ""
                Me.Close()
        End Select

    End Sub

    Private Sub CopyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyButton.Click
        SelectCopyButton()

    End Sub

    ''' <summary>
    ''' Copy keeps the source format, so only the radio matching FilterMode is shown and checked. A
    ''' FilterMode other than these four leaves the radios as they were.
    ''' </summary>
    Private Sub SelectCopyButton()
        Select Case MainForm.FilterMode
            Case "JPG"
                JpgRadio.Checked = True
                BmpRadio.Checked = False
                PngRadio.Checked = False
                TifRadio.Checked = False
                JpgRadio.Visible = True
                BmpRadio.Visible = False
                PngRadio.Visible = False
                TifRadio.Visible = False
            Case "TIF"
                JpgRadio.Checked = False
                BmpRadio.Checked = False
                PngRadio.Checked = False
                TifRadio.Checked = True
                JpgRadio.Visible = False
                BmpRadio.Visible = False
                PngRadio.Visible = False
                TifRadio.Visible = True
            Case "PNG"
                JpgRadio.Checked = False
                BmpRadio.Checked = False
                PngRadio.Checked = True
                TifRadio.Checked = False
                JpgRadio.Visible = False
                BmpRadio.Visible = False
                PngRadio.Visible = True
                TifRadio.Visible = False
            Case "BMP"
                JpgRadio.Checked = False
                BmpRadio.Checked = True
                PngRadio.Checked = False
                TifRadio.Checked = False
                JpgRadio.Visible = False
                BmpRadio.Visible = True
                PngRadio.Visible = False
                TifRadio.Visible = False
        End Select


        ' Gold marks the active mode button, and the other two are reset to white.
        CopyButton.BackColor = Drawing.Color.Gold
        GreyscaleButton.BackColor = Drawing.Color.White
        ConvertButton.BackColor = Drawing.Color.White

        DescriptionTextbox.Text = "This is the default choice." & vbCrLf & _
                "It copies your selected file(s) but does not alter them in any way." & vbCrLf & _
                "The file format therefore, always remains the same as the original."

        MainForm.ProcessingMode = "Copy"
        ' Update repaints the dialog straight away, so the new radios, colours and text show at
        ' once.
        Me.Update()

    End Sub

    Private Sub GreyscaleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GreyscaleButton.Click
        ' Greyscale offers all four formats and starts on BMP.
        JpgRadio.Checked = False
        BmpRadio.Checked = True
        PngRadio.Checked = False
        TifRadio.Checked = False

        JpgRadio.Visible = True
        BmpRadio.Visible = True
        PngRadio.Visible = True
        TifRadio.Visible = True

        CopyButton.BackColor = Drawing.Color.White
        GreyscaleButton.BackColor = Drawing.Color.Gold
        ConvertButton.BackColor = Drawing.Color.White

        DescriptionTextbox.Text = "This converts your file(s) to greyscale using a high quality algorithm." & vbCrLf & _
                "Choose either BMP or TIF format for high quality. JPG format produces a low quality version." & vbCrLf & _
                "BMP format produces a larger file but preserves the exact detail and quality of the original."

        ' On OK this becomes, for example, "Greyscale Bmp".
        MainForm.ProcessingMode = "Greyscale"
        Me.Update()

    End Sub

    Private Sub ConvertButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConvertButton.Click
        ' Convert offers all four formats and starts on JPG.
        JpgRadio.Checked = True
        BmpRadio.Checked = False
        PngRadio.Checked = False
        TifRadio.Checked = False

        JpgRadio.Visible = True
        BmpRadio.Visible = True
        PngRadio.Visible = True
        TifRadio.Visible = True

        CopyButton.BackColor = Drawing.Color.White
        GreyscaleButton.BackColor = Drawing.Color.White
        ConvertButton.BackColor = Drawing.Color.Gold

        DescriptionTextbox.Text = "This converts and resaves your original file(s) into a (usually) different file format." & vbCrLf & _
                "Use JPG format to generate reduced file size versions of the original file(s) eg. for emailing." & vbCrLf & _
                "Note: Some quality is generally lost here, so always keep your original file(s) as well."

        ' On OK this becomes, for example, "Converted Jpg".
        MainForm.ProcessingMode = "Converted"
        Me.Update()

    End Sub

End Class
