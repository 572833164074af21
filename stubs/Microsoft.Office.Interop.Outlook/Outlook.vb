' Stand-in for Microsoft.Office.Interop.Outlook, the Outlook interop assembly, which can't be had
' on this machine. It holds only the members Picture Viewer Pro calls. There is no Outlook here:
' Display and Send each write the message (To, Subject, the attached files' paths and Body) as one
' text file into the outbox folder, ~/Outbox.

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
    End Enum

    Public Interface _Application
        Function CreateItem(ByVal ItemType As OlItemType) As Object
    End Interface

    Public Class ApplicationClass
        Implements _Application

        Public Function CreateItem(ByVal ItemType As OlItemType) As Object Implements _Application.CreateItem
            Return New MailItem()
        End Function
    End Class

    Public Interface _MailItem
        Property [To] As String
        Property Subject As String
        Property Body As String
        ReadOnly Property Attachments As Attachments
        Sub Display()
        Sub Send()
    End Interface

    Public Class Attachments
        Friend ReadOnly Paths As New List(Of String)

        Public Sub Add(ByVal Source As Object)
            Paths.Add(CStr(Source))
        End Sub
    End Class

    Public Class MailItem
        Implements _MailItem

        Private Shared Sequence As Integer = 0
        Private ReadOnly MailAttachments As New Attachments()

        Public Property [To] As String = "" Implements _MailItem.To
        Public Property Subject As String = "" Implements _MailItem.Subject
        Public Property Body As String = "" Implements _MailItem.Body

        Public ReadOnly Property Attachments As Attachments Implements _MailItem.Attachments
            Get
                Return MailAttachments
            End Get
        End Property

        Public Sub Display() Implements _MailItem.Display
            WriteToOutbox("Displayed")
        End Sub

        Public Sub Send() Implements _MailItem.Send
            WriteToOutbox("Sent")
        End Sub

        ''' <summary>
        ''' One file per call, named by the time, a running number and the action, so that
        ''' messages sort in the order they were written.
        ''' </summary>
        Private Sub WriteToOutbox(ByVal Action As String)
            Dim Outbox As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Outbox")
            IO.Directory.CreateDirectory(Outbox)
            Sequence += 1
            Dim Message As New Text.StringBuilder()
            Message.AppendLine("To: " & [To])
            Message.AppendLine("Subject: " & Subject)
            For Each AttachedFile As String In MailAttachments.Paths
                Message.AppendLine("Attachment: " & AttachedFile)
            Next
            Message.AppendLine()
            Message.Append(Body)
            IO.File.WriteAllText(IO.Path.Combine(Outbox, DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") & "-" & Sequence & "-" & Action & ".txt"), Message.ToString())
        End Sub
    End Class

End Namespace
