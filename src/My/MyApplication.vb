' Handles two application-level events: it forwards later launches of the program to the main form
' and turns unhandled exceptions into messages for the user. For general errors it builds a crash
' report from the assembly version, a Windows name from GetOSVersion and the exception text. After
' asking permission, it passes that report to SendToOutlook, which mails it through Outlook COM
' automation. The handlers share state only through the main form, reading its CurrentFile and
' calling its NewInstanceHandler.
Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Raised in the running instance when the program is launched again. The first argument of
        ''' the new launch is passed to the main form as a file path.
        ''' </summary>
        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            Try
                ' CommandLine is empty when the second launch had no arguments, so Item(0) throws
                ' and control goes to the Catch.
                Dim filepath As String = e.CommandLine.Item(0)
                My.Forms.MainForm.NewInstanceHandler(filepath)
            Catch ex As Exception
                ' With no file to hand over (or a failing handler), the main form is only restored
                ' to its normal window state.
                My.Forms.MainForm.WindowState = FormWindowState.Normal
            End Try
        End Sub

        ''' <summary>
        ''' Maps Environment.OSVersion's platform and version numbers to a display name, e.g.
        ''' Win32NT 5.1 gives "Microsoft Windows XP" and Win32Windows 4.10 with build 2222 gives
        ''' "Windows 98 2nd Edition". Every NT 6.x version, whatever its minor number, is reported
        ''' as Vista, and majors above 6 give "Unknown OS".
        ''' </summary>
        Public Function GetOSVersion() As String

            Dim oSys As OperatingSystem = System.Environment.OSVersion

            With oSys

                Select Case .Platform

                    Case PlatformID.Win32Windows
                        Select Case .Version.Minor
                            Case 0
                                Return "Windows 95"
                            Case 10
                                If .Version.Build = 2222 Then
                                    Return "Windows 98 2nd Edition"
                                Else
                                    Return "Windows 98"
                                End If
                            Case 90
                                Return "Windows Me"
                            Case Else
                                Return "Unknown OS"
                        End Select

                    Case PlatformID.Win32NT

                        Select Case .Version.Major
                            Case 3
                                Return "Windows NT 3.51"
                            Case 4
                                Return "Windows NT 4.0"
                            Case 5
                                ' This inner Select has no Case Else, so a 5.x minor other than 0
                                ' to 2 falls through to the final Return below.
                                Select Case .Version.Minor
                                    Case 0
                                        Return "Windows 2000"
                                    Case 1
                                        Return "Microsoft Windows XP"
                                    Case 2
                                        Return "Windows Server 2003"
                                End Select
                            Case 6
                                Return "Microsoft Windows Vista"
                            Case Else
                                Return "Unknown OS"
                        End Select
                    Case Else
                        Return "Unknown OS"
                End Select

            End With

            Return "Unknown OS"

        End Function

        ''' <summary>
        ''' Any failure while creating Outlook, building the item or sending it is caught and
        ''' reported with a single failure message.
        ''' </summary>
        Public Sub SendToOutlook(ByVal CrashData As String)
            Try
                'Try to automatically send the Exception details to us via Outlook:
                Dim outlookObj As Microsoft.Office.Interop.Outlook._Application = New Microsoft.Office.Interop.Outlook.ApplicationClass
                ' CreateItem returns a plain object, so it is cast to the mail item interface
                ' before its properties are set.
                Dim mailObj As Microsoft.Office.Interop.Outlook._MailItem = CType(outlookObj.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem), Microsoft.Office.Interop.Outlook._MailItem)
                mailObj.Subject = "Picture Viewer Pro - Crash Report"
                mailObj.Body = "Please analyse this crash report:" & vbCr & vbCr & CrashData
                mailObj.To = "support@crashreports.example"
                mailObj.Display()
                mailObj.Send()
                outlookObj = Nothing
                mailObj = Nothing
                MessageBox.Show("The error report has been sent. Thank You!", "Picture Viewer Pro")
            Catch
                MessageBox.Show("Failed to send email!", "Picture Viewer Pro")
            End Try
        End Sub

        ''' <summary>
        ''' Classifies the exception by the start of its ToString text, which begins with the
        ''' exception type's full name, then a colon and the message.
        ''' </summary>
        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            ' Matches only a failure to load the Outlook interop assembly, which SendToOutlook
            ' needs. This test must come before the general FileNotFoundException test below,
            ' which would otherwise catch it.
            If e.Exception.ToString.StartsWith("System.IO.FileNotFoundException: Could not load file or assembly 'Microsoft.Office.Interop.Outlook, Version=") Then
                'Outlook interop not found.
                MessageBox.Show("You need to have Microsoft Outlook properly installed" _
             & vbNewLine & "(and the Microsoft Outlook Object Library available)" _
             & vbNewLine & "for this feature to work!" & vbNewLine & vbNewLine & "Picture Viewer Pro sends email through the Outlook" _
             & vbNewLine & "Primary Interop Assembly (PIA)." & vbNewLine & "If this is missing, do a full Office reinstall or contact Microsoft." & vbNewLine & vbNewLine & "Redistributable Primary Interop Assemblies are also available" _
             & vbNewLine & "as a free download from Microsoft's Website.", "Problem With Your Outlook Installation")
                ' Keeps the application running after the interop message instead of letting the
                ' unhandled exception end it.
                e.ExitApplication = False
            ElseIf e.Exception.ToString.StartsWith("System.IO.FileNotFoundException:") Then
                ' Any other missing file is reported as the image being viewed, named by the
                ' file-name part of MainForm.CurrentFile.
                MessageBox.Show("Unfortunately, the file about to be viewed:" & vbNewLine _
                & vbNewLine & "'" & System.IO.Path.GetFileName(Global.Picture_Viewer_Pro.MainForm.CurrentFile) _
                & "' - does not exist anymore!" & vbNewLine & vbNewLine & "In future, please delete any images" & vbNewLine _
                & vbNewLine & "from within Picture Viewer Pro itself.", "File Deleted!")
            ElseIf e.Exception.ToString.StartsWith("System.NullReferenceException: Object reference not set to an instance of an object.") Then
                'Do nothing when this type of Exception is encountered (no further action is required).
            Else

                Dim myCrashDetail As String
                myCrashDetail = "Program Version: Picture Viewer Pro v" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " (Build " & My.Application.Info.Version.Revision & ")" & vbNewLine _
        & vbNewLine & "Running On " & GetOSVersion() & vbNewLine _
        & vbNewLine & "Exception Details:" & vbNewLine & vbNewLine

                MessageBox.Show("Unfortunately, an internal program error has occurred!" & vbNewLine _
                & vbNewLine & "If you have Microsoft Outlook installed, please send the crash report to us." & vbNewLine _
                & vbNewLine & "This will help us track down and fix this problem. Thank You." & vbNewLine & vbNewLine & _
                "The crash report will now be shown and then Picture Viewer Pro will shut down.", "Picture Viewer Pro - Internal Error")

                Dim chk As DialogResult

                ' The same header plus the exception text is shown here for consent and then sent
                ' on Yes, so the user sees exactly what would be mailed.
                chk = MessageBox.Show("Please click 'Yes' to give your permission to send" _
                & vbNewLine & "us the following crash report via Microsoft Outlook:" & vbNewLine _
                & "(Only click 'No' if you do not have Outlook installed!)" & vbNewLine & vbNewLine & myCrashDetail & e.Exception.ToString, _
                "Picture Viewer Pro - Exception Details", MessageBoxButtons.YesNo)

                If chk = DialogResult.Yes Then SendToOutlook(myCrashDetail & e.Exception.ToString)

            End If

        End Sub

    End Class

End Namespace
