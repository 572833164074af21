' Shows one image file at full size in a screen-sized form and, on request, a message box of the
' image's EXIF details. The Load handler sizes the form to the screen and loads the file named by
' MainForm.CurrentFile into FullsizePictureBox, optionally as a greyscale copy, and then centres
' it. ShowExifInfo reads the property items of the image that is currently in FullsizePictureBox.
' The key and mouse handlers either call ShowExifInfo or MainForm routines, or dispose the image
' and close the form. Escape and the second extra mouse button also set MainForm.ExitProgramFlag
' before closing.
Imports System.Drawing.Imaging

Public Class FullsizeZoomForm
    ''' <summary>
    ''' Offsets that centre the picture box. They are computed in the Load handler and stay 0 on any
    ''' axis where the image is at least as large as the form.
    ''' </summary>
    Private AdjustedStartWidth, AdjustedStartHeight As Double

    ''' <summary>
    ''' Builds a text report from the image's EXIF property items and shows it in a message box, or
    ''' shows MainForm's nag message when the program isn't registered. Most tags are added in the
    ''' order the items are listed. Image size is placed first, and software and title are placed
    ''' last, whatever their position in the list.
    ''' </summary>
    Private Sub ShowExifInfo()
        ' Exifs is shared scratch text for the coded tags. Each case that reads it assigns it
        ' first, so no value carries over from an earlier tag.
        Dim Exifs As String = Nothing
        Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8
        Dim ExifImageX As Integer
        Dim ExifImageY As Integer
        Dim ExifDescription As String = ""
        Dim ExifSoftware As String = ""
        Dim ExifTitle As String = ""

        ' The image read here is the one in FullsizePictureBox. In greyscale mode the Load handler
        ' copies the property items onto the new bitmap so that this report still has data.
        If MainForm.RegisteredVersion = True Then
            For Each pi As PropertyItem In FullsizePictureBox.Image.PropertyItems
                ' Any exception while decoding one item, such as a value array too short for
                ' BitConverter or a date string too short for Substring, is swallowed by the empty
                ' Catch. That item is skipped because each case appends only after all its parsing
                ' is done.
                Try
                    Select Case pi.Id
                        Case &H10E  '***Image name
                            ' EXIF ASCII strings end in a null byte, so null characters are
                            ' removed before trimming. An all-blank or empty value adds no line.
                            Dim MyString As String = Trim(Replace(encoding.GetString(pi.Value), vbNullChar, ""))
                            If MyString = "" Then
                                'do nothing
                            Else
                                ExifDescription &= "Image Name:" & vbTab & MyString & vbNewLine
                            End If
                        Case &H10F  '***Manufacturer
                            ' Unlike the name and software tags, this value is appended without
                            ' removing its trailing null. That null is stripped later, after the
                            ' loop.
                            If Trim(encoding.GetString(pi.Value)) = "" Then
                                'do nothing
                            Else
                                ExifDescription &= "Manufacturer:" & vbTab & encoding.GetString(pi.Value) & vbNewLine
                            End If
                        Case &H110  '***Camera model
                            If Trim(encoding.GetString(pi.Value)) = "" Then
                                'do nothing
                            Else
                                ExifDescription &= "Camera Model:" & vbTab & encoding.GetString(pi.Value) & vbNewLine
                            End If
                        Case &H112  '***Orientation
                            ' Only the first two bytes are read as the code. Anything outside 1 to
                            ' 9 becomes "Unknown".
                            Select Case BitConverter.ToInt16(pi.Value, 0)
                                Case 1
                                    Exifs = "Normal"
                                Case 2
                                    Exifs = "Flip Horizontal"
                                Case 3
                                    Exifs = "Rotate 180"
                                Case 4
                                    Exifs = "Flip Vertical"
                                Case 5
                                    Exifs = "Transpose"
                                Case 6
                                    Exifs = "Rotate 90"
                                Case 7
                                    Exifs = "Transverse"
                                Case 8
                                    Exifs = "Rotate 270"
                                Case 9
                                    Exifs = "Rotate 270"
                                Case Else
                                    Exifs = "Unknown"
                            End Select
                            ExifDescription &= "Orientation:" & vbTab & Exifs & vbNewLine
                        Case &H131  '****Software
                            Dim MyString As String = Trim(Replace(encoding.GetString(pi.Value), vbNullChar, ""))
                            If MyString = "" Then
                                'do nothing
                            Else
                                ' Assigned rather than appended, so if the tag appears twice only
                                ' the last non-blank value is kept. It is added to the end of the
                                ' report after the loop.
                                ExifSoftware = "Edited With:" & vbTab & MyString & vbNewLine
                            End If
                        Case &H9003  '****DateTime original
                            If Trim(encoding.GetString(pi.Value)) = "" Then
                                'do nothing
                            Else
                                Dim ShotTaken As String = encoding.GetString(pi.Value)
                                ' The value is laid out as "YYYY:MM:DD HH:MM:SS". In UK format,
                                ' characters 8-9, 5-6 and 0-3 give "DD/MM/YYYY"; otherwise the
                                ' result is "MM/DD/YYYY". Substring(10) keeps the space, the time
                                ' and any trailing null. The date part stays 10 characters, so the
                                ' hour is still at index 11.
                                If MainForm.UKDateFormat Then ShotTaken = ShotTaken.Substring(8, 2) & "/" & ShotTaken.Substring(5, 2) & "/" & ShotTaken.Substring(0, 4) & ShotTaken.Substring(10) Else ShotTaken = ShotTaken.Substring(5, 2) & "/" & ShotTaken.Substring(8, 2) & "/" & ShotTaken.Substring(0, 4) & ShotTaken.Substring(10)
                                ' The hour is converted to 12-hour form. For example, "...YYYY
                                ' 15:30:00" gives hour 15, which becomes 3, giving "...YYYY
                                ' 3:30:00 PM". Hour 12 stays 12 with PM, and hour 0 becomes 12
                                ' with AM. The " PM"/" AM" suffix lands after any trailing null,
                                ' which the cleanup after the loop removes.
                                Dim ShotHour As Integer = Convert.ToInt32(ShotTaken.Substring(11, 2))
                                If ShotHour >= 12 Then
                                    If ShotHour > 12 Then ShotHour = ShotHour - 12
                                    ShotTaken = ShotTaken.Substring(0, 11) & ShotHour & ShotTaken.Substring(13) & " PM"
                                Else
                                    If ShotHour = 0 Then ShotHour = 12
                                    ShotTaken = ShotTaken.Substring(0, 11) & ShotHour & ShotTaken.Substring(13) & " AM"
                                End If
                                ExifDescription &= "Date And Time:" & vbTab & ShotTaken & vbNewLine
                            End If
                        Case &HA002  '****Image width (pixels)
                            ' Both dimensions are kept aside rather than appended. They are put at
                            ' the top of the report only if both are non-zero.
                            ExifImageX = BitConverter.ToInt32(pi.Value, 0)
                        Case &HA003  '****Image height (pixels)
                            ExifImageY = BitConverter.ToInt32(pi.Value, 0)
                        Case &H829A  '****shutter speed
                            ' The value is a rational number: a 4-byte numerator followed by a
                            ' 4-byte denominator. It is formatted to five decimals so it can be
                            ' matched against common camera speeds. For example, 1/250 gives
                            ' 0.004, which formats as "0.00400" and is shown as "1/250".
                            Dim FormatStr As String = (CType(BitConverter.ToInt32(pi.Value, 0), Double) / CType(BitConverter.ToInt32(pi.Value, 4), Double)).ToString("0.00000")
                            If FormatStr = "0.00013" Then
                                Exifs = "1/8000"
                            ElseIf FormatStr = "0.00016" Then
                                Exifs = "1/6400"
                            ElseIf FormatStr = "0.00020" Then
                                Exifs = "1/5000"
                            ElseIf FormatStr = "0.00025" Then
                                Exifs = "1/4000"
                            ElseIf FormatStr = "0.00031" Then
                                Exifs = "1/3200"
                            ElseIf FormatStr = "0.00040" Then
                                Exifs = "1/2500"
                            ElseIf FormatStr = "0.00050" Then
                                Exifs = "1/2000"
                            ElseIf FormatStr = "0.00063" Then
                                Exifs = "1/1600"
                            ElseIf FormatStr = "0.00080" Then
                                Exifs = "1/1250"
                            ElseIf FormatStr = "0.00100" Then
                                Exifs = "1/1000"
                            ElseIf FormatStr = "0.00125" Then
                                Exifs = "1/800"
                            ElseIf FormatStr = "0.00156" Then
                                Exifs = "1/640"
                            ElseIf FormatStr = "0.00200" Then
                                Exifs = "1/500"
                            ElseIf FormatStr = "0.00250" Then
                                Exifs = "1/400"
                            ElseIf FormatStr = "0.00313" Then
                                Exifs = "1/320"
                            ElseIf FormatStr = "0.00400" Then
                                Exifs = "1/250"
                            ElseIf FormatStr = "0.00500" Then
                                Exifs = "1/200"
                            ElseIf FormatStr = "0.00625" Then
                                Exifs = "1/160"
                            ElseIf FormatStr = "0.00800" Then
                                Exifs = "1/125"
                            ElseIf FormatStr = "0.01000" Then
                                Exifs = "1/100"
                            ElseIf FormatStr = "0.01250" Then
                                Exifs = "1/80"
                            ElseIf FormatStr = "0.01667" Then
                                Exifs = "1/60"
                            ElseIf FormatStr = "0.02000" Then
                                Exifs = "1/50"
                            ElseIf FormatStr = "0.02500" Then
                                Exifs = "1/40"
                            ElseIf FormatStr = "0.03333" Then
                                Exifs = "1/30"
                            ElseIf FormatStr = "0.04000" Then
                                Exifs = "1/25"
                            ElseIf FormatStr = "0.05000" Then
                                Exifs = "1/20"
                            ElseIf FormatStr = "0.06667" Then
                                Exifs = "1/15"
                            ElseIf FormatStr = "0.07692" Then
                                Exifs = "1/13"
                            ElseIf FormatStr = "0.10000" Then
                                Exifs = "1/10"
                            ElseIf FormatStr = "0.12500" Then
                                Exifs = "1/8"
                            ElseIf FormatStr = "0.16667" Then
                                Exifs = "1/6"
                            ElseIf FormatStr = "0.20000" Then
                                Exifs = "1/5"
                            ElseIf FormatStr = "0.25000" Then
                                Exifs = "1/4"
                            ElseIf FormatStr = "0.33333" Then
                                Exifs = "1/3"
                            ElseIf FormatStr = "0.40000" Then
                                Exifs = "0.4"
                            ElseIf FormatStr = "0.50000" Then
                                Exifs = "0.5"
                            ElseIf FormatStr = "0.60000" Then
                                Exifs = "0.6"
                            ElseIf FormatStr = "0.80000" Then
                                Exifs = "0.8"
                            ElseIf FormatStr = "1.00000" Then
                                Exifs = "1"
                            ElseIf FormatStr = "1.30000" Then
                                Exifs = "1.3"
                            ElseIf FormatStr = "1.60000" Then
                                Exifs = "1.6"
                            ElseIf FormatStr = "2.00000" Then
                                Exifs = "2"
                            ElseIf FormatStr = "2.50000" Then
                                Exifs = "2.5"
                            ElseIf FormatStr = "3.20000" Then
                                Exifs = "3.2"
                            ElseIf FormatStr = "4.00000" Then
                                Exifs = "4"
                            ElseIf FormatStr = "5.00000" Then
                                Exifs = "5"
                            ElseIf FormatStr = "6.00000" Then
                                Exifs = "6"
                            ElseIf FormatStr = "8.00000" Then
                                Exifs = "8"
                            ElseIf FormatStr = "10.00000" Then
                                Exifs = "10"
                            ElseIf FormatStr = "13.00000" Then
                                Exifs = "13"
                            ElseIf FormatStr = "15.00000" Then
                                Exifs = "15"
                            ElseIf FormatStr = "20.00000" Then
                                Exifs = "20"
                            ElseIf FormatStr = "25.00000" Then
                                Exifs = "25"
                            ElseIf FormatStr = "30.00000" Then
                                Exifs = "30"
                            Else
                                'get the string from the property item anyway (this could be useful?)
                                Exifs = (CType(BitConverter.ToInt32(pi.Value, 0), Double) / CType(BitConverter.ToInt32(pi.Value, 4), Double)).ToString("0.000")
                            End If
                            ' A value with no match falls through to the Else branch above, which
                            ' shows the raw quotient to three decimals. Either way, " sec" is
                            ' appended.
                            ExifDescription &= "Shutter Speed:" & vbTab & Exifs & " sec" & vbNewLine
                        Case &H829D  '****Aperture Size
                            ' The f-number is the rational quotient to one decimal, with ".0"
                            ' removed. For example, 28/10 gives "2.8" and shows "f/2.8", while 4/1
                            ' gives "4.0" and shows "f/4".
                            ExifDescription &= "Aperture Size:" & vbTab & "f/" & Replace((CType(BitConverter.ToInt32(pi.Value, 0), Double) / CType(BitConverter.ToInt32(pi.Value, 4), Double)).ToString("0.0"), ".0", "") & vbNewLine
                        Case &H8827  '****ISO
                            ' Only the first two bytes are read, as a signed 16-bit count.
                            ExifDescription &= "ISO Equivalent:" & vbTab & BitConverter.ToInt16(pi.Value, 0).ToString & vbNewLine
                        Case &H8822  '****Program Mode
                            Select Case BitConverter.ToInt16(pi.Value, 0)
                                Case 1
                                    Exifs = "Manual Control"
                                Case 2
                                    Exifs = "Normal (Auto)"
                                Case 3
                                    Exifs = "Aperture Priority"
                                Case 4
                                    Exifs = "Shutter Priority"
                                Case 5
                                    Exifs = "Program Creative (Slow Program)"
                                Case 6
                                    Exifs = "Sports Mode"
                                Case 7
                                    Exifs = "Portrait Mode"
                                Case 8
                                    Exifs = "Landscape Mode"
                                Case Else
                                    Exifs = "Unknown"
                            End Select
                            ExifDescription &= "Program Mode:" & vbTab & Exifs & vbNewLine
                        Case &H9204  '****Exposure Bias
                            ' The signed rational is shown to two decimals. For example, -2/3
                            ' shows "-0.67".
                            ExifDescription &= "Exposure Bias:" & vbTab & (CType(BitConverter.ToInt32(pi.Value, 0), Double) / CType(BitConverter.ToInt32(pi.Value, 4), Double)).ToString("0.00") & vbNewLine
                        Case &H9207  '****Metering Mode
                            Select Case BitConverter.ToInt16(pi.Value, 0)
                                Case 1
                                    Exifs = "Average"
                                Case 2
                                    Exifs = "CW Average"
                                Case 3
                                    Exifs = "Spot"
                                Case 4
                                    Exifs = "Multi-spot"
                                Case 5
                                    Exifs = "Evaluative"
                                Case 6
                                    Exifs = "Partial"
                                Case Else
                                    Exifs = "Unknown"
                            End Select
                            ExifDescription &= "Metering Mode:" & vbTab & Exifs & vbNewLine
                        Case &H9208  '****White Balance
                            ' Codes not listed here, including 0, are shown as "Unknown".
                            Select Case BitConverter.ToInt16(pi.Value, 0)
                                Case 1
                                    Exifs = "Daylight"
                                Case 2
                                    Exifs = "Fluorescent"
                                Case 3
                                    Exifs = "Tungsten"
                                Case 10
                                    Exifs = "Flash"
                                Case 17
                                    Exifs = "Standard Light A"
                                Case 18
                                    Exifs = "Standard Light B"
                                Case 19
                                    Exifs = "Standard Light C"
                                Case 20
                                    Exifs = "D55"
                                Case 21
                                    Exifs = "D65"
                                Case 22
                                    Exifs = "D75"
                                Case Else
                                    Exifs = "Unknown"
                            End Select
                            ExifDescription &= "White Balance:" & vbTab & Exifs & vbNewLine
                        Case &H9209  '****Flash
                            ' Only the low three bits of the flash value are tested. For example,
                            ' 25 And 7 = 1 gives "Flash Fired", and 16 And 7 = 0 gives "No Flash
                            ' Fired". Any low-bit pattern other than 1, 5 or 7 is reported as not
                            ' fired.
                            Select Case BitConverter.ToInt16(pi.Value, 0) And 7
                                Case 1
                                    Exifs = "Flash Fired"
                                Case 5
                                    Exifs = "Flash Fired But Strobe Return Light Not Detected"
                                Case 7
                                    Exifs = "Flash Fired And Strobe Return Light Detected"
                                Case Else
                                    Exifs = "No Flash Fired"
                            End Select
                            ExifDescription &= "Flash Status:" & vbTab & Exifs & vbNewLine
                        Case &H920A  '****Focal Length
                            ' The custom format "0.0mm" appends the literal "mm". For example,
                            ' 500/10 shows "50.0mm".
                            ExifDescription &= "Focal Length:" & vbTab & (CType(BitConverter.ToInt32(pi.Value, 0), Double) / CType(BitConverter.ToInt32(pi.Value, 4), Double)).ToString("0.0mm") & vbNewLine
                        Case &H9C9B  '****image title
                            Dim MyString As String = Trim(Replace(encoding.GetString(pi.Value), vbNullChar, ""))
                            ' Text longer than 61 characters is split once at character 61. The
                            ' remainder goes on a new line indented by two tabs so it sits under
                            ' the value column. A remainder longer than 61 characters is not split
                            ' again.
                            If MyString.Length > 61 Then MyString = MyString.Substring(0, 61) & vbNewLine & vbTab & vbTab & MyString.Substring(61)
                            If MyString = "" Then
                                'do nothing
                            Else
                                ' Like the software line, this is held back and appended after
                                ' everything else, and a later title item replaces an earlier one.
                                ExifTitle = "Description:" & vbTab & MyString & vbNewLine
                            End If
                    End Select
                Catch
                End Try
            Next

            ' Removes the nulls left by the tags appended without cleanup and the null left in the
            ' middle of the date line.
            ExifDescription = Replace(ExifDescription, vbNullChar, "")
            ' The "no data" text is chosen only when no tag produced a line. Size, software and
            ' title alone are not checked here, so an image with only those tags still gets this
            ' message.
            If ExifDescription = "" Then
                ExifDescription = "No EXIF Data Stored In This Image."
            Else
                ' The product is non-zero only when both dimensions were read and are non-zero.
                ' This line prepends, so the size becomes the first line of the report.
                If ExifImageX * ExifImageY <> 0 Then ExifDescription = "Image Size:" & vbTab &
                ExifImageX.ToString & "x" & ExifImageY.ToString & vbNewLine & ExifDescription
                If ExifSoftware <> "" Then ExifDescription &= ExifSoftware
                If ExifTitle <> "" Then ExifDescription &= ExifTitle
            End If
            MsgBox(ExifDescription, MsgBoxStyle.OkOnly, "Exif Info:")
        Else
            MainForm.UnregisteredNagMsg()
        End If
    End Sub

    ''' <summary>
    ''' Fills the screen with the form, applies opacity, loads the image in colour or greyscale, and
    ''' centres it. The key and mouse handlers rely on FullsizePictureBox.Image being set here.
    ''' </summary>
    Private Sub FullsizeZoomForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = MainForm.ScreenWidth
        Me.Height = MainForm.ScreenHeight

        ' FormOpacity is on a 0-10 scale. For example, 8 gives an opacity of 0.8.
        If MainForm.Transparency Then Opacity = MainForm.FormOpacity / 10
        If MainForm.GreyScaleMode Then
            ' The file is loaded into a temporary image and redrawn onto a new bitmap of the same
            ' size. The temporary image is disposed afterwards, so the form keeps only the copy.
            Dim TempImage = Image.FromFile(MainForm.CurrentFile)
            Dim gBitmap1 As System.Drawing.Bitmap
            gBitmap1 = New System.Drawing.Bitmap(TempImage.Width, TempImage.Height)
            Dim gGraphics As Graphics = Graphics.FromImage(gBitmap1)

            ' Property items are copied so that ShowExifInfo has data on the greyscale bitmap.
            ' Items the bitmap rejects with NotSupportedException are skipped.
            For Each pi As PropertyItem In TempImage.PropertyItems
                Try : gBitmap1.SetPropertyItem(pi) : Catch ex As NotSupportedException : End Try
            Next

            ' Each output red, green and blue channel becomes 0.3·R + 0.59·G + 0.11·B of the
            ' source pixel, and alpha passes through unchanged. For example, pure red (255,0,0)
            ' becomes about (77,77,77).
            Dim ColorMatrix As ColorMatrix = New ColorMatrix( _
            New Single()() _
            { _
              New Single() {0.3F, 0.3F, 0.3F, 0, 0}, _
              New Single() {0.59F, 0.59F, 0.59F, 0, 0}, _
              New Single() {0.11F, 0.11F, 0.11F, 0, 0}, _
              New Single() {0, 0, 0, 1, 0}, _
              New Single() {0, 0, 0, 0, 1} _
            })

            Dim ImgAttrib As ImageAttributes = New ImageAttributes
            ImgAttrib.SetColorMatrix(ColorMatrix)

            ' The whole source rectangle is drawn at 1:1 in pixel units through the colour matrix,
            ' so the copy has the source's size and layout.
            gGraphics.DrawImage(TempImage, New Rectangle(0, 0, TempImage.Width, TempImage.Height), 0, 0, TempImage.Width, TempImage.Height, GraphicsUnit.Pixel, ImgAttrib)

            FullsizePictureBox.Image = gBitmap1
            ' The Graphics object, the attributes and the source image are released only after
            ' drawing finishes. The new bitmap stays owned by the picture box.
            gGraphics.Dispose()
            ImgAttrib.Dispose()
            TempImage.Dispose()
        Else
            ' The image stays loaded from the file until the close handlers dispose it.
            FullsizePictureBox.Image = Image.FromFile(MainForm.CurrentFile)
        End If

        ' The offsets are reset first, so an axis where the image fills or overflows the form
        ' keeps offset 0 and shows the image from its top or left edge.
        AdjustedStartWidth = 0
        AdjustedStartHeight = 0
        If Me.Height - FullsizePictureBox.Image.Height > 0 Then
            ' The offset is half the spare space. For example, form height 1080 and image height
            ' 600 give (1080 - 600) / 2 = 240. "/" yields a Double, and CInt below rounds it to
            ' whole pixels.
            AdjustedStartHeight = (Me.Height - FullsizePictureBox.Image.Height) / 2
        End If
        If Me.Width - FullsizePictureBox.Image.Width > 0 Then
            AdjustedStartWidth = (Me.Width - FullsizePictureBox.Image.Width) / 2
        End If
        FullsizePictureBox.Location = New Point(CInt(AdjustedStartWidth), CInt(AdjustedStartHeight))
    End Sub

    ''' <summary>
    ''' K and T call MainForm routines and X shows the EXIF report. Z closes the form; Escape also
    ''' sets MainForm.ExitProgramFlag first. Both closing keys dispose the image before closing.
    ''' Other keys do nothing.
    ''' </summary>
    Private Sub FullsizeZoomForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.K
                MainForm.ShowKeyControls()
            Case Keys.Z
                FullsizePictureBox.Image.Dispose() : FullsizePictureBox.Image = Nothing
                Me.Close()
            Case Keys.X
                ShowExifInfo()
            Case Keys.T
                MainForm.ShowFolderReport()
            Case Keys.Escape
                ' The flag is set before closing, so it is already true when the form has closed.
                MainForm.ExitProgramFlag = True
                FullsizePictureBox.Image.Dispose() : FullsizePictureBox.Image = Nothing
                Me.Close()
        End Select
    End Sub


    ''' <summary>
    ''' Mouse handling for clicks on the picture itself. XButton1 shows the EXIF report, left or
    ''' right disposes the image and closes, and XButton2 also sets MainForm.ExitProgramFlag before
    ''' closing.
    ''' </summary>
    Private Sub FullsizePictureBox_MouseDown( _
ByVal sender As Object, _
ByVal e As System.Windows.Forms.MouseEventArgs) _
Handles FullsizePictureBox.MouseDown
        If e.Button = MouseButtons.XButton1 Then ShowExifInfo()
        ' "Or" compares the button values, so either of the two main buttons closes the form. A
        ' single MouseDown reports one button, so at most one of the three branches runs.
        If e.Button = MouseButtons.Left Or e.Button = MouseButtons.Right Then
            FullsizePictureBox.Image.Dispose() : FullsizePictureBox.Image = Nothing
            Me.Close()
        End If
        If e.Button = MouseButtons.XButton2 Then
            MainForm.ExitProgramFlag = True
            FullsizePictureBox.Image.Dispose() : FullsizePictureBox.Image = Nothing
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Mirrors the picture box handler for clicks on the form area left visible around a centred
    ''' image, so clicks behave the same wherever they land.
    ''' </summary>
    Private Sub Me_MouseDown( _
ByVal sender As Object, _
ByVal e As System.Windows.Forms.MouseEventArgs) _
Handles Me.MouseDown
        If e.Button = MouseButtons.XButton1 Then ShowExifInfo()
        If e.Button = MouseButtons.Left Or e.Button = MouseButtons.Right Then
            FullsizePictureBox.Image.Dispose() : FullsizePictureBox.Image = Nothing
            Me.Close()
        End If
        ' As in the picture box handler, the exit flag is set before the image is disposed and the
        ' form closes.
        If e.Button = MouseButtons.XButton2 Then
            MainForm.ExitProgramFlag = True
            FullsizePictureBox.Image.Dispose() : FullsizePictureBox.Image = Nothing
            Me.Close()
        End If
    End Sub
End Class
