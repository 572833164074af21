Imports Outlook = Microsoft.Office.Interop.Outlook

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens a new Outlook mail with the current image attached, for the user to address and send.
    ''' </summary>
    Private Sub MailImage()
        Dim Mail As Outlook._MailItem = NewMail()
        Mail.Subject = System.IO.Path.GetFileName(CurrentFile)
        Mail.Attachments.Add(CurrentFile)
        Mail.Display()
    End Sub

    Private Function NewMail() As Outlook._MailItem
        Dim OutlookApplication As Outlook._Application = New Outlook.ApplicationClass
        Return CType(OutlookApplication.CreateItem(Outlook.OlItemType.olMailItem), Outlook._MailItem)
    End Function

End Class
