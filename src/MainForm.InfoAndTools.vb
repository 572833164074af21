' Reads EXIF metadata from the displayed image into readable text, sets the current file as
' desktop wallpaper in a chosen style, opens modal tool forms (folder report, calendar, about box,
' pixel test, 1:1 zoom), and routes menu clicks, mouse buttons and the wheel to these actions.
' Most actions put a short status in MessageLabel, force a repaint, pause, then hide it, and many
' run between LockTask and UnlockTask. The mouse handlers do nothing unless Unlocked is true.
' WallpaperStyle (0 centred, 1 tiled, 2 stretched) is shared state that ChangeWallpaper reads and
' that three checked menu items mirror. Several features run only when RegisteredVersion is true
' and otherwise call UnregisteredNagMsg.
Imports System.Drawing.Imaging
Imports System.IO


Partial Public Class MainForm : Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows only the original shot date tag (9003) of the displayed image as a transient label
    ''' rather than a dialog. The date is put into day/month or month/day order and a 12-hour clock.
    ''' Every other property item is ignored, and when nothing yields text a fallback message is
    ''' shown instead.
    ''' </summary>
    Private Sub ShowShotTakenInfo()

        Dim Encoding As System.Text.Encoding = System.Text.Encoding.UTF8
        Dim EXIFstr, EXIFstrDate As String
        Dim EXIFTimeInt As Integer
        EXIFstr = ""
        ' LockTask is taken before any tag is read and is released only after the label has been
        ' hidden again.
        LockTask()

        Dim Exif As PropertyItem
        For Each Exif In ImagePictureBox.Image.PropertyItems
            Try
                ' Ids are compared as lowercase hex with no padding, because Id.ToString("x")
                ' turns 0x9003 into "9003" and 0x010E into "10e".
                Select Case Exif.Id.ToString("x")

                    Case "9003" 'Shot Taken
                        ' The bytes are decoded as UTF-8, including the trailing null terminator,
                        ' which is stripped only after the loop. A blank value adds nothing.
                        If Trim(Encoding.GetString(Exif.Value)) <> "" Then
                            EXIFstrDate = Encoding.GetString(Exif.Value)
                            If UKDateFormat Then
                                ' For "2004:01:26 17:25:05" UK order builds "26/01/2004 At
                                ' 17:25:05". Characters 0-9 hold the date, " At" fills 10-12, and
                                ' Substring(10) keeps the space before the time. US order gives
                                ' "01/26/2004 At 17:25:05" instead.
                                EXIFstrDate = EXIFstrDate.Substring(8, 2) & "/" & EXIFstrDate.Substring(5, 2) & "/" & EXIFstrDate.Substring(0, 4) & " At" & EXIFstrDate.Substring(10)
                            Else
                                EXIFstrDate = EXIFstrDate.Substring(5, 2) & "/" & EXIFstrDate.Substring(8, 2) & "/" & EXIFstrDate.Substring(0, 4) & " At" & EXIFstrDate.Substring(10)
                            End If
                            ' In both orders the date plus " At " is 14 characters, so the hour
                            ' always starts at index 14. A value too short for these Substring
                            ' calls, or one with non-digit hours, throws, and the empty Catch
                            ' skips the tag.
                            EXIFTimeInt = Convert.ToInt32(EXIFstrDate.Substring(14, 2))

                            ' Converts the hour to a 12-hour clock: 17 becomes 5 with PM, 12 stays
                            ' 12 with PM, and 0 becomes 12 with AM. Because the integer is
                            ' concatenated, the leading zero is lost, so the example ends as
                            ' "26/01/2004 At 5:25:05 PM" once the null is removed.
                            If EXIFTimeInt >= 12 Then
                                If EXIFTimeInt > 12 Then
                                    EXIFTimeInt = EXIFTimeInt - 12
                                End If
                                EXIFstrDate = EXIFstrDate.Substring(0, 14) & EXIFTimeInt & EXIFstrDate.Substring(16) & " PM"
                            Else
                                If EXIFTimeInt = 0 Then EXIFTimeInt = 12
                                EXIFstrDate = EXIFstrDate.Substring(0, 14) & EXIFTimeInt & EXIFstrDate.Substring(16) & " AM"
                            End If
                            ' If the image holds more than one such tag, their texts are joined
                            ' with no separator.
                            EXIFstr &= "Shot Taken: " & EXIFstrDate
                        End If
                End Select
            Catch
            End Try
        Next

        'Avoid displaying characters for null values
        EXIFstr = Replace(EXIFstr, vbNullChar, "")

        If EXIFstr = "" Then
            EXIFstr = "No Shot Taken Info Stored In This Image"
        End If
        MessageLabel.Text = EXIFstr
        MessageLabel.Visible = True

        ' The form is repainted at once so that the label is visible during the pause that
        ' follows. The pause holds the UI thread for about 3.5 seconds.
        Me.Update()
        Sleep(3500)
        MessageLabel.Visible = False
        UnlockTask()
    End Sub

    ''' <summary>
    ''' Applies CurrentFile as the desktop wallpaper in the style held in WallpaperStyle, with a
    ''' wait cursor and a status label shown while the change runs.
    ''' </summary>
    Private Sub ChangeWallpaper()
        If RegisteredVersion Then
            Cursor.Current = Cursors.WaitCursor
            Me.UseWaitCursor = True
            MessageLabel.Text = "Setting As Wallpaper"
            MessageLabel.Visible = True

            LockTask()

            ' WallpaperStyle values 0, 1 and 2 map to Centered, Tiled and Stretched. Any other
            ' value matches no case, so the wallpaper is left unchanged while the rest of the
            ' method still runs. GreyScaleMode is passed along with the style.
            Select Case WallpaperStyle
                Case 0
                    CurrentWallPaper.Change(MainForm.CurrentFile, Wallpaper.WallpaperStyle.Centered, GreyScaleMode)
                Case 1
                    CurrentWallPaper.Change(MainForm.CurrentFile, Wallpaper.WallpaperStyle.Tiled, GreyScaleMode)
                Case 2
                    CurrentWallPaper.Change(MainForm.CurrentFile, Wallpaper.WallpaperStyle.Stretched, GreyScaleMode)
            End Select

            MessageLabel.Visible = False
            Cursor.Current = Cursors.Default
            Me.UseWaitCursor = False

            ' The form is made fully transparent and kept that way for about 3.8 seconds. Its
            ' opacity is then restored through EnableTransparencyMode or DisableTransparencyMode,
            ' chosen by Transparency, rather than being set back directly here.
            Opacity = 0.0
            Me.Update()
            Sleep(3800)
            If Transparency Then
                Call EnableTransparencyMode()
            Else
                Call DisableTransparencyMode()
            End If
            UnlockTask()
        Else
            UnregisteredNagMsg()
        End If
    End Sub

    ''' <summary>
    ''' MenuItem47, MenuItem48 and MenuItem49 select the centred, tiled and stretched styles, and
    ''' each one also announces the choice.
    ''' </summary>
    Private Sub MenuItem47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem47.Click
        WallpaperStyleCentredAndMsg()
    End Sub

    Private Sub MenuItem48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem48.Click
        WallpaperStyleTiledAndMsg()
    End Sub

    Private Sub MenuItem49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem49.Click
        WallpaperStyleStretchedAndMsg()
    End Sub

    ''' <summary>
    ''' The three setters keep WallpaperStyle and the check marks of MenuItem47 to MenuItem49 in
    ''' step, with exactly one item checked. They show no message themselves.
    ''' </summary>
    Private Sub WallpaperStyleCentred()
        WallpaperStyle = 0
        MenuItem47.Checked = True
        MenuItem48.Checked = False
        MenuItem49.Checked = False
    End Sub

    Private Sub WallpaperStyleTiled()
        WallpaperStyle = 1
        MenuItem47.Checked = False
        MenuItem48.Checked = True
        MenuItem49.Checked = False
    End Sub

    Private Sub WallpaperStyleStretched()
        WallpaperStyle = 2
        MenuItem47.Checked = False
        MenuItem48.Checked = False
        MenuItem49.Checked = True
    End Sub

    ''' <summary>
    ''' Each variant ending in AndMsg sets the style, then shows its name for about 0.9 seconds
    ''' between LockTask and UnlockTask.
    ''' </summary>
    Private Sub WallpaperStyleCentredAndMsg()
        WallpaperStyleCentred()
        MessageLabel.Text = "Wallpaper Style: Centred"
        MessageLabel.Visible = True

        LockTask()
        Sleep(900)
        MessageLabel.Visible = False
        UnlockTask()
    End Sub

    Private Sub WallpaperStyleTiledAndMsg()
        WallpaperStyleTiled()
        MessageLabel.Text = "Wallpaper Style: Tiled"
        MessageLabel.Visible = True

        LockTask()
        Sleep(900)
        MessageLabel.Visible = False
        UnlockTask()
    End Sub

    Private Sub WallpaperStyleStretchedAndMsg()
        WallpaperStyleStretched()
        MessageLabel.Text = "Wallpaper Style: Stretched"
        MessageLabel.Visible = True

        LockTask()
        Sleep(900)
        MessageLabel.Visible = False
        UnlockTask()
    End Sub

    ''' <summary>
    ''' Steps through 0, 1 and 2 and wraps around: from 2 the increment gives 3, which is reset to
    ''' 0, so Stretched is followed by Centred. The chosen AndMsg method assigns the same value
    ''' again and updates the check marks.
    ''' </summary>
    Private Sub CycleWallpaperStyle()
        WallpaperStyle = WallpaperStyle + 1
        If WallpaperStyle = 3 Then
            WallpaperStyle = 0
        End If
        Select Case WallpaperStyle
            Case 0
                WallpaperStyleCentredAndMsg()
            Case 1
                WallpaperStyleTiledAndMsg()
            Case 2
                WallpaperStyleStretchedAndMsg()
        End Select
    End Sub

    Private Sub MenuItem51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem51.Click
        ChangeWallpaper()
    End Sub

    ''' <summary>
    ''' The method is Shared, so it has no Me, and the back colour comes from the default instance
    ''' My.Forms.MainForm. The dialog is disposed as soon as ShowDialog returns, because a form
    ''' shown modally is not disposed when it closes.
    ''' </summary>
    Public Shared Sub ShowFolderReport()
        If RegisteredVersion Then
            Dim FolderReportForm As New FolderReport
            FolderReportForm.BackColor = My.Forms.MainForm.BackColor
            FolderReportForm.ShowDialog()
            FolderReportForm.Dispose()
        Else
            UnregisteredNagMsg()
        End If
    End Sub


    ''' <summary>
    ''' Builds one block of text from selected EXIF tags and shows it in a message box. Most tags
    ''' append a tab-aligned line as they are met, so the lines follow the image's property order.
    ''' The image size is placed first. Software and description are held aside and appended last,
    ''' and for each only the last such tag seen is kept.
    ''' </summary>
    Private Sub ShowExifInfo()

        Dim Encoding As System.Text.Encoding = System.Text.Encoding.UTF8
        Dim EXIFstr, EXIFShutterStr, EXIFVStr, EXIFMediaDescriptionStr As String
        Dim EXIFTimeInt, EXIFHeight, EXIFWidth As Integer
        Dim EXIFSoftwareStr As String

        EXIFstr = ""
        EXIFMediaDescriptionStr = ""
        EXIFSoftwareStr = ""

        'Note The Property Item ID Of Focal Length Is:	920a
        'Note The Property Item ID Of Aperture Is:		829d

        If RegisteredVersion Then

            Dim Exif As PropertyItem
            For Each Exif In ImagePictureBox.Image.PropertyItems
                Try
                    ' Tags not listed here are ignored. Any exception from a short or malformed
                    ' value is swallowed by the empty Catch, and only that tag is left out.
                    Select Case Exif.Id.ToString("x")

                        Case "10e" 'Image Name
                            ' Nulls are removed and whitespace trimmed before the blank test, so a
                            ' value made only of padding is skipped through Continue For.
                            EXIFVStr = Trim(Replace(Encoding.GetString(Exif.Value), vbNullChar, ""))
                            If EXIFVStr = "" Then
                                Continue For
                            End If
                            EXIFstr &= "Image Name:" & vbTab & EXIFVStr & vbNewLine

                        Case "10f" 'Manufacturer
                            ' Here the raw string is tested and appended with its null terminator
                            ' still in it. The terminator is removed from the whole text after the
                            ' loop.
                            If Trim(Encoding.GetString(Exif.Value)) = "" Then
                                Continue For
                            End If
                            EXIFstr &= "Manufacturer:" & vbTab & Encoding.GetString(Exif.Value) & vbNewLine

                        Case "110" 'Camera Model
                            If Trim(Encoding.GetString(Exif.Value)) = "" Then
                                Continue For
                            End If
                            EXIFstr &= "Camera Model:" & vbTab & Encoding.GetString(Exif.Value) & vbNewLine

                        Case "112" 'Orientation
                            ' BitConverter reads the first two bytes as a signed 16-bit integer in
                            ' the machine's byte order. Any value that is not listed shows as
                            ' Unknown.
                            Select Case BitConverter.ToInt16(Exif.Value, 0)
                                Case 1
                                    EXIFVStr = "Normal"
                                Case 2
                                    EXIFVStr = "Flip Horizontal"
                                Case 3
                                    EXIFVStr = "Rotate 180"
                                Case 4
                                    EXIFVStr = "Flip Vertical"
                                Case 5
                                    EXIFVStr = "Transpose"
                                Case 6
                                    EXIFVStr = "Rotate 90"
                                Case 7
                                    EXIFVStr = "Transverse"
                                Case 8
                                    EXIFVStr = "Rotate 270"
                                Case 9
                                    EXIFVStr = "Rotate 270"
                                Case Else
                                    EXIFVStr = "Unknown"
                            End Select
                            EXIFstr &= "Orientation:" & vbTab & EXIFVStr & vbNewLine

                        Case "131" 'Edited With
                            EXIFVStr = Trim(Replace(Encoding.GetString(Exif.Value), vbNullChar, ""))
                            If EXIFVStr = "" Then
                                Continue For
                            End If
                            ' The value is assigned rather than appended, so a later tag of the
                            ' same kind replaces it. It is added to the text only after the loop.
                            EXIFSoftwareStr = "Edited With:" & vbTab & EXIFVStr & vbNewLine

                        Case "9003" 'Shot Taken
                            If Trim(Encoding.GetString(Exif.Value)) = "" Then
                                Continue For
                            End If
                            EXIFVStr = Encoding.GetString(Exif.Value)

                            'Value comes as 2004:01:26 17:25:05 (year:month:day hours:min:sec)

                            If UKDateFormat Then
                                EXIFVStr = EXIFVStr.Substring(8, 2) & "/" & EXIFVStr.Substring(5, 2) & "/" & EXIFVStr.Substring(0, 4) & EXIFVStr.Substring(10)
                            Else
                                EXIFVStr = EXIFVStr.Substring(5, 2) & "/" & EXIFVStr.Substring(8, 2) & "/" & EXIFVStr.Substring(0, 4) & EXIFVStr.Substring(10)
                            End If
                            ' Without " At" the hour starts at index 11, so UK order turns
                            ' "2004:01:26 17:25:05" into "26/01/2004 5:25:05 PM" by the same
                            ' 12-hour rules.
                            EXIFTimeInt = Convert.ToInt32(EXIFVStr.Substring(11, 2))

                            If EXIFTimeInt >= 12 Then
                                If EXIFTimeInt > 12 Then
                                    EXIFTimeInt = EXIFTimeInt - 12
                                End If
                                EXIFVStr = EXIFVStr.Substring(0, 11) & EXIFTimeInt & EXIFVStr.Substring(13) & " PM"
                            Else
                                If EXIFTimeInt = 0 Then EXIFTimeInt = 12
                                EXIFVStr = EXIFVStr.Substring(0, 11) & EXIFTimeInt & EXIFVStr.Substring(13) & " AM"
                            End If
                            EXIFstr &= "Date And Time:" & vbTab & EXIFVStr & vbNewLine


                        ' Width and height are only stored here and are used after the loop. If
                        ' either tag holds just two bytes, ToInt32 needs four and throws, so that
                        ' dimension stays 0.
                        Case "a002" 'Exif (Not Always Accurate) Image Width
                            EXIFWidth = BitConverter.ToInt32(Exif.Value, 0)


                        Case "a003" 'Exif (Not Always Accurate) Image Height
                            EXIFHeight = BitConverter.ToInt32(Exif.Value, 0)

                        Case "829a" 'Shutter Speed
                            ' The rational is stored as a numerator in bytes 0-3 and a denominator
                            ' in bytes 4-7. Integer / Integer in VB yields a Double, so 1/250
                            ' gives 0.004, formatted as "0.00400" and matched to "1/250". A zero
                            ' denominator gives infinity or NaN rather than an exception.
                            Dim EXIFss As Double = (BitConverter.ToInt32(Exif.Value, 0)) / (BitConverter.ToInt32(Exif.Value, 4))
                            ' Matching on the five-decimal text maps common camera speeds to their
                            ' usual labels. For example, 1/60 is 0.016666..., which rounds to
                            ' "0.01667" and shows as "1/60".
                            Select Case EXIFss.ToString("0.00000")
                                Case "0.00013" : EXIFShutterStr = "1/8000"
                                Case "0.00016" : EXIFShutterStr = "1/6400"
                                Case "0.00020" : EXIFShutterStr = "1/5000"
                                Case "0.00025" : EXIFShutterStr = "1/4000"
                                Case "0.00031" : EXIFShutterStr = "1/3200"
                                Case "0.00040" : EXIFShutterStr = "1/2500"
                                Case "0.00050" : EXIFShutterStr = "1/2000"
                                Case "0.00063" : EXIFShutterStr = "1/1600"
                                Case "0.00080" : EXIFShutterStr = "1/1250"
                                Case "0.00100" : EXIFShutterStr = "1/1000"
                                Case "0.00125" : EXIFShutterStr = "1/800"
                                Case "0.00156" : EXIFShutterStr = "1/640"
                                Case "0.00200" : EXIFShutterStr = "1/500"
                                Case "0.00250" : EXIFShutterStr = "1/400"
                                Case "0.00313" : EXIFShutterStr = "1/320"
                                Case "0.00400" : EXIFShutterStr = "1/250"
                                Case "0.00500" : EXIFShutterStr = "1/200"
                                Case "0.00625" : EXIFShutterStr = "1/160"
                                Case "0.00800" : EXIFShutterStr = "1/125"
                                Case "0.01000" : EXIFShutterStr = "1/100"
                                Case "0.01250" : EXIFShutterStr = "1/80"
                                Case "0.01667" : EXIFShutterStr = "1/60"
                                Case "0.02000" : EXIFShutterStr = "1/50"
                                Case "0.02500" : EXIFShutterStr = "1/40"
                                Case "0.03333" : EXIFShutterStr = "1/30"
                                Case "0.04000" : EXIFShutterStr = "1/25"
                                Case "0.05000" : EXIFShutterStr = "1/20"
                                Case "0.06667" : EXIFShutterStr = "1/15"
                                Case "0.07692" : EXIFShutterStr = "1/13"
                                Case "0.10000" : EXIFShutterStr = "1/10"
                                Case "0.12500" : EXIFShutterStr = "1/8"
                                Case "0.16667" : EXIFShutterStr = "1/6"
                                Case "0.20000" : EXIFShutterStr = "1/5"
                                Case "0.25000" : EXIFShutterStr = "1/4"
                                Case "0.33333" : EXIFShutterStr = "1/3"
                                Case "0.40000" : EXIFShutterStr = "0.4"
                                Case "0.50000" : EXIFShutterStr = "0.5"
                                Case "0.60000" : EXIFShutterStr = "0.6"
                                Case "0.80000" : EXIFShutterStr = "0.8"
                                Case "1.00000" : EXIFShutterStr = "1"
                                Case "1.30000" : EXIFShutterStr = "1.3"
                                Case "1.60000" : EXIFShutterStr = "1.6"
                                Case "2.00000" : EXIFShutterStr = "2"
                                Case "2.50000" : EXIFShutterStr = "2.5"
                                Case "3.20000" : EXIFShutterStr = "3.2"
                                Case "4.00000" : EXIFShutterStr = "4"
                                Case "5.00000" : EXIFShutterStr = "5"
                                Case "6.00000" : EXIFShutterStr = "6"
                                Case "8.00000" : EXIFShutterStr = "8"
                                Case "10.00000" : EXIFShutterStr = "10"
                                Case "13.00000" : EXIFShutterStr = "13"
                                Case "15.00000" : EXIFShutterStr = "15"
                                Case "20.00000" : EXIFShutterStr = "20"
                                Case "25.00000" : EXIFShutterStr = "25"
                                Case "30.00000" : EXIFShutterStr = "30"
                                Case Else
                                    ' A value outside the table recomputes the same ratio and
                                    ' shows it with three decimals. For example, 3/2 shows as
                                    ' "1.500 sec".
                                    EXIFss = (BitConverter.ToInt32(Exif.Value, 0)) / (BitConverter.ToInt32(Exif.Value, 4))
                                    EXIFShutterStr = EXIFss.ToString("0.000")
                            End Select
                            EXIFstr &= "Shutter Speed:" & vbTab & EXIFShutterStr & " sec" & vbNewLine

                        Case "829d" 'Aperture
                            ' The f-number rational is formatted to one decimal, and ".0" is then
                            ' removed. So 28/10 shows as "f/2.8", while 40/10 formats as "4.0" and
                            ' shows as "f/4".
                            EXIFstr &= "Aperture Size:" & vbTab & "f/" & Replace((((BitConverter.ToInt32(Exif.Value, 0)) / (BitConverter.ToInt32(Exif.Value, 4))).ToString("0.0")), ".0", "") & vbNewLine

                        Case "8827" 'ISO Rating Equivalent
                            ' Only the first 16-bit value is shown, even if the tag carries
                            ' several.
                            EXIFstr &= "ISO Equivalent:" & vbTab & (BitConverter.ToInt16(Exif.Value, 0)).ToString & vbNewLine

                        Case "8822" 'Program Mode Selected
                            Select Case BitConverter.ToInt16(Exif.Value, 0)
                                Case 1
                                    EXIFVStr = "Manual Control"
                                Case 2
                                    EXIFVStr = "Normal (Auto)"
                                Case 3
                                    EXIFVStr = "Aperture Priority"
                                Case 4
                                    EXIFVStr = "Shutter Priority"
                                Case 5
                                    EXIFVStr = "Program Creative (Slow Program)"
                                Case 6
                                    EXIFVStr = "Sports Mode"
                                Case 7
                                    EXIFVStr = "Portrait Mode"
                                Case 8
                                    EXIFVStr = "Landscape Mode"
                                Case Else
                                    EXIFVStr = "Unknown"
                            End Select
                            EXIFstr &= "Program Mode:" & vbTab & EXIFVStr & vbNewLine

                        Case "9204" 'Exposure Bias
                            ' Both halves are read as signed 32-bit integers, so a negative bias
                            ' works. For example, -2/3 shows as "-0.67" and 0/1 shows as "0.00".
                            EXIFstr &= "Exposure Bias:" & vbTab & ((BitConverter.ToInt32(Exif.Value, 0)) / (BitConverter.ToInt32(Exif.Value, 4))).ToString("0.00") & vbNewLine

                        Case "9207" 'Metering Mode
                            Select Case BitConverter.ToInt16(Exif.Value, 0)
                                Case 1
                                    EXIFVStr = "Average"
                                Case 2
                                    EXIFVStr = "CW Average"
                                Case 3
                                    EXIFVStr = "Spot"
                                Case 4
                                    EXIFVStr = "Multi-spot"
                                Case 5
                                    EXIFVStr = "Evaluative"
                                Case 6
                                    EXIFVStr = "Partial"
                                Case Else
                                    EXIFVStr = "Unknown"
                            End Select
                            EXIFstr &= "Metering Mode:" & vbTab & EXIFVStr & vbNewLine

                        Case "9208" 'White Balance
                            ' Light-source codes are mapped here. Code 0 and any unlisted code
                            ' show as Unknown.
                            Select Case BitConverter.ToInt16(Exif.Value, 0)
                                Case 1
                                    EXIFVStr = "Daylight"
                                Case 2
                                    EXIFVStr = "Fluorescent"
                                Case 3
                                    EXIFVStr = "Tungsten"
                                Case 10
                                    EXIFVStr = "Flash"
                                Case 17
                                    EXIFVStr = "Standard Light A"
                                Case 18
                                    EXIFVStr = "Standard Light B"
                                Case 19
                                    EXIFVStr = "Standard Light C"
                                Case 20
                                    EXIFVStr = "D55"
                                Case 21
                                    EXIFVStr = "D65"
                                Case 22
                                    EXIFVStr = "D75"
                                Case Else
                                    EXIFVStr = "Unknown"
                            End Select
                            EXIFstr &= "White Balance:" & vbTab & EXIFVStr & vbNewLine

                        Case "9209" 'Flash Status
                            ' Bit 0 is the flash firing and bits 1-2 the strobe return; the
                            ' mode bits above them are left out, so 9 (fired in forced mode)
                            ' reads as 1.
                            Select Case BitConverter.ToInt16(Exif.Value, 0) And 7
                                Case 1
                                    EXIFVStr = "Flash Fired"
                                Case 5
                                    EXIFVStr = "Flash Fired But Strobe Return Light Not Detected"
                                Case 7
                                    EXIFVStr = "Flash Fired And Strobe Return Light Detected"
                                Case Else
                                    EXIFVStr = "No Flash Fired"
                            End Select
                            EXIFstr &= "Flash Status:" & vbTab & EXIFVStr & vbNewLine

                        Case "920a" 'Focal Length
                            ' The letters in the format string are copied as literal text, so 55/1
                            ' shows as "55.0mm".
                            EXIFstr &= "Focal Length:" & vbTab & ((BitConverter.ToInt32(Exif.Value, 0)) / (BitConverter.ToInt32(Exif.Value, 4))).ToString("0.0mm") & vbNewLine

                        'Beginning Of Much Less Essential Information:

                        Case "9c9b" 'Media Description
                            ' Unlike the other text tags, this one is not skipped early. A blank
                            ' result simply leaves the held description unchanged.
                            EXIFVStr = Trim(Replace(Encoding.GetString(Exif.Value), vbNullChar, ""))
                            ' A description over 61 characters wraps once. The rest moves to a new
                            ' line after two tabs so that it lines up under the value column, so
                            ' 100 characters become lines of 61 and 39. The wrap happens only
                            ' once.
                            If EXIFVStr.Length > 61 Then
                                EXIFVStr = EXIFVStr.Substring(0, 61) & vbNewLine & vbTab & vbTab & EXIFVStr.Substring(61)
                            End If
                            If EXIFVStr <> "" Then
                                EXIFMediaDescriptionStr = "Description:" & vbTab & EXIFVStr & vbNewLine
                            End If

                    End Select
                Catch
                End Try
            Next
            'Avoid displaying characters for null values
            EXIFstr = Replace(EXIFstr, vbNullChar, "")
            ' The empty test comes before the size, software and description are added. An image
            ' whose only tags are among those therefore reports that no EXIF data is stored.
            If EXIFstr = "" Then
                EXIFstr = "No EXIF Data Stored In This Image."
            Else
                ' The product is zero when either dimension is missing or failed to read, so a
                ' size such as 3000x0 is never shown.
                If EXIFWidth * EXIFHeight <> 0 Then
                    EXIFstr = "Image Size:" & vbTab & EXIFWidth.ToString & "x" & EXIFHeight.ToString & vbNewLine & EXIFstr
                End If
                If EXIFSoftwareStr <> "" Then
                    EXIFstr &= EXIFSoftwareStr
                End If
                If EXIFMediaDescriptionStr <> "" Then
                    EXIFstr &= EXIFMediaDescriptionStr
                End If
            End If

            MsgBox(EXIFstr, MsgBoxStyle.OkOnly, "Exif Info:")
        Else
            UnregisteredNagMsg()
        End If

    End Sub

    Private Sub MenuItem53_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem53.Click
        ShowShotTakenInfo()
    End Sub

    Private Sub MenuItem124_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem124.Click
        ShowCameraModel()
    End Sub

    Private Sub MenuItem41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem41.Click
        ShowExifInfo()
    End Sub

    Private Sub MenuItem52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem52.Click
        ShowFolderReport()
    End Sub

    Private Sub MenuItem38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem38.Click
        ShowFullsizeZoomForm()
    End Sub

    ''' <summary>
    ''' Shows a status label, opens FullsizeZoomForm modally, then reports the return to windowed
    ''' mode. MainForm is hidden during the zoom only when Transparency is on.
    ''' </summary>
    Private Sub ShowFullsizeZoomForm()
        If RegisteredVersion Then
            MessageLabel.Text = "Entering Fullsize Zoom Mode [1:1]"
            MessageLabel.Visible = True
            Me.Update()
            Sleep(900)
            MessageLabel.Visible = False
            If Transparency Then
                Opacity = 0 'Make MainForm Invisible
            End If
            Me.Update()
            Dim FullSizePhoto As New FullsizeZoomForm
            FullSizePhoto.ShowDialog()
            FullSizePhoto.Dispose()
            ' If ExitProgramFlag is set when the zoom dialog returns, ExitProgram is called before
            ' the opacity is restored.
            If ExitProgramFlag Then
                Call ExitProgram()
            End If
            ' Opacity comes back as FormOpacity / 10, so a level of 8 gives 0.8. Without
            ' transparency the form becomes fully opaque.
            If Transparency Then
                Opacity = FormOpacity / 10
            Else
                Opacity = 1.0
            End If
            MessageLabel.Text = "Returned To Windowed Mode"
            MessageLabel.Visible = True
            Me.Update()
            Sleep(900)
            MessageLabel.Visible = False
            Me.Update()
        Else
            UnregisteredNagMsg()
        End If
    End Sub

    ''' <summary>
    ''' Both MenuItem83 and MenuItem117 open the calendar, with LockTask held while it is shown.
    ''' </summary>
    Private Sub MenuItem83_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem83.Click, MenuItem117.Click
        LockTask()
        ShowCalendar()
        UnlockTask()
    End Sub

    Public Shared Sub ShowCalendar()
        If RegisteredVersion = True Then
            Dim CalendarForm As New Calendar
            CalendarForm.BackColor = My.Forms.MainForm.BackColor
            CalendarForm.ShowDialog()
            CalendarForm.Dispose()
        Else
            UnregisteredNagMsg()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other tool forms, the about box is shown without checking RegisteredVersion.
    ''' </summary>
    Public Shared Sub ShowVersionInfo()
        Dim AboutBox As New AboutBoxForm
        AboutBox.BackColor = My.Forms.MainForm.BackColor
        AboutBox.ShowDialog()
        AboutBox.Dispose()
    End Sub

    Private Sub MenuItem80_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem80.Click, MenuItem119.Click
        LockTask()
        TestLCD()
        UnlockTask()
    End Sub

    ''' <summary>
    ''' The confirmation dialog's result is kept in the field Conf, and only OK starts PixelTest.
    ''' The cursor stays hidden for the whole test and is shown again only after the end-of-test
    ''' message has been displayed.
    ''' </summary>
    Private Sub TestLCD()
        If (RegisteredVersion) Then
            Dim Dlg As New TestLCDDialog
            Dlg.BackColor = Me.BackColor
            Dlg.DescriptionLabel.BackColor = Me.BackColor
            Conf = Dlg.ShowDialog()
            Dlg.Dispose()
            If (Conf = DialogResult.OK) Then
                Cursor.Hide()
                Dim TestLCDForm As New PixelTest
                TestLCDForm.ShowDialog()
                TestLCDForm.Dispose()
                MessageLabel.Text = "End Of Test"
                MessageLabel.Visible = True

                Me.Update()
                Sleep(1200)
                MessageLabel.Visible = False
                Cursor.Show()
                Me.Update()
            End If
        Else
            UnregisteredNagMsg()
        End If
    End Sub

    ''' <summary>
    ''' A positive Delta (wheel forward), or a Delta of zero, goes to the previous image, and a
    ''' negative Delta goes to the next. The wheel is ignored when no image is open or Unlocked is
    ''' false.
    ''' </summary>
    Private Sub MainForm_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If ImageOpen And Unlocked Then
            If e.Delta > -1 Then
                Call PreviousImage()
            Else
                Call NextImage()
            End If
        End If
    End Sub

    ''' <summary>
    ''' One button serves two purposes: it closes the open image, or exits the program when no image
    ''' is open.
    ''' </summary>
    Private Sub CloseExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseImageButton.Click
        If ImageOpen Then
            Call FormImageClose()
        Else
            Call ExitProgram()
        End If
    End Sub

    ''' <summary>
    ''' Left click enters fullscreen or, with no image open, opens a file. Right click with an image
    ''' open closes it. The back button shows the shot date or, with no image, cycles the colour
    ''' scheme. The forward button exits.
    ''' </summary>
    Private Sub ImagePictureBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImagePictureBox.MouseDown
        If Unlocked Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If ImageOpen Then
                    Call FullScreenMode()
                Else
                    Call OpenInitialFile()
                End If
            End If
            If e.Button = Windows.Forms.MouseButtons.Right And ImageOpen Then
                ' The flag marks that this right press closed an image, so that the matching
                ' release is not treated as a right click made with no image open.
                MouseDebounceFlag = True
                Call FormImageClose()
            End If
            If e.Button = Windows.Forms.MouseButtons.XButton1 Then
                If ImageOpen Then
                    Call ShowShotTakenInfo()
                Else
                    Call CycleScheme()
                End If
            End If
            If e.Button = Windows.Forms.MouseButtons.XButton2 Then
                Call ExitProgram()
            End If
        End If
    End Sub

    Private Sub ImagePictureBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImagePictureBox.MouseUp
        If Unlocked Then
            ' The flag is consumed here by the release of the click that set it. Without it, that
            ' release would reach the exit branch whenever the close leaves ImageOpen false.
            If MouseDebounceFlag Then
                MouseDebounceFlag = False
            Else
                If e.Button = Windows.Forms.MouseButtons.Right And ImageOpen = False Then
                    Call ExitProgram()
                End If
            End If
        End If
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        ShowHelpFile()
    End Sub

    Private Sub ShowHelpFile()
        ' A missing help file is ignored without any message. The Windows help viewer, hh.exe,
        ' opens the .chm.
        If File.Exists(Path.Combine(AssemblyPath, "Help File.chm")) Then
            ' The path is wrapped in quotes so that spaces in the folder and in the file name
            ' reach hh.exe as a single argument.
            System.Diagnostics.Process.Start("hh.exe", """" & Path.Combine(AssemblyPath, "Help File.chm") & """")
        End If
    End Sub

    ''' <summary>
    ''' Shared, as fullscreen and the zoom view show it too. The lists follow the KeyDown handlers
    ''' of the window, of FullscreenForm and of FullsizeZoomForm.
    ''' </summary>
    Public Shared Sub ShowKeyControls()
        MsgBox("Window:" & vbCrLf & _
            "O Open Image,  C Close Image (Exit With None Open),  Escape Exit" & vbCrLf & _
            "Home / End / Page Up / Page Down  First / Last / Previous / Next Image" & vbCrLf & _
            "F Fullscreen,  S Slideshow (Q Quits),  Z Fullsize Zoom [1:1],  H Minimise" & vbCrLf & _
            "Delete  Delete Image,  E Explore Folder,  M Email Image,  W Set As Wallpaper" & vbCrLf & _
            "7 8 9 0 Slideshow Speed,  R Repeat,  2 Wallpaper Style,  I / 5 Fullscreen Info Bars / Font Size" & vbCrLf & _
            "G Greyscale,  A Aspect Ratio,  L Expand Small Images,  . Colour Scheme" & vbCrLf & _
            "T Transparency,  4 / 6 Transparency Level Down / Up" & vbCrLf & _
            ", Camera Model,  / Shot Taken,  X Exif Info,  P Folder Report" & vbCrLf & _
            "+ / - Select / Deselect File,  [ or Ctrl+A / ] Select / Deselect All,  Insert or ~ Process Selected" & vbCrLf & _
            "D LCD Dead Pixel Test,  Y Calendar,  K Keyboard Controls,  V About,  F1 Help" & vbCrLf & vbCrLf & _
            "Fullscreen:" & vbCrLf & _
            "F or Enter Back To The Window,  C Close Image,  H Hide,  Escape Exit" & vbCrLf & _
            "I Info Bars,  Space Select / Deselect File,  M Email Image,  W Set As Wallpaper" & vbCrLf & _
            "Home, End, Page Up, Page Down, Delete, S, R, 7 8 9 0, 2, 5, G, A, L, T, 4, 6, comma, /, X, P, Z," & vbCrLf & _
            "Y, D, K, V, + -, [ ], Ctrl+A, Insert and ~ As In The Window" & vbCrLf & vbCrLf & _
            "Fullsize Zoom [1:1]:" & vbCrLf & _
            "Z Back,  X Exif Info,  T Folder Report,  K Keyboard Controls,  Escape Exit", MsgBoxStyle.OkOnly, "Keyboard Controls")
    End Sub

End Class
