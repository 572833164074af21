<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FullsizeZoomForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents FullsizePictureBox As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FullsizeZoomForm))
        Me.FullsizePictureBox = New System.Windows.Forms.PictureBox
        CType(Me.FullsizePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FullsizePictureBox
        '
        Me.FullsizePictureBox.Location = New System.Drawing.Point(0, 0)
        Me.FullsizePictureBox.Name = "FullsizePictureBox"
        Me.FullsizePictureBox.Size = New System.Drawing.Size(176, 152)
        Me.FullsizePictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.FullsizePictureBox.TabIndex = 0
        Me.FullsizePictureBox.TabStop = False
        '
        'FullsizeZoomForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.ControlBox = False
        Me.Controls.Add(Me.FullsizePictureBox)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FullsizeZoomForm"
        Me.ShowInTaskbar = False
        Me.Text = "RAWSync Viewer Pro - Fullsize Zoom Viewer [1:1]"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.FullsizePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
