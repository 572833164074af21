' Holds the form's shared fields (a Registry, a Wallpaper and a grayscale ColorMatrix), which are
' created after the base constructor and before InitializeComponent, and frees the designer
' components on dispose.
#Region " Class Imports "

Imports System.Drawing.Imaging

#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private CurrentRegistry As New Registry()
    ''' <summary>
    ''' Each of R, G and B becomes 0.3R+0.59G+0.11B and alpha is kept, so pure red (1,0,0) turns
    ''' into gray 0.3.
    ''' </summary>
    Private cm As New ColorMatrix(New Single()() {
        New Single() {0.3F, 0.3F, 0.3F, 0.0F, 0.0F},
        New Single() {0.59F, 0.59F, 0.59F, 0.0F, 0.0F},
        New Single() {0.11F, 0.11F, 0.11F, 0.0F, 0.0F},
        New Single() {0.0F, 0.0F, 0.0F, 1.0F, 0.0F},
        New Single() {0.0F, 0.0F, 0.0F, 0.0F, 1.0F}})
    Private CurrentWallPaper As New Wallpaper()

#Region " Windows Forms Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are freed only on an explicit Dispose, not from the finalizer.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
