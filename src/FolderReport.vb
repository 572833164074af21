''' <summary>
''' Builds a summary of the folder currently open in MainForm when the dialog loads, reading
''' MainForm's shared state and rewriting its selection counters. The main label shows the filetype
''' lock, RAW count and, unless selection features are off, the number and total size of marked
''' files. Separate labels then receive JPG, BMP, PNG and TIF counts queried from the folder. OK
''' closes with DialogResult.OK and Escape with Cancel.
''' </summary>
Public Class FolderReport

    Private Sub FolderReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set Transparency
        If MainForm.Transparency Then
            ' Opacity runs from 0 to 1, so the stored setting is divided by ten; a setting of 8
            ' gives 0.8.
            Me.Opacity = MainForm.FormOpacity / 10
        End If

        Dim TotalFiles As String()

        'Display Folder Name
        FolderLabel.Text = "'" & MainForm.RootPath & "'"

        'Display Folder Contents
        Dim ReportText As String = "Current Folder:" & vbNewLine & vbNewLine & vbNewLine & vbNewLine
        ' These type lines carry no counts; JPGLabel and the other per-type labels, filled below,
        ' supply them.
        ReportText = ReportText & "JPG:" & vbNewLine & "BMP:" & vbNewLine & "PNG:" & vbNewLine & "TIF:" & vbNewLine & vbNewLine
        ReportText = ReportText & "Current Filetype Lock: (*." & MainForm.FilterMode & ")" & vbNewLine & vbNewLine
        ReportText = ReportText & "Total RAW Files Located: " & MainForm.RawFiles.Length & vbNewLine & vbNewLine

        'Output File Selection Status - If File Selection Features Are Enabled
        If MainForm.DisableSelectionFeatures = True Then
            ReportText = ReportText & "(File Selection Features Are Currently Disabled)"
        Else
            ' Both counters live on MainForm and are reset first, so reopening the report recounts
            ' instead of adding to earlier totals.
            MainForm.MarkedCount = 0
            MainForm.FileSizeCount = 0
            ' The bound is inclusive, so StatusArray and FilteredFiles must each hold at least
            ' MaxIndex + 1 entries.
            For iCount = 0 To MainForm.MaxIndex
                If MainForm.StatusArray(iCount) = True Then
                    MainForm.MarkedCount += 1

                    Dim FI As New IO.FileInfo(IO.Path.GetFileName(MainForm.FilteredFiles(iCount)))

                    MainForm.FileSizeCount += FI.Length
                End If
            Next
            ReportText = ReportText & "Amount Of Files Currently Selected: " & MainForm.MarkedCount & vbNewLine & vbNewLine
            ReportText = ReportText & "Size Of Files Currently Selected: " & MainForm.FormatBytes(MainForm.FileSizeCount)
        End If

        ReportLabel.Text = ReportText

        ' TotalFiles is reused for every query; only its length is shown.
        TotalFiles = MainForm.GetFolderFiles(MainForm.RootPath, "*.JPG")
        JPGLabel.Text = TotalFiles.Length & " File(s)"

        TotalFiles = MainForm.GetFolderFiles(MainForm.RootPath, "*.BMP")
        BMPLabel.Text = TotalFiles.Length & " File(s)"

        TotalFiles = MainForm.GetFolderFiles(MainForm.RootPath, "*.PNG")
        PNGLabel.Text = TotalFiles.Length & " File(s)"

        TotalFiles = MainForm.GetFolderFiles(MainForm.RootPath, "*.TIF")
        TIFLabel.Text = TotalFiles.Length & " File(s)"

        Me.Update()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FolderReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
        End Select
    End Sub
End Class
