Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.ImagePictureBox = New System.Windows.Forms.PictureBox()
        Me.CurrentImageTextbox = New System.Windows.Forms.TextBox()
        Me.CurrentImageLabel = New System.Windows.Forms.Label()
        Me.OpenImageButton = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FirstImageButton = New System.Windows.Forms.Button()
        Me.PreviousImageButton = New System.Windows.Forms.Button()
        Me.NextImageButton = New System.Windows.Forms.Button()
        Me.LastImageButton = New System.Windows.Forms.Button()
        Me.CurrentFolderLabel = New System.Windows.Forms.Label()
        Me.CurrentFolderTextbox = New System.Windows.Forms.TextBox()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.FilterModeLabel = New System.Windows.Forms.Label()
        Me.FilterModeTextbox = New System.Windows.Forms.TextBox()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.SyncButton = New System.Windows.Forms.Button()
        Me.RawVersionLabel = New System.Windows.Forms.Label()
        Me.RawVersionStatusLabel = New System.Windows.Forms.Label()
        Me.TotalRawFilesLabel = New System.Windows.Forms.Label()
        Me.TotalRawFilesStatusLabel = New System.Windows.Forms.Label()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.MenuItem16 = New System.Windows.Forms.MenuItem()
        Me.MenuItem15 = New System.Windows.Forms.MenuItem()
        Me.MenuItem84 = New System.Windows.Forms.MenuItem()
        Me.MenuItem85 = New System.Windows.Forms.MenuItem()
        Me.MenuItem86 = New System.Windows.Forms.MenuItem()
        Me.MenuItem90 = New System.Windows.Forms.MenuItem()
        Me.MenuItem87 = New System.Windows.Forms.MenuItem()
        Me.MenuItem88 = New System.Windows.Forms.MenuItem()
        Me.MenuItem91 = New System.Windows.Forms.MenuItem()
        Me.MenuItem89 = New System.Windows.Forms.MenuItem()
        Me.MenuItem19 = New System.Windows.Forms.MenuItem()
        Me.MenuItem20 = New System.Windows.Forms.MenuItem()
        Me.MenuItem38 = New System.Windows.Forms.MenuItem()
        Me.MenuItem40 = New System.Windows.Forms.MenuItem()
        Me.MenuItem21 = New System.Windows.Forms.MenuItem()
        Me.MenuItem22 = New System.Windows.Forms.MenuItem()
        Me.MenuItem123 = New System.Windows.Forms.MenuItem()
        Me.MenuItem122 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem63 = New System.Windows.Forms.MenuItem()
        Me.MenuItem65 = New System.Windows.Forms.MenuItem()
        Me.MenuItem66 = New System.Windows.Forms.MenuItem()
        Me.MenuItem67 = New System.Windows.Forms.MenuItem()
        Me.MenuItem68 = New System.Windows.Forms.MenuItem()
        Me.MenuItem69 = New System.Windows.Forms.MenuItem()
        Me.MenuItem70 = New System.Windows.Forms.MenuItem()
        Me.MenuItem71 = New System.Windows.Forms.MenuItem()
        Me.MenuItem72 = New System.Windows.Forms.MenuItem()
        Me.MenuItem73 = New System.Windows.Forms.MenuItem()
        Me.MenuItem74 = New System.Windows.Forms.MenuItem()
        Me.MenuItem75 = New System.Windows.Forms.MenuItem()
        Me.MenuItem76 = New System.Windows.Forms.MenuItem()
        Me.MenuItem77 = New System.Windows.Forms.MenuItem()
        Me.MenuItem78 = New System.Windows.Forms.MenuItem()
        Me.MenuItem79 = New System.Windows.Forms.MenuItem()
        Me.MenuItem64 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem101 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem27 = New System.Windows.Forms.MenuItem()
        Me.MenuItem47 = New System.Windows.Forms.MenuItem()
        Me.MenuItem48 = New System.Windows.Forms.MenuItem()
        Me.MenuItem49 = New System.Windows.Forms.MenuItem()
        Me.MenuItem98 = New System.Windows.Forms.MenuItem()
        Me.MenuItem17 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem18 = New System.Windows.Forms.MenuItem()
        Me.MenuItem23 = New System.Windows.Forms.MenuItem()
        Me.MenuItem24 = New System.Windows.Forms.MenuItem()
        Me.MenuItem96 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem26 = New System.Windows.Forms.MenuItem()
        Me.MenuItem99 = New System.Windows.Forms.MenuItem()
        Me.MenuItem100 = New System.Windows.Forms.MenuItem()
        Me.MenuItem97 = New System.Windows.Forms.MenuItem()
        Me.MenuItem103 = New System.Windows.Forms.MenuItem()
        Me.MenuItem102 = New System.Windows.Forms.MenuItem()
        Me.MenuItem104 = New System.Windows.Forms.MenuItem()
        Me.MenuItem50 = New System.Windows.Forms.MenuItem()
        Me.MenuItem105 = New System.Windows.Forms.MenuItem()
        Me.MenuItem106 = New System.Windows.Forms.MenuItem()
        Me.MenuItem107 = New System.Windows.Forms.MenuItem()
        Me.MenuItem108 = New System.Windows.Forms.MenuItem()
        Me.MenuItem109 = New System.Windows.Forms.MenuItem()
        Me.MenuItem110 = New System.Windows.Forms.MenuItem()
        Me.MenuItem111 = New System.Windows.Forms.MenuItem()
        Me.MenuItem112 = New System.Windows.Forms.MenuItem()
        Me.MenuItem113 = New System.Windows.Forms.MenuItem()
        Me.MenuItem114 = New System.Windows.Forms.MenuItem()
        Me.MenuItem95 = New System.Windows.Forms.MenuItem()
        Me.MenuItem126 = New System.Windows.Forms.MenuItem()
        Me.MenuItem127 = New System.Windows.Forms.MenuItem()
        Me.MenuItem128 = New System.Windows.Forms.MenuItem()
        Me.MenuItem129 = New System.Windows.Forms.MenuItem()
        Me.MenuItem92 = New System.Windows.Forms.MenuItem()
        Me.MenuItem93 = New System.Windows.Forms.MenuItem()
        Me.MenuItem56 = New System.Windows.Forms.MenuItem()
        Me.MenuItem57 = New System.Windows.Forms.MenuItem()
        Me.MenuItem82 = New System.Windows.Forms.MenuItem()
        Me.MenuItem58 = New System.Windows.Forms.MenuItem()
        Me.MenuItem59 = New System.Windows.Forms.MenuItem()
        Me.MenuItem54 = New System.Windows.Forms.MenuItem()
        Me.MenuItem55 = New System.Windows.Forms.MenuItem()
        Me.MenuItem60 = New System.Windows.Forms.MenuItem()
        Me.MenuItem61 = New System.Windows.Forms.MenuItem()
        Me.MenuItem62 = New System.Windows.Forms.MenuItem()
        Me.MenuItem94 = New System.Windows.Forms.MenuItem()
        Me.MenuItem115 = New System.Windows.Forms.MenuItem()
        Me.MenuItem36 = New System.Windows.Forms.MenuItem()
        Me.MenuItem37 = New System.Windows.Forms.MenuItem()
        Me.MenuItem51 = New System.Windows.Forms.MenuItem()
        Me.MenuItem44 = New System.Windows.Forms.MenuItem()
        Me.MenuItem42 = New System.Windows.Forms.MenuItem()
        Me.MenuItem43 = New System.Windows.Forms.MenuItem()
        Me.MenuItem81 = New System.Windows.Forms.MenuItem()
        Me.MenuItem80 = New System.Windows.Forms.MenuItem()
        Me.MenuItem83 = New System.Windows.Forms.MenuItem()
        Me.MenuItem125 = New System.Windows.Forms.MenuItem()
        Me.MenuItem124 = New System.Windows.Forms.MenuItem()
        Me.MenuItem53 = New System.Windows.Forms.MenuItem()
        Me.MenuItem41 = New System.Windows.Forms.MenuItem()
        Me.MenuItem52 = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem25 = New System.Windows.Forms.MenuItem()
        Me.MenuItem132 = New System.Windows.Forms.MenuItem()
        Me.MenuItem130 = New System.Windows.Forms.MenuItem()
        Me.MenuItem46 = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.MenuItem116 = New System.Windows.Forms.MenuItem()
        Me.MenuItem131 = New System.Windows.Forms.MenuItem()
        Me.MenuItem45 = New System.Windows.Forms.MenuItem()
        Me.MenuItem39 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.RawSubfolderLabel = New System.Windows.Forms.Label()
        Me.RawSubfolderStatusLabel = New System.Windows.Forms.Label()
        Me.SyncStatusLabel = New System.Windows.Forms.Label()
        Me.FileNumberLabel = New System.Windows.Forms.Label()
        Me.FileSizeLabel = New System.Windows.Forms.Label()
        Me.DeleteRawCheckBox = New System.Windows.Forms.CheckBox()
        Me.CloseImageButton = New System.Windows.Forms.Button()
        Me.SlideShowLabel = New System.Windows.Forms.Label()
        Me.RepeatLabel = New System.Windows.Forms.Label()
        Me.ExploreButton = New System.Windows.Forms.Button()
        Me.SyncLabel = New System.Windows.Forms.Label()
        Me.ImageSizeLabel = New System.Windows.Forms.Label()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.SystemTrayMenu = New System.Windows.Forms.ContextMenu()
        Me.MenuItem34 = New System.Windows.Forms.MenuItem()
        Me.MenuItem121 = New System.Windows.Forms.MenuItem()
        Me.MenuItem30 = New System.Windows.Forms.MenuItem()
        Me.MenuItem31 = New System.Windows.Forms.MenuItem()
        Me.MenuItem32 = New System.Windows.Forms.MenuItem()
        Me.MenuItem35 = New System.Windows.Forms.MenuItem()
        Me.MenuItem117 = New System.Windows.Forms.MenuItem()
        Me.MenuItem120 = New System.Windows.Forms.MenuItem()
        Me.MenuItem119 = New System.Windows.Forms.MenuItem()
        Me.MenuItem118 = New System.Windows.Forms.MenuItem()
        Me.MenuItem29 = New System.Windows.Forms.MenuItem()
        Me.MenuItem33 = New System.Windows.Forms.MenuItem()
        Me.MenuItem28 = New System.Windows.Forms.MenuItem()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        CType(Me.ImagePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImagePictureBox
        '
        Me.ImagePictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ImagePictureBox.ErrorImage = CType(resources.GetObject("ImagePictureBox.ErrorImage"), System.Drawing.Image)
        Me.ImagePictureBox.Location = New System.Drawing.Point(160, 144)
        Me.ImagePictureBox.MinimumSize = New System.Drawing.Size(1, 1)
        Me.ImagePictureBox.Name = "ImagePictureBox"
        Me.ImagePictureBox.Size = New System.Drawing.Size(936, 624)
        Me.ImagePictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImagePictureBox.TabIndex = 0
        Me.ImagePictureBox.TabStop = False
        '
        'CurrentImageTextbox
        '
        Me.CurrentImageTextbox.BackColor = System.Drawing.Color.White
        Me.CurrentImageTextbox.Location = New System.Drawing.Point(248, 93)
        Me.CurrentImageTextbox.Name = "CurrentImageTextbox"
        Me.CurrentImageTextbox.ReadOnly = True
        Me.CurrentImageTextbox.Size = New System.Drawing.Size(192, 20)
        Me.CurrentImageTextbox.TabIndex = 14
        Me.CurrentImageTextbox.TabStop = False
        Me.CurrentImageTextbox.Text = "(No Image Loaded)"
        '
        'CurrentImageLabel
        '
        Me.CurrentImageLabel.Location = New System.Drawing.Point(160, 95)
        Me.CurrentImageLabel.Name = "CurrentImageLabel"
        Me.CurrentImageLabel.Size = New System.Drawing.Size(80, 16)
        Me.CurrentImageLabel.TabIndex = 13
        Me.CurrentImageLabel.Text = "Current Image:"
        '
        'OpenImageButton
        '
        Me.OpenImageButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpenImageButton.Location = New System.Drawing.Point(24, 24)
        Me.OpenImageButton.Name = "OpenImageButton"
        Me.OpenImageButton.Size = New System.Drawing.Size(112, 40)
        Me.OpenImageButton.TabIndex = 0
        Me.OpenImageButton.Text = "Open Image"
        '
        'FirstImageButton
        '
        Me.FirstImageButton.Enabled = False
        Me.FirstImageButton.Location = New System.Drawing.Point(424, 16)
        Me.FirstImageButton.Name = "FirstImageButton"
        Me.FirstImageButton.Size = New System.Drawing.Size(94, 24)
        Me.FirstImageButton.TabIndex = 4
        Me.FirstImageButton.Text = "First Image"
        '
        'PreviousImageButton
        '
        Me.PreviousImageButton.Enabled = False
        Me.PreviousImageButton.Location = New System.Drawing.Point(768, 16)
        Me.PreviousImageButton.Name = "PreviousImageButton"
        Me.PreviousImageButton.Size = New System.Drawing.Size(94, 24)
        Me.PreviousImageButton.TabIndex = 6
        Me.PreviousImageButton.Text = "Previous Image"
        '
        'NextImageButton
        '
        Me.NextImageButton.Enabled = False
        Me.NextImageButton.Location = New System.Drawing.Point(936, 16)
        Me.NextImageButton.Name = "NextImageButton"
        Me.NextImageButton.Size = New System.Drawing.Size(94, 24)
        Me.NextImageButton.TabIndex = 7
        Me.NextImageButton.Text = "Next Image"
        '
        'LastImageButton
        '
        Me.LastImageButton.Enabled = False
        Me.LastImageButton.Location = New System.Drawing.Point(592, 16)
        Me.LastImageButton.Name = "LastImageButton"
        Me.LastImageButton.Size = New System.Drawing.Size(94, 24)
        Me.LastImageButton.TabIndex = 5
        Me.LastImageButton.Text = "Last Image"
        '
        'CurrentFolderLabel
        '
        Me.CurrentFolderLabel.Location = New System.Drawing.Point(160, 64)
        Me.CurrentFolderLabel.Name = "CurrentFolderLabel"
        Me.CurrentFolderLabel.Size = New System.Drawing.Size(80, 16)
        Me.CurrentFolderLabel.TabIndex = 11
        Me.CurrentFolderLabel.Text = "Current Folder:"
        '
        'CurrentFolderTextbox
        '
        Me.CurrentFolderTextbox.BackColor = System.Drawing.Color.White
        Me.CurrentFolderTextbox.Location = New System.Drawing.Point(248, 56)
        Me.CurrentFolderTextbox.Name = "CurrentFolderTextbox"
        Me.CurrentFolderTextbox.ReadOnly = True
        Me.CurrentFolderTextbox.Size = New System.Drawing.Size(784, 20)
        Me.CurrentFolderTextbox.TabIndex = 12
        Me.CurrentFolderTextbox.TabStop = False
        Me.CurrentFolderTextbox.Text = "(No Image Loaded)"
        '
        'ExitButton
        '
        Me.ExitButton.Location = New System.Drawing.Point(1072, 32)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(56, 24)
        Me.ExitButton.TabIndex = 8
        Me.ExitButton.Text = "Exit"
        '
        'FilterModeLabel
        '
        Me.FilterModeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterModeLabel.Location = New System.Drawing.Point(705, 98)
        Me.FilterModeLabel.Name = "FilterModeLabel"
        Me.FilterModeLabel.Size = New System.Drawing.Size(72, 16)
        Me.FilterModeLabel.TabIndex = 16
        Me.FilterModeLabel.Text = "Filter Mode:"
        '
        'FilterModeTextbox
        '
        Me.FilterModeTextbox.BackColor = System.Drawing.Color.White
        Me.FilterModeTextbox.Location = New System.Drawing.Point(776, 93)
        Me.FilterModeTextbox.Name = "FilterModeTextbox"
        Me.FilterModeTextbox.ReadOnly = True
        Me.FilterModeTextbox.Size = New System.Drawing.Size(40, 20)
        Me.FilterModeTextbox.TabIndex = 17
        Me.FilterModeTextbox.TabStop = False
        Me.FilterModeTextbox.Text = "*.*"
        '
        'DeleteButton
        '
        Me.DeleteButton.Enabled = False
        Me.DeleteButton.Location = New System.Drawing.Point(576, 784)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(96, 24)
        Me.DeleteButton.TabIndex = 9
        Me.DeleteButton.Text = "Delete Image(s)"
        '
        'SyncButton
        '
        Me.SyncButton.Enabled = False
        Me.SyncButton.Image = CType(resources.GetObject("SyncButton.Image"), System.Drawing.Image)
        Me.SyncButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SyncButton.Location = New System.Drawing.Point(40, 384)
        Me.SyncButton.Name = "SyncButton"
        Me.SyncButton.Size = New System.Drawing.Size(80, 80)
        Me.SyncButton.TabIndex = 2
        '
        'RawVersionLabel
        '
        Me.RawVersionLabel.Location = New System.Drawing.Point(24, 208)
        Me.RawVersionLabel.Name = "RawVersionLabel"
        Me.RawVersionLabel.Size = New System.Drawing.Size(112, 32)
        Me.RawVersionLabel.TabIndex = 20
        Me.RawVersionLabel.Text = "RAW Version Of This File Located?"
        Me.RawVersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RawVersionLabel.Visible = False
        '
        'RawVersionStatusLabel
        '
        Me.RawVersionStatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RawVersionStatusLabel.ForeColor = System.Drawing.Color.Red
        Me.RawVersionStatusLabel.Location = New System.Drawing.Point(56, 256)
        Me.RawVersionStatusLabel.Name = "RawVersionStatusLabel"
        Me.RawVersionStatusLabel.Size = New System.Drawing.Size(48, 32)
        Me.RawVersionStatusLabel.TabIndex = 21
        Me.RawVersionStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RawVersionStatusLabel.Visible = False
        '
        'TotalRawFilesLabel
        '
        Me.TotalRawFilesLabel.Location = New System.Drawing.Point(14, 640)
        Me.TotalRawFilesLabel.Name = "TotalRawFilesLabel"
        Me.TotalRawFilesLabel.Size = New System.Drawing.Size(136, 32)
        Me.TotalRawFilesLabel.TabIndex = 24
        Me.TotalRawFilesLabel.Text = "Total RAW Files Located:"
        Me.TotalRawFilesLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TotalRawFilesLabel.Visible = False
        '
        'TotalRawFilesStatusLabel
        '
        Me.TotalRawFilesStatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalRawFilesStatusLabel.ForeColor = System.Drawing.Color.Red
        Me.TotalRawFilesStatusLabel.Location = New System.Drawing.Point(48, 680)
        Me.TotalRawFilesStatusLabel.Name = "TotalRawFilesStatusLabel"
        Me.TotalRawFilesStatusLabel.Size = New System.Drawing.Size(56, 32)
        Me.TotalRawFilesStatusLabel.TabIndex = 25
        Me.TotalRawFilesStatusLabel.Text = "0"
        Me.TotalRawFilesStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TotalRawFilesStatusLabel.Visible = False
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem12, Me.MenuItem84, Me.MenuItem19, Me.MenuItem2, Me.MenuItem36, Me.MenuItem125, Me.MenuItem1})
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 0
        Me.MenuItem12.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem13, Me.MenuItem14, Me.MenuItem16, Me.MenuItem15})
        Me.MenuItem12.Text = "File"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 0
        Me.MenuItem13.Text = "Open File"
        '
        'MenuItem14
        '
        Me.MenuItem14.Enabled = False
        Me.MenuItem14.Index = 1
        Me.MenuItem14.Text = "Close File"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 2
        Me.MenuItem16.Text = "-"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 3
        Me.MenuItem15.Text = "Exit"
        '
        'MenuItem84
        '
        Me.MenuItem84.Index = 1
        Me.MenuItem84.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem85, Me.MenuItem86, Me.MenuItem90, Me.MenuItem87, Me.MenuItem88, Me.MenuItem91, Me.MenuItem89})
        Me.MenuItem84.Text = "Edit"
        '
        'MenuItem85
        '
        Me.MenuItem85.Enabled = False
        Me.MenuItem85.Index = 0
        Me.MenuItem85.Text = "Select File"
        '
        'MenuItem86
        '
        Me.MenuItem86.Enabled = False
        Me.MenuItem86.Index = 1
        Me.MenuItem86.Text = "Select All Files"
        '
        'MenuItem90
        '
        Me.MenuItem90.Index = 2
        Me.MenuItem90.Text = "-"
        '
        'MenuItem87
        '
        Me.MenuItem87.Enabled = False
        Me.MenuItem87.Index = 3
        Me.MenuItem87.Text = "Deselect File"
        '
        'MenuItem88
        '
        Me.MenuItem88.Enabled = False
        Me.MenuItem88.Index = 4
        Me.MenuItem88.Text = "Deselect All Files"
        '
        'MenuItem91
        '
        Me.MenuItem91.Index = 5
        Me.MenuItem91.Text = "-"
        '
        'MenuItem89
        '
        Me.MenuItem89.Enabled = False
        Me.MenuItem89.Index = 6
        Me.MenuItem89.Text = "Process Selected File(s)"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 2
        Me.MenuItem19.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem20, Me.MenuItem38, Me.MenuItem40, Me.MenuItem21, Me.MenuItem22, Me.MenuItem123, Me.MenuItem122})
        Me.MenuItem19.Text = "View"
        '
        'MenuItem20
        '
        Me.MenuItem20.Enabled = False
        Me.MenuItem20.Index = 0
        Me.MenuItem20.Text = "Fullscreen"
        '
        'MenuItem38
        '
        Me.MenuItem38.Enabled = False
        Me.MenuItem38.Index = 1
        Me.MenuItem38.Text = "Fullsize Zoom [1:1]"
        '
        'MenuItem40
        '
        Me.MenuItem40.Index = 2
        Me.MenuItem40.Text = "-"
        '
        'MenuItem21
        '
        Me.MenuItem21.Enabled = False
        Me.MenuItem21.Index = 3
        Me.MenuItem21.Text = "Slideshow"
        '
        'MenuItem22
        '
        Me.MenuItem22.Enabled = False
        Me.MenuItem22.Index = 4
        Me.MenuItem22.Text = "Fullscreen Slideshow"
        '
        'MenuItem123
        '
        Me.MenuItem123.Index = 5
        Me.MenuItem123.Text = "-"
        '
        'MenuItem122
        '
        Me.MenuItem122.Index = 6
        Me.MenuItem122.Text = "Hide Picture Viewer Pro"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem63, Me.MenuItem64, Me.MenuItem7, Me.MenuItem8, Me.MenuItem9, Me.MenuItem101, Me.MenuItem4, Me.MenuItem3, Me.MenuItem27, Me.MenuItem47, Me.MenuItem48, Me.MenuItem49, Me.MenuItem98, Me.MenuItem17, Me.MenuItem5, Me.MenuItem6, Me.MenuItem26, Me.MenuItem97, Me.MenuItem103, Me.MenuItem102, Me.MenuItem104, Me.MenuItem95, Me.MenuItem126, Me.MenuItem129, Me.MenuItem92, Me.MenuItem93, Me.MenuItem56, Me.MenuItem57})
        Me.MenuItem2.Text = "Options"
        '
        'MenuItem63
        '
        Me.MenuItem63.Index = 0
        Me.MenuItem63.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem65, Me.MenuItem66, Me.MenuItem67, Me.MenuItem68, Me.MenuItem69, Me.MenuItem70, Me.MenuItem71, Me.MenuItem72, Me.MenuItem73, Me.MenuItem74, Me.MenuItem75, Me.MenuItem76, Me.MenuItem77, Me.MenuItem78, Me.MenuItem79})
        Me.MenuItem63.Text = "Camera RAW File Format"
        '
        'MenuItem65
        '
        Me.MenuItem65.Index = 0
        Me.MenuItem65.Text = "Canon (CRW)"
        '
        'MenuItem66
        '
        Me.MenuItem66.Checked = True
        Me.MenuItem66.Index = 1
        Me.MenuItem66.Text = "Canon SLR (CR2)"
        '
        'MenuItem67
        '
        Me.MenuItem67.Index = 2
        Me.MenuItem67.Text = "Casio (BAY)"
        '
        'MenuItem68
        '
        Me.MenuItem68.Index = 3
        Me.MenuItem68.Text = "Digital Negative (DNG)"
        '
        'MenuItem69
        '
        Me.MenuItem69.Index = 4
        Me.MenuItem69.Text = "Foveon (X3F)"
        '
        'MenuItem70
        '
        Me.MenuItem70.Index = 5
        Me.MenuItem70.Text = "Fuji (RAF)"
        '
        'MenuItem71
        '
        Me.MenuItem71.Index = 6
        Me.MenuItem71.Text = "Kodak (KDC)"
        '
        'MenuItem72
        '
        Me.MenuItem72.Index = 7
        Me.MenuItem72.Text = "Konica Minolta (MRW)"
        '
        'MenuItem73
        '
        Me.MenuItem73.Index = 8
        Me.MenuItem73.Text = "Leica (RAW)"
        '
        'MenuItem74
        '
        Me.MenuItem74.Index = 9
        Me.MenuItem74.Text = "Nikon (NEF)"
        '
        'MenuItem75
        '
        Me.MenuItem75.Index = 10
        Me.MenuItem75.Text = "Olympus (ORF)"
        '
        'MenuItem76
        '
        Me.MenuItem76.Index = 11
        Me.MenuItem76.Text = "Panasonic (RAW)"
        '
        'MenuItem77
        '
        Me.MenuItem77.Index = 12
        Me.MenuItem77.Text = "Pentax (PEF)"
        '
        'MenuItem78
        '
        Me.MenuItem78.Index = 13
        Me.MenuItem78.Text = "Sigma (X3F)"
        '
        'MenuItem79
        '
        Me.MenuItem79.Index = 14
        Me.MenuItem79.Text = "Sony (SRF)"
        '
        'MenuItem64
        '
        Me.MenuItem64.Index = 1
        Me.MenuItem64.Text = "-"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 2
        Me.MenuItem7.Text = "Slideshow Speed: Slow"
        '
        'MenuItem8
        '
        Me.MenuItem8.Checked = True
        Me.MenuItem8.Index = 3
        Me.MenuItem8.Text = "Slideshow Speed: Medium"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 4
        Me.MenuItem9.Text = "Slideshow Speed: Fast"
        '
        'MenuItem101
        '
        Me.MenuItem101.Index = 5
        Me.MenuItem101.Text = "Slideshow Speed: Maximum"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 6
        Me.MenuItem4.Text = "-"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 7
        Me.MenuItem3.Text = "Repeat Slideshow"
        '
        'MenuItem27
        '
        Me.MenuItem27.Index = 8
        Me.MenuItem27.Text = "-"
        '
        'MenuItem47
        '
        Me.MenuItem47.Index = 9
        Me.MenuItem47.Text = "Wallpaper Style: Centred"
        '
        'MenuItem48
        '
        Me.MenuItem48.Index = 10
        Me.MenuItem48.Text = "Wallpaper Style: Tiled"
        '
        'MenuItem49
        '
        Me.MenuItem49.Checked = True
        Me.MenuItem49.Index = 11
        Me.MenuItem49.Text = "Wallpaper Style: Stretched"
        '
        'MenuItem98
        '
        Me.MenuItem98.Index = 12
        Me.MenuItem98.Text = "-"
        '
        'MenuItem17
        '
        Me.MenuItem17.Checked = True
        Me.MenuItem17.Index = 13
        Me.MenuItem17.Text = "Show Fullscreen Info Bars"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 14
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem18, Me.MenuItem23, Me.MenuItem24, Me.MenuItem96})
        Me.MenuItem5.Text = "Fullscreen Info Bars Font Size"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 0
        Me.MenuItem18.Text = "Tiny (8 Point)"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 1
        Me.MenuItem23.Text = "Small (10 Point)"
        '
        'MenuItem24
        '
        Me.MenuItem24.Checked = True
        Me.MenuItem24.Index = 2
        Me.MenuItem24.Text = "Medium (12 Point)"
        '
        'MenuItem96
        '
        Me.MenuItem96.Index = 3
        Me.MenuItem96.Text = "Large (14 Point)"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 15
        Me.MenuItem6.Text = "-"
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 16
        Me.MenuItem26.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem99, Me.MenuItem100})
        Me.MenuItem26.Text = "Aspect Ratio Mode"
        '
        'MenuItem99
        '
        Me.MenuItem99.Checked = True
        Me.MenuItem99.Index = 0
        Me.MenuItem99.Text = "Locked"
        '
        'MenuItem100
        '
        Me.MenuItem100.Index = 1
        Me.MenuItem100.Text = "Manual (Force To Fit)"
        '
        'MenuItem97
        '
        Me.MenuItem97.Index = 17
        Me.MenuItem97.Text = "Auto Expand Small Images"
        '
        'MenuItem103
        '
        Me.MenuItem103.Index = 18
        Me.MenuItem103.Text = "-"
        '
        'MenuItem102
        '
        Me.MenuItem102.Index = 19
        Me.MenuItem102.Text = "Enable Transparency"
        '
        'MenuItem104
        '
        Me.MenuItem104.Index = 20
        Me.MenuItem104.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem50, Me.MenuItem105, Me.MenuItem106, Me.MenuItem107, Me.MenuItem108, Me.MenuItem109, Me.MenuItem110, Me.MenuItem111, Me.MenuItem112, Me.MenuItem113, Me.MenuItem114})
        Me.MenuItem104.Text = "Transparency Level"
        '
        'MenuItem50
        '
        Me.MenuItem50.Index = 0
        Me.MenuItem50.Text = "0%"
        '
        'MenuItem105
        '
        Me.MenuItem105.Index = 1
        Me.MenuItem105.Text = "10%"
        '
        'MenuItem106
        '
        Me.MenuItem106.Index = 2
        Me.MenuItem106.Text = "20%"
        '
        'MenuItem107
        '
        Me.MenuItem107.Index = 3
        Me.MenuItem107.Text = "30%"
        '
        'MenuItem108
        '
        Me.MenuItem108.Index = 4
        Me.MenuItem108.Text = "40%"
        '
        'MenuItem109
        '
        Me.MenuItem109.Index = 5
        Me.MenuItem109.Text = "50%"
        '
        'MenuItem110
        '
        Me.MenuItem110.Index = 6
        Me.MenuItem110.Text = "60%"
        '
        'MenuItem111
        '
        Me.MenuItem111.Checked = True
        Me.MenuItem111.Index = 7
        Me.MenuItem111.Text = "70%"
        '
        'MenuItem112
        '
        Me.MenuItem112.Index = 8
        Me.MenuItem112.Text = "80%"
        '
        'MenuItem113
        '
        Me.MenuItem113.Index = 9
        Me.MenuItem113.Text = "90%"
        '
        'MenuItem114
        '
        Me.MenuItem114.Index = 10
        Me.MenuItem114.Text = "100%"
        '
        'MenuItem95
        '
        Me.MenuItem95.Index = 21
        Me.MenuItem95.Text = "-"
        '
        'MenuItem126
        '
        Me.MenuItem126.Index = 22
        Me.MenuItem126.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem127, Me.MenuItem128})
        Me.MenuItem126.Text = "Regional Date Format"
        '
        'MenuItem127
        '
        Me.MenuItem127.Index = 0
        Me.MenuItem127.Text = "UK"
        '
        'MenuItem128
        '
        Me.MenuItem128.Index = 1
        Me.MenuItem128.Text = "US"
        '
        'MenuItem129
        '
        Me.MenuItem129.Index = 23
        Me.MenuItem129.Text = "-"
        '
        'MenuItem92
        '
        Me.MenuItem92.Checked = True
        Me.MenuItem92.Index = 24
        Me.MenuItem92.Text = "Display Mode: Colour"
        '
        'MenuItem93
        '
        Me.MenuItem93.Index = 25
        Me.MenuItem93.Text = "Display Mode: Greyscale"
        '
        'MenuItem56
        '
        Me.MenuItem56.Index = 26
        Me.MenuItem56.Text = "-"
        '
        'MenuItem57
        '
        Me.MenuItem57.Index = 27
        Me.MenuItem57.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem82, Me.MenuItem58, Me.MenuItem59, Me.MenuItem54, Me.MenuItem55, Me.MenuItem60, Me.MenuItem61, Me.MenuItem62, Me.MenuItem94, Me.MenuItem115})
        Me.MenuItem57.Text = "Interface Colour Scheme"
        '
        'MenuItem82
        '
        Me.MenuItem82.Checked = True
        Me.MenuItem82.Index = 0
        Me.MenuItem82.Text = "Deep Sky Blue"
        '
        'MenuItem58
        '
        Me.MenuItem58.Index = 1
        Me.MenuItem58.Text = "Light Grey"
        '
        'MenuItem59
        '
        Me.MenuItem59.Index = 2
        Me.MenuItem59.Text = "Orange"
        '
        'MenuItem54
        '
        Me.MenuItem54.Index = 3
        Me.MenuItem54.Text = "Violet"
        '
        'MenuItem55
        '
        Me.MenuItem55.Index = 4
        Me.MenuItem55.Text = "Light Sky Blue"
        '
        'MenuItem60
        '
        Me.MenuItem60.Index = 5
        Me.MenuItem60.Text = "Indian Red"
        '
        'MenuItem61
        '
        Me.MenuItem61.Index = 6
        Me.MenuItem61.Text = "Plum"
        '
        'MenuItem62
        '
        Me.MenuItem62.Index = 7
        Me.MenuItem62.Text = "Goldenrod"
        '
        'MenuItem94
        '
        Me.MenuItem94.Index = 8
        Me.MenuItem94.Text = "Pastel Green"
        '
        'MenuItem115
        '
        Me.MenuItem115.Index = 9
        Me.MenuItem115.Text = "Chocolate Brown"
        '
        'MenuItem36
        '
        Me.MenuItem36.Index = 4
        Me.MenuItem36.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem37, Me.MenuItem51, Me.MenuItem44, Me.MenuItem42, Me.MenuItem43, Me.MenuItem81, Me.MenuItem80, Me.MenuItem83})
        Me.MenuItem36.Text = "Tools"
        '
        'MenuItem37
        '
        Me.MenuItem37.Enabled = False
        Me.MenuItem37.Index = 0
        Me.MenuItem37.Text = "Email Current Image"
        '
        'MenuItem51
        '
        Me.MenuItem51.Enabled = False
        Me.MenuItem51.Index = 1
        Me.MenuItem51.Text = "Set Image As  Wallpaper"
        '
        'MenuItem44
        '
        Me.MenuItem44.Index = 2
        Me.MenuItem44.Text = "-"
        '
        'MenuItem42
        '
        Me.MenuItem42.Enabled = False
        Me.MenuItem42.Index = 3
        Me.MenuItem42.Text = "Explore Folder"
        '
        'MenuItem43
        '
        Me.MenuItem43.Enabled = False
        Me.MenuItem43.Index = 4
        Me.MenuItem43.Text = "RAWSync! Folder"
        '
        'MenuItem81
        '
        Me.MenuItem81.Index = 5
        Me.MenuItem81.Text = "-"
        '
        'MenuItem80
        '
        Me.MenuItem80.Index = 6
        Me.MenuItem80.Text = "LCD Dead Pixel Test"
        '
        'MenuItem83
        '
        Me.MenuItem83.Index = 7
        Me.MenuItem83.Text = "'Year At A Glance' Calendar"
        '
        'MenuItem125
        '
        Me.MenuItem125.Index = 5
        Me.MenuItem125.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem124, Me.MenuItem53, Me.MenuItem41, Me.MenuItem52})
        Me.MenuItem125.Text = "Info"
        '
        'MenuItem124
        '
        Me.MenuItem124.Enabled = False
        Me.MenuItem124.Index = 0
        Me.MenuItem124.Text = "Show Camera Model"
        '
        'MenuItem53
        '
        Me.MenuItem53.Enabled = False
        Me.MenuItem53.Index = 1
        Me.MenuItem53.Text = "Show Shot Taken Info"
        '
        'MenuItem41
        '
        Me.MenuItem41.Enabled = False
        Me.MenuItem41.Index = 2
        Me.MenuItem41.Text = "Show File Exif Info"
        '
        'MenuItem52
        '
        Me.MenuItem52.Enabled = False
        Me.MenuItem52.Index = 3
        Me.MenuItem52.Text = "Show Folder Report"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 6
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem25, Me.MenuItem132, Me.MenuItem130, Me.MenuItem46, Me.MenuItem11, Me.MenuItem116, Me.MenuItem131, Me.MenuItem45, Me.MenuItem39, Me.MenuItem10})
        Me.MenuItem1.Text = "Help"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 0
        Me.MenuItem25.Text = "Visit Support Website"
        '
        'MenuItem132
        '
        Me.MenuItem132.Index = 1
        Me.MenuItem132.Text = "-"
        '
        'MenuItem130
        '
        Me.MenuItem130.Index = 2
        Me.MenuItem130.Text = "Check For Updates"
        '
        'MenuItem46
        '
        Me.MenuItem46.Index = 3
        Me.MenuItem46.Text = "-"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 4
        Me.MenuItem11.Text = "Using Picture Viewer Pro"
        '
        'MenuItem116
        '
        Me.MenuItem116.Index = 5
        Me.MenuItem116.Text = "Send Us An Email"
        '
        'MenuItem131
        '
        Me.MenuItem131.Index = 6
        Me.MenuItem131.Text = "-"
        '
        'MenuItem45
        '
        Me.MenuItem45.Index = 7
        Me.MenuItem45.Text = "Show Keyboard Controls"
        '
        'MenuItem39
        '
        Me.MenuItem39.Index = 8
        Me.MenuItem39.Text = "-"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 9
        Me.MenuItem10.Text = "About Picture Viewer Pro"
        '
        'RawSubfolderLabel
        '
        Me.RawSubfolderLabel.Location = New System.Drawing.Point(904, 104)
        Me.RawSubfolderLabel.Name = "RawSubfolderLabel"
        Me.RawSubfolderLabel.Size = New System.Drawing.Size(136, 16)
        Me.RawSubfolderLabel.TabIndex = 18
        Me.RawSubfolderLabel.Text = "RAW Subfolder Located:"
        Me.RawSubfolderLabel.Visible = False
        '
        'RawSubfolderStatusLabel
        '
        Me.RawSubfolderStatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RawSubfolderStatusLabel.ForeColor = System.Drawing.Color.Red
        Me.RawSubfolderStatusLabel.Location = New System.Drawing.Point(1048, 96)
        Me.RawSubfolderStatusLabel.Name = "RawSubfolderStatusLabel"
        Me.RawSubfolderStatusLabel.Size = New System.Drawing.Size(48, 32)
        Me.RawSubfolderStatusLabel.TabIndex = 19
        Me.RawSubfolderStatusLabel.Visible = False
        '
        'SyncStatusLabel
        '
        Me.SyncStatusLabel.BackColor = System.Drawing.Color.Red
        Me.SyncStatusLabel.Location = New System.Drawing.Point(64, 736)
        Me.SyncStatusLabel.Name = "SyncStatusLabel"
        Me.SyncStatusLabel.Size = New System.Drawing.Size(24, 24)
        Me.SyncStatusLabel.TabIndex = 26
        Me.SyncStatusLabel.Visible = False
        '
        'FileNumberLabel
        '
        Me.FileNumberLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileNumberLabel.Location = New System.Drawing.Point(464, 93)
        Me.FileNumberLabel.Name = "FileNumberLabel"
        Me.FileNumberLabel.Size = New System.Drawing.Size(208, 24)
        Me.FileNumberLabel.TabIndex = 15
        Me.FileNumberLabel.Visible = False
        '
        'FileSizeLabel
        '
        Me.FileSizeLabel.Location = New System.Drawing.Point(1034, 787)
        Me.FileSizeLabel.Name = "FileSizeLabel"
        Me.FileSizeLabel.Size = New System.Drawing.Size(64, 16)
        Me.FileSizeLabel.TabIndex = 30
        Me.FileSizeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FileSizeLabel.Visible = False
        '
        'DeleteRawCheckBox
        '
        Me.DeleteRawCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DeleteRawCheckBox.Location = New System.Drawing.Point(712, 784)
        Me.DeleteRawCheckBox.Name = "DeleteRawCheckBox"
        Me.DeleteRawCheckBox.Size = New System.Drawing.Size(88, 24)
        Me.DeleteRawCheckBox.TabIndex = 10
        Me.DeleteRawCheckBox.Text = "Delete Raw"
        '
        'CloseImageButton
        '
        Me.CloseImageButton.Enabled = False
        Me.CloseImageButton.Location = New System.Drawing.Point(24, 96)
        Me.CloseImageButton.Name = "CloseImageButton"
        Me.CloseImageButton.Size = New System.Drawing.Size(112, 40)
        Me.CloseImageButton.TabIndex = 1
        Me.CloseImageButton.Text = "Close Image"
        '
        'SlideShowLabel
        '
        Me.SlideShowLabel.BackColor = System.Drawing.Color.White
        Me.SlideShowLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SlideShowLabel.ForeColor = System.Drawing.Color.Blue
        Me.SlideShowLabel.Location = New System.Drawing.Point(160, 784)
        Me.SlideShowLabel.Name = "SlideShowLabel"
        Me.SlideShowLabel.Size = New System.Drawing.Size(233, 24)
        Me.SlideShowLabel.TabIndex = 27
        Me.SlideShowLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SlideShowLabel.Visible = False
        '
        'RepeatLabel
        '
        Me.RepeatLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RepeatLabel.ForeColor = System.Drawing.Color.Red
        Me.RepeatLabel.Location = New System.Drawing.Point(395, 784)
        Me.RepeatLabel.Name = "RepeatLabel"
        Me.RepeatLabel.Size = New System.Drawing.Size(64, 24)
        Me.RepeatLabel.TabIndex = 28
        Me.RepeatLabel.Text = "[Repeat]"
        Me.RepeatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RepeatLabel.Visible = False
        '
        'ExploreButton
        '
        Me.ExploreButton.Enabled = False
        Me.ExploreButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExploreButton.Location = New System.Drawing.Point(248, 16)
        Me.ExploreButton.Name = "ExploreButton"
        Me.ExploreButton.Size = New System.Drawing.Size(94, 24)
        Me.ExploreButton.TabIndex = 3
        Me.ExploreButton.Text = "Explore Folder"
        '
        'SyncLabel
        '
        Me.SyncLabel.Enabled = False
        Me.SyncLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyncLabel.ForeColor = System.Drawing.Color.Green
        Me.SyncLabel.Location = New System.Drawing.Point(51, 442)
        Me.SyncLabel.Name = "SyncLabel"
        Me.SyncLabel.Size = New System.Drawing.Size(64, 16)
        Me.SyncLabel.TabIndex = 22
        Me.SyncLabel.Text = "RAWSync!"
        Me.SyncLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ImageSizeLabel
        '
        Me.ImageSizeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ImageSizeLabel.Location = New System.Drawing.Point(832, 782)
        Me.ImageSizeLabel.Name = "ImageSizeLabel"
        Me.ImageSizeLabel.Size = New System.Drawing.Size(184, 24)
        Me.ImageSizeLabel.TabIndex = 29
        Me.ImageSizeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ImageSizeLabel.Visible = False
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenu = Me.SystemTrayMenu
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Picture Viewer Pro"
        Me.NotifyIcon1.Visible = True
        '
        'SystemTrayMenu
        '
        Me.SystemTrayMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem34, Me.MenuItem121, Me.MenuItem30, Me.MenuItem31, Me.MenuItem32, Me.MenuItem35, Me.MenuItem117, Me.MenuItem120, Me.MenuItem119, Me.MenuItem118, Me.MenuItem29, Me.MenuItem33, Me.MenuItem28})
        '
        'MenuItem34
        '
        Me.MenuItem34.Index = 0
        Me.MenuItem34.Text = "Show Picture Viewer Pro"
        '
        'MenuItem121
        '
        Me.MenuItem121.Index = 1
        Me.MenuItem121.Text = "Hide Picture Viewer Pro"
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 2
        Me.MenuItem30.Text = "-"
        '
        'MenuItem31
        '
        Me.MenuItem31.Index = 3
        Me.MenuItem31.Text = "Open File"
        '
        'MenuItem32
        '
        Me.MenuItem32.Enabled = False
        Me.MenuItem32.Index = 4
        Me.MenuItem32.Text = "Close File"
        '
        'MenuItem35
        '
        Me.MenuItem35.Index = 5
        Me.MenuItem35.Text = "-"
        '
        'MenuItem117
        '
        Me.MenuItem117.Index = 6
        Me.MenuItem117.Text = "'Year At A Glance' Calendar"
        '
        'MenuItem120
        '
        Me.MenuItem120.Index = 7
        Me.MenuItem120.Text = "-"
        '
        'MenuItem119
        '
        Me.MenuItem119.Index = 8
        Me.MenuItem119.Text = "LCD Dead Pixel Test"
        '
        'MenuItem118
        '
        Me.MenuItem118.Index = 9
        Me.MenuItem118.Text = "-"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 10
        Me.MenuItem29.Text = "About Picture Viewer Pro"
        '
        'MenuItem33
        '
        Me.MenuItem33.Index = 11
        Me.MenuItem33.Text = "-"
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 12
        Me.MenuItem28.Text = "Exit"
        '
        'MessageLabel
        '
        Me.MessageLabel.BackColor = System.Drawing.Color.White
        Me.MessageLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageLabel.ForeColor = System.Drawing.Color.Black
        Me.MessageLabel.Location = New System.Drawing.Point(368, 408)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(520, 40)
        Me.MessageLabel.TabIndex = 23
        Me.MessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MessageLabel.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.Color.White
        Me.ProgressBar1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ProgressBar1.Location = New System.Drawing.Point(467, 122)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(349, 13)
        Me.ProgressBar1.TabIndex = 31
        Me.ProgressBar1.Visible = False
        '
        'MainForm
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1168, 822)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.ImageSizeLabel)
        Me.Controls.Add(Me.SyncLabel)
        Me.Controls.Add(Me.ExploreButton)
        Me.Controls.Add(Me.RepeatLabel)
        Me.Controls.Add(Me.SlideShowLabel)
        Me.Controls.Add(Me.CloseImageButton)
        Me.Controls.Add(Me.DeleteRawCheckBox)
        Me.Controls.Add(Me.FileSizeLabel)
        Me.Controls.Add(Me.FileNumberLabel)
        Me.Controls.Add(Me.SyncStatusLabel)
        Me.Controls.Add(Me.RawSubfolderStatusLabel)
        Me.Controls.Add(Me.RawSubfolderLabel)
        Me.Controls.Add(Me.TotalRawFilesStatusLabel)
        Me.Controls.Add(Me.TotalRawFilesLabel)
        Me.Controls.Add(Me.RawVersionStatusLabel)
        Me.Controls.Add(Me.RawVersionLabel)
        Me.Controls.Add(Me.SyncButton)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.FilterModeTextbox)
        Me.Controls.Add(Me.FilterModeLabel)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.CurrentFolderTextbox)
        Me.Controls.Add(Me.CurrentFolderLabel)
        Me.Controls.Add(Me.LastImageButton)
        Me.Controls.Add(Me.NextImageButton)
        Me.Controls.Add(Me.PreviousImageButton)
        Me.Controls.Add(Me.FirstImageButton)
        Me.Controls.Add(Me.CurrentImageLabel)
        Me.Controls.Add(Me.CurrentImageTextbox)
        Me.Controls.Add(Me.OpenImageButton)
        Me.Controls.Add(Me.ImagePictureBox)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu1
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.ImagePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
