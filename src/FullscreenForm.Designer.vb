<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FullscreenForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FullscreenForm))
        Me.ImagePictureBox = New System.Windows.Forms.PictureBox()
        Me.TopInfoBar = New System.Windows.Forms.Label()
        Me.BottomInfoBar = New System.Windows.Forms.Label()
        CType(Me.ImagePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImagePictureBox
        '
        Me.ImagePictureBox.Location = New System.Drawing.Point(0, 0)
        Me.ImagePictureBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ImagePictureBox.Name = "ImagePictureBox"
        Me.ImagePictureBox.Size = New System.Drawing.Size(1280, 853)
        Me.ImagePictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImagePictureBox.TabIndex = 0
        Me.ImagePictureBox.TabStop = False
        '
        'TopInfoBar
        '
        Me.TopInfoBar.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TopInfoBar.AutoSize = True
        Me.TopInfoBar.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TopInfoBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TopInfoBar.ForeColor = System.Drawing.Color.White
        Me.TopInfoBar.Location = New System.Drawing.Point(0, 28)
        Me.TopInfoBar.Margin = New System.Windows.Forms.Padding(3)
        Me.TopInfoBar.MinimumSize = New System.Drawing.Size(0, 29)
        Me.TopInfoBar.Name = "TopInfoBar"
        Me.TopInfoBar.Size = New System.Drawing.Size(0, 29)
        Me.TopInfoBar.TabIndex = 1
        Me.TopInfoBar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TopInfoBar.Visible = False
        '
        'BottomInfoBar
        '
        Me.BottomInfoBar.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomInfoBar.AutoSize = True
        Me.BottomInfoBar.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.BottomInfoBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BottomInfoBar.ForeColor = System.Drawing.Color.White
        Me.BottomInfoBar.Location = New System.Drawing.Point(0, 966)
        Me.BottomInfoBar.Margin = New System.Windows.Forms.Padding(3)
        Me.BottomInfoBar.MinimumSize = New System.Drawing.Size(0, 29)
        Me.BottomInfoBar.Name = "BottomInfoBar"
        Me.BottomInfoBar.Size = New System.Drawing.Size(0, 29)
        Me.BottomInfoBar.TabIndex = 2
        Me.BottomInfoBar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BottomInfoBar.Visible = False
        '
        'FullscreenForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(1036, 780)
        Me.ControlBox = False
        Me.Controls.Add(Me.BottomInfoBar)
        Me.Controls.Add(Me.TopInfoBar)
        Me.Controls.Add(Me.ImagePictureBox)
        Me.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FullscreenForm"
        Me.ShowInTaskbar = False
        Me.Text = "Full Screen Mode"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.ImagePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TopInfoBar As System.Windows.Forms.Label
    Friend WithEvents BottomInfoBar As System.Windows.Forms.Label
    Friend WithEvents ImagePictureBox As System.Windows.Forms.PictureBox
End Class
