<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProcessingDialog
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.GreyscaleButton = New System.Windows.Forms.Button
        Me.CopyButton = New System.Windows.Forms.Button
        Me.ConvertButton = New System.Windows.Forms.Button
        Me.JpgRadio = New System.Windows.Forms.RadioButton
        Me.BmpRadio = New System.Windows.Forms.RadioButton
        Me.PngRadio = New System.Windows.Forms.RadioButton
        Me.TifRadio = New System.Windows.Forms.RadioButton
        Me.FileLabel = New System.Windows.Forms.Label
        Me.DescriptionTextbox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(398, 428)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Start"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(79, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(60, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(18, 146)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(315, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Please Select The Mode You Want To Use:"
        '
        'GreyscaleButton
        '
        Me.GreyscaleButton.BackColor = System.Drawing.Color.White
        Me.GreyscaleButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GreyscaleButton.Location = New System.Drawing.Point(215, 193)
        Me.GreyscaleButton.Name = "GreyscaleButton"
        Me.GreyscaleButton.Size = New System.Drawing.Size(126, 43)
        Me.GreyscaleButton.TabIndex = 4
        Me.GreyscaleButton.Text = "Greyscale Conversion"
        Me.GreyscaleButton.UseVisualStyleBackColor = False
        '
        'CopyButton
        '
        Me.CopyButton.BackColor = System.Drawing.Color.Gold
        Me.CopyButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Red
        Me.CopyButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CopyButton.Location = New System.Drawing.Point(38, 193)
        Me.CopyButton.Name = "CopyButton"
        Me.CopyButton.Size = New System.Drawing.Size(126, 43)
        Me.CopyButton.TabIndex = 5
        Me.CopyButton.Text = "Straight Copy"
        Me.CopyButton.UseVisualStyleBackColor = False
        '
        'ConvertButton
        '
        Me.ConvertButton.BackColor = System.Drawing.Color.White
        Me.ConvertButton.Location = New System.Drawing.Point(391, 193)
        Me.ConvertButton.Name = "ConvertButton"
        Me.ConvertButton.Size = New System.Drawing.Size(126, 43)
        Me.ConvertButton.TabIndex = 6
        Me.ConvertButton.Text = "Format Conversion"
        Me.ConvertButton.UseVisualStyleBackColor = False
        '
        'JpgRadio
        '
        Me.JpgRadio.AutoSize = True
        Me.JpgRadio.Location = New System.Drawing.Point(40, 337)
        Me.JpgRadio.Name = "JpgRadio"
        Me.JpgRadio.Size = New System.Drawing.Size(80, 17)
        Me.JpgRadio.TabIndex = 7
        Me.JpgRadio.TabStop = True
        Me.JpgRadio.Text = "JPG Format"
        Me.JpgRadio.UseVisualStyleBackColor = True
        Me.JpgRadio.Visible = False
        '
        'BmpRadio
        '
        Me.BmpRadio.AutoSize = True
        Me.BmpRadio.Location = New System.Drawing.Point(167, 337)
        Me.BmpRadio.Name = "BmpRadio"
        Me.BmpRadio.Size = New System.Drawing.Size(83, 17)
        Me.BmpRadio.TabIndex = 8
        Me.BmpRadio.TabStop = True
        Me.BmpRadio.Text = "BMP Format"
        Me.BmpRadio.UseVisualStyleBackColor = True
        Me.BmpRadio.Visible = False
        '
        'PngRadio
        '
        Me.PngRadio.AutoSize = True
        Me.PngRadio.Location = New System.Drawing.Point(296, 337)
        Me.PngRadio.Name = "PngRadio"
        Me.PngRadio.Size = New System.Drawing.Size(83, 17)
        Me.PngRadio.TabIndex = 9
        Me.PngRadio.TabStop = True
        Me.PngRadio.Text = "PNG Format"
        Me.PngRadio.UseVisualStyleBackColor = True
        Me.PngRadio.Visible = False
        '
        'TifRadio
        '
        Me.TifRadio.AutoSize = True
        Me.TifRadio.Location = New System.Drawing.Point(439, 337)
        Me.TifRadio.Name = "TifRadio"
        Me.TifRadio.Size = New System.Drawing.Size(76, 17)
        Me.TifRadio.TabIndex = 10
        Me.TifRadio.TabStop = True
        Me.TifRadio.Text = "TIF Format"
        Me.TifRadio.UseVisualStyleBackColor = True
        Me.TifRadio.Visible = False
        '
        'FileLabel
        '
        Me.FileLabel.AutoSize = True
        Me.FileLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileLabel.Location = New System.Drawing.Point(18, 117)
        Me.FileLabel.Name = "FileLabel"
        Me.FileLabel.Size = New System.Drawing.Size(0, 20)
        Me.FileLabel.TabIndex = 30
        '
        'DescriptionTextbox
        '
        Me.DescriptionTextbox.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.DescriptionTextbox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DescriptionTextbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.3!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionTextbox.Location = New System.Drawing.Point(22, 265)
        Me.DescriptionTextbox.Multiline = True
        Me.DescriptionTextbox.Name = "DescriptionTextbox"
        Me.DescriptionTextbox.ReadOnly = True
        Me.DescriptionTextbox.Size = New System.Drawing.Size(514, 50)
        Me.DescriptionTextbox.TabIndex = 32
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 375)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 15)
        Me.Label2.TabIndex = 33
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.Picture_Viewer_Pro.My.Resources.Resources.Black_Logo_Resized
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(558, 99)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'ProcessingDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(556, 469)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DescriptionTextbox)
        Me.Controls.Add(Me.FileLabel)
        Me.Controls.Add(Me.TifRadio)
        Me.Controls.Add(Me.PngRadio)
        Me.Controls.Add(Me.BmpRadio)
        Me.Controls.Add(Me.JpgRadio)
        Me.Controls.Add(Me.ConvertButton)
        Me.Controls.Add(Me.CopyButton)
        Me.Controls.Add(Me.GreyscaleButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProcessingDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Process Selected File(s)"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GreyscaleButton As System.Windows.Forms.Button
    Friend WithEvents CopyButton As System.Windows.Forms.Button
    Friend WithEvents ConvertButton As System.Windows.Forms.Button
    Friend WithEvents JpgRadio As System.Windows.Forms.RadioButton
    Friend WithEvents BmpRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PngRadio As System.Windows.Forms.RadioButton
    Friend WithEvents TifRadio As System.Windows.Forms.RadioButton
    Friend WithEvents FileLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionTextbox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
