Imports System
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Picture_Viewer_Pro.My.Resources
Imports System.Windows.Forms
Imports System.IntPtr
Imports System.Windows.Forms.Control
Imports System.Net.WebClient
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.ToolBarButton
Imports System.Windows.Forms.ToolBar
Imports System.Drawing.Imaging
Imports System.Diagnostics.Process
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms.SaveFileDialog
Imports System.Windows.Forms.OpenFileDialog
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
