<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FolderReport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FolderReport))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.ReportLabel = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.JPGLabel = New System.Windows.Forms.Label()
        Me.TIFLabel = New System.Windows.Forms.Label()
        Me.PNGLabel = New System.Windows.Forms.Label()
        Me.BMPLabel = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.FolderLabel = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(687, 373)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'ReportLabel
        '
        Me.ReportLabel.AutoSize = True
        Me.ReportLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportLabel.Location = New System.Drawing.Point(25, 123)
        Me.ReportLabel.Name = "ReportLabel"
        Me.ReportLabel.Size = New System.Drawing.Size(0, 17)
        Me.ReportLabel.TabIndex = 1
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.Picture_Viewer_Pro.My.Resources.Resources.Black_Logo_Resized
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(788, 107)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'JPGLabel
        '
        Me.JPGLabel.AutoSize = True
        Me.JPGLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JPGLabel.Location = New System.Drawing.Point(79, 191)
        Me.JPGLabel.Name = "JPGLabel"
        Me.JPGLabel.Size = New System.Drawing.Size(0, 17)
        Me.JPGLabel.TabIndex = 3
        '
        'TIFLabel
        '
        Me.TIFLabel.AutoSize = True
        Me.TIFLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TIFLabel.Location = New System.Drawing.Point(79, 242)
        Me.TIFLabel.Name = "TIFLabel"
        Me.TIFLabel.Size = New System.Drawing.Size(0, 17)
        Me.TIFLabel.TabIndex = 4
        '
        'PNGLabel
        '
        Me.PNGLabel.AutoSize = True
        Me.PNGLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PNGLabel.Location = New System.Drawing.Point(79, 225)
        Me.PNGLabel.Name = "PNGLabel"
        Me.PNGLabel.Size = New System.Drawing.Size(0, 17)
        Me.PNGLabel.TabIndex = 5
        '
        'BMPLabel
        '
        Me.BMPLabel.AutoSize = True
        Me.BMPLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BMPLabel.Location = New System.Drawing.Point(79, 208)
        Me.BMPLabel.Name = "BMPLabel"
        Me.BMPLabel.Size = New System.Drawing.Size(0, 17)
        Me.BMPLabel.TabIndex = 6
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(599, 212)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(155, 116)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 7
        Me.PictureBox2.TabStop = False
        '
        'FolderLabel
        '
        Me.FolderLabel.AutoSize = True
        Me.FolderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FolderLabel.Location = New System.Drawing.Point(25, 159)
        Me.FolderLabel.Name = "FolderLabel"
        Me.FolderLabel.Size = New System.Drawing.Size(0, 13)
        Me.FolderLabel.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Black
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(505, 81)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(264, 24)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "Current Folder Filetype Report"
        '
        'FolderReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(788, 420)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.FolderLabel)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.BMPLabel)
        Me.Controls.Add(Me.PNGLabel)
        Me.Controls.Add(Me.TIFLabel)
        Me.Controls.Add(Me.JPGLabel)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ReportLabel)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FolderReport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Folder Report"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents ReportLabel As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents JPGLabel As System.Windows.Forms.Label
    Friend WithEvents TIFLabel As System.Windows.Forms.Label
    Friend WithEvents PNGLabel As System.Windows.Forms.Label
    Friend WithEvents BMPLabel As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents FolderLabel As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
