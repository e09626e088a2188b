Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.picBox1 = New System.Windows.Forms.PictureBox
        Me.lblH0 = New System.Windows.Forms.Label
        Me.lblH1 = New System.Windows.Forms.Label
        Me.lblH2 = New System.Windows.Forms.Label
        Me.lblH3 = New System.Windows.Forms.Label
        Me.lblH4 = New System.Windows.Forms.Label
        Me.lblH5 = New System.Windows.Forms.Label
        Me.lblH6 = New System.Windows.Forms.Label
        Me.lblH7 = New System.Windows.Forms.Label
        Me.lblH8 = New System.Windows.Forms.Label
        Me.lblT8 = New System.Windows.Forms.Label
        Me.lblT7 = New System.Windows.Forms.Label
        Me.lblT6 = New System.Windows.Forms.Label
        Me.lblT5 = New System.Windows.Forms.Label
        Me.lblT4 = New System.Windows.Forms.Label
        Me.lblT3 = New System.Windows.Forms.Label
        Me.lblT2 = New System.Windows.Forms.Label
        Me.lblT1 = New System.Windows.Forms.Label
        Me.lblT0 = New System.Windows.Forms.Label
        Me.lblT10 = New System.Windows.Forms.Label
        Me.lblH10 = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.Files = New System.Windows.Forms.ToolStripDropDownButton
        Me.OpenFile = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.PrinterPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Logger = New System.Windows.Forms.ToolStripDropDownButton
        Me.Version = New System.Windows.Forms.ToolStripDropDownButton
        Me.Exitb = New System.Windows.Forms.ToolStripDropDownButton
        Me.CobH1 = New System.Windows.Forms.ComboBox
        Me.cobH2 = New System.Windows.Forms.ComboBox
        Me.CobT2 = New System.Windows.Forms.ComboBox
        Me.lblTime1 = New System.Windows.Forms.Label
        Me.lblTime2 = New System.Windows.Forms.Label
        Me.lblTime3 = New System.Windows.Forms.Label
        Me.lblTime4 = New System.Windows.Forms.Label
        Me.lblTime7 = New System.Windows.Forms.Label
        Me.lblTime5 = New System.Windows.Forms.Label
        Me.lblTime6 = New System.Windows.Forms.Label
        Me.btnLarge = New System.Windows.Forms.Button
        Me.btnSmall = New System.Windows.Forms.Button
        Me.btnUnit = New System.Windows.Forms.Button
        Me.btnTrace = New System.Windows.Forms.Button
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.lblTime = New System.Windows.Forms.Label
        Me.lblHumi = New System.Windows.Forms.Label
        Me.lblTemp = New System.Windows.Forms.Label
        Me.CobT1 = New System.Windows.Forms.ComboBox
        Me.btnStart = New System.Windows.Forms.Button
        Me.BtnStop = New System.Windows.Forms.Button
        Me.btnFloor = New System.Windows.Forms.Button
        Me.MSComm1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTN = New System.Windows.Forms.Label
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.lblTest = New System.Windows.Forms.Label
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.lblLicense = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.txtNote = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnEnter = New System.Windows.Forms.Button
        Me.Cob1 = New System.Windows.Forms.ComboBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.picBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "sine chip.ico")
        Me.ImageList1.Images.SetKeyName(1, "controls9.ico")
        Me.ImageList1.Images.SetKeyName(2, "WAYOUT.ICO")
        Me.ImageList1.Images.SetKeyName(3, "Tools 3.ico")
        '
        'picBox1
        '
        Me.picBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.picBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picBox1.Location = New System.Drawing.Point(90, 112)
        Me.picBox1.Name = "picBox1"
        Me.picBox1.Size = New System.Drawing.Size(828, 371)
        Me.picBox1.TabIndex = 30
        Me.picBox1.TabStop = False
        '
        'lblH0
        '
        Me.lblH0.AutoSize = True
        Me.lblH0.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblH0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblH0.Location = New System.Drawing.Point(924, 431)
        Me.lblH0.Name = "lblH0"
        Me.lblH0.Size = New System.Drawing.Size(26, 16)
        Me.lblH0.TabIndex = 38
        Me.lblH0.Text = "10"
        '
        'lblH1
        '
        Me.lblH1.AutoSize = True
        Me.lblH1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblH1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblH1.Location = New System.Drawing.Point(924, 395)
        Me.lblH1.Name = "lblH1"
        Me.lblH1.Size = New System.Drawing.Size(26, 16)
        Me.lblH1.TabIndex = 39
        Me.lblH1.Text = "20"
        '
        'lblH2
        '
        Me.lblH2.AutoSize = True
        Me.lblH2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblH2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblH2.Location = New System.Drawing.Point(924, 359)
        Me.lblH2.Name = "lblH2"
        Me.lblH2.Size = New System.Drawing.Size(26, 16)
        Me.lblH2.TabIndex = 40
        Me.lblH2.Text = "30"
        '
        'lblH3
        '
        Me.lblH3.AutoSize = True
        Me.lblH3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblH3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblH3.Location = New System.Drawing.Point(924, 323)
        Me.lblH3.Name = "lblH3"
        Me.lblH3.Size = New System.Drawing.Size(26, 16)
        Me.lblH3.TabIndex = 41
        Me.lblH3.Text = "40"
        '
        'lblH4
        '
        Me.lblH4.AutoSize = True
        Me.lblH4.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblH4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblH4.Location = New System.Drawing.Point(924, 287)
        Me.lblH4.Name = "lblH4"
        Me.lblH4.Size = New System.Drawing.Size(26, 16)
        Me.lblH4.TabIndex = 42
        Me.lblH4.Text = "50"
        '
        'lblH5
        '
        Me.lblH5.AutoSize = True
        Me.lblH5.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblH5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblH5.Location = New System.Drawing.Point(924, 251)
        Me.lblH5.Name = "lblH5"
        Me.lblH5.Size = New System.Drawing.Size(26, 16)
        Me.lblH5.TabIndex = 43
        Me.lblH5.Text = "60"
        '
        'lblH6
        '
        Me.lblH6.AutoSize = True
        Me.lblH6.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblH6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblH6.Location = New System.Drawing.Point(924, 215)
        Me.lblH6.Name = "lblH6"
        Me.lblH6.Size = New System.Drawing.Size(26, 16)
        Me.lblH6.TabIndex = 44
        Me.lblH6.Text = "70"
        '
        'lblH7
        '
        Me.lblH7.AutoSize = True
        Me.lblH7.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblH7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblH7.Location = New System.Drawing.Point(924, 179)
        Me.lblH7.Name = "lblH7"
        Me.lblH7.Size = New System.Drawing.Size(26, 16)
        Me.lblH7.TabIndex = 45
        Me.lblH7.Text = "80"
        '
        'lblH8
        '
        Me.lblH8.AutoSize = True
        Me.lblH8.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblH8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblH8.Location = New System.Drawing.Point(924, 143)
        Me.lblH8.Name = "lblH8"
        Me.lblH8.Size = New System.Drawing.Size(26, 16)
        Me.lblH8.TabIndex = 46
        Me.lblH8.Text = "90"
        '
        'lblT8
        '
        Me.lblT8.AutoSize = True
        Me.lblT8.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblT8.ForeColor = System.Drawing.Color.Red
        Me.lblT8.Location = New System.Drawing.Point(52, 143)
        Me.lblT8.Name = "lblT8"
        Me.lblT8.Size = New System.Drawing.Size(26, 16)
        Me.lblT8.TabIndex = 55
        Me.lblT8.Text = "90"
        '
        'lblT7
        '
        Me.lblT7.AutoSize = True
        Me.lblT7.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblT7.ForeColor = System.Drawing.Color.Red
        Me.lblT7.Location = New System.Drawing.Point(52, 179)
        Me.lblT7.Name = "lblT7"
        Me.lblT7.Size = New System.Drawing.Size(26, 16)
        Me.lblT7.TabIndex = 54
        Me.lblT7.Text = "80"
        '
        'lblT6
        '
        Me.lblT6.AutoSize = True
        Me.lblT6.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblT6.ForeColor = System.Drawing.Color.Red
        Me.lblT6.Location = New System.Drawing.Point(52, 215)
        Me.lblT6.Name = "lblT6"
        Me.lblT6.Size = New System.Drawing.Size(26, 16)
        Me.lblT6.TabIndex = 53
        Me.lblT6.Text = "70"
        '
        'lblT5
        '
        Me.lblT5.AutoSize = True
        Me.lblT5.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblT5.ForeColor = System.Drawing.Color.Red
        Me.lblT5.Location = New System.Drawing.Point(52, 251)
        Me.lblT5.Name = "lblT5"
        Me.lblT5.Size = New System.Drawing.Size(26, 16)
        Me.lblT5.TabIndex = 52
        Me.lblT5.Text = "60"
        '
        'lblT4
        '
        Me.lblT4.AutoSize = True
        Me.lblT4.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblT4.ForeColor = System.Drawing.Color.Red
        Me.lblT4.Location = New System.Drawing.Point(52, 287)
        Me.lblT4.Name = "lblT4"
        Me.lblT4.Size = New System.Drawing.Size(26, 16)
        Me.lblT4.TabIndex = 51
        Me.lblT4.Text = "50"
        '
        'lblT3
        '
        Me.lblT3.AutoSize = True
        Me.lblT3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblT3.ForeColor = System.Drawing.Color.Red
        Me.lblT3.Location = New System.Drawing.Point(52, 323)
        Me.lblT3.Name = "lblT3"
        Me.lblT3.Size = New System.Drawing.Size(26, 16)
        Me.lblT3.TabIndex = 50
        Me.lblT3.Text = "40"
        '
        'lblT2
        '
        Me.lblT2.AutoSize = True
        Me.lblT2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblT2.ForeColor = System.Drawing.Color.Red
        Me.lblT2.Location = New System.Drawing.Point(52, 359)
        Me.lblT2.Name = "lblT2"
        Me.lblT2.Size = New System.Drawing.Size(26, 16)
        Me.lblT2.TabIndex = 49
        Me.lblT2.Text = "30"
        '
        'lblT1
        '
        Me.lblT1.AutoSize = True
        Me.lblT1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblT1.ForeColor = System.Drawing.Color.Red
        Me.lblT1.Location = New System.Drawing.Point(52, 395)
        Me.lblT1.Name = "lblT1"
        Me.lblT1.Size = New System.Drawing.Size(26, 16)
        Me.lblT1.TabIndex = 48
        Me.lblT1.Text = "20"
        '
        'lblT0
        '
        Me.lblT0.AutoSize = True
        Me.lblT0.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblT0.ForeColor = System.Drawing.Color.Red
        Me.lblT0.Location = New System.Drawing.Point(52, 431)
        Me.lblT0.Name = "lblT0"
        Me.lblT0.Size = New System.Drawing.Size(26, 16)
        Me.lblT0.TabIndex = 47
        Me.lblT0.Text = "10"
        '
        'lblT10
        '
        Me.lblT10.AutoSize = True
        Me.lblT10.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblT10.ForeColor = System.Drawing.Color.Red
        Me.lblT10.Location = New System.Drawing.Point(52, 71)
        Me.lblT10.Name = "lblT10"
        Me.lblT10.Size = New System.Drawing.Size(24, 16)
        Me.lblT10.TabIndex = 56
        Me.lblT10.Text = "˚C"
        '
        'lblH10
        '
        Me.lblH10.AutoSize = True
        Me.lblH10.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblH10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblH10.Location = New System.Drawing.Point(922, 71)
        Me.lblH10.Name = "lblH10"
        Me.lblH10.Size = New System.Drawing.Size(45, 16)
        Me.lblH10.TabIndex = 57
        Me.lblH10.Text = "%RH"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(36, 36)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Files, Me.Logger, Me.Version, Me.Exitb})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1013, 58)
        Me.ToolStrip1.TabIndex = 58
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Files
        '
        Me.Files.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenFile, Me.SaveAs, Me.PrinterPToolStripMenuItem, Me.ExitEToolStripMenuItem})
        Me.Files.Image = CType(resources.GetObject("Files.Image"), System.Drawing.Image)
        Me.Files.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Files.Name = "Files"
        Me.Files.Size = New System.Drawing.Size(58, 55)
        Me.Files.Text = "Files(&F)"
        Me.Files.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'OpenFile
        '
        Me.OpenFile.Name = "OpenFile"
        Me.OpenFile.Size = New System.Drawing.Size(146, 22)
        Me.OpenFile.Text = "Open File(&O)"
        '
        'SaveAs
        '
        Me.SaveAs.Name = "SaveAs"
        Me.SaveAs.Size = New System.Drawing.Size(146, 22)
        Me.SaveAs.Text = "Save As(&A)"
        '
        'PrinterPToolStripMenuItem
        '
        Me.PrinterPToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreviewToolStripMenuItem, Me.PrintToolStripMenuItem})
        Me.PrinterPToolStripMenuItem.Name = "PrinterPToolStripMenuItem"
        Me.PrinterPToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.PrinterPToolStripMenuItem.Text = "Printer(&P)"
        '
        'PreviewToolStripMenuItem
        '
        Me.PreviewToolStripMenuItem.Name = "PreviewToolStripMenuItem"
        Me.PreviewToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.PreviewToolStripMenuItem.Text = "Preview"
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.PrintToolStripMenuItem.Text = "Print"
        '
        'ExitEToolStripMenuItem
        '
        Me.ExitEToolStripMenuItem.Name = "ExitEToolStripMenuItem"
        Me.ExitEToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.ExitEToolStripMenuItem.Text = "Exit(&E)"
        '
        'Logger
        '
        Me.Logger.Image = CType(resources.GetObject("Logger.Image"), System.Drawing.Image)
        Me.Logger.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Logger.Name = "Logger"
        Me.Logger.ShowDropDownArrow = False
        Me.Logger.Size = New System.Drawing.Size(66, 55)
        Me.Logger.Text = "Logger(&L)"
        Me.Logger.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Version
        '
        Me.Version.Image = CType(resources.GetObject("Version.Image"), System.Drawing.Image)
        Me.Version.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Version.Name = "Version"
        Me.Version.ShowDropDownArrow = False
        Me.Version.Size = New System.Drawing.Size(69, 55)
        Me.Version.Text = "Version(&V)"
        Me.Version.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Exitb
        '
        Me.Exitb.Image = CType(resources.GetObject("Exitb.Image"), System.Drawing.Image)
        Me.Exitb.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Exitb.Name = "Exitb"
        Me.Exitb.ShowDropDownArrow = False
        Me.Exitb.Size = New System.Drawing.Size(46, 55)
        Me.Exitb.Text = "Exit(&E)"
        Me.Exitb.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'CobH1
        '
        Me.CobH1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.CobH1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CobH1.FormattingEnabled = True
        Me.CobH1.Location = New System.Drawing.Point(924, 99)
        Me.CobH1.Name = "CobH1"
        Me.CobH1.Size = New System.Drawing.Size(49, 24)
        Me.CobH1.TabIndex = 59
        Me.CobH1.Text = "100"
        '
        'cobH2
        '
        Me.cobH2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cobH2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cobH2.FormattingEnabled = True
        Me.cobH2.Location = New System.Drawing.Point(924, 467)
        Me.cobH2.Name = "cobH2"
        Me.cobH2.Size = New System.Drawing.Size(49, 24)
        Me.cobH2.TabIndex = 60
        Me.cobH2.Text = "0"
        '
        'CobT2
        '
        Me.CobT2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.CobT2.ForeColor = System.Drawing.Color.Red
        Me.CobT2.FormattingEnabled = True
        Me.CobT2.Location = New System.Drawing.Point(27, 467)
        Me.CobT2.Name = "CobT2"
        Me.CobT2.Size = New System.Drawing.Size(49, 24)
        Me.CobT2.TabIndex = 61
        Me.CobT2.Text = "0"
        '
        'lblTime1
        '
        Me.lblTime1.AutoSize = True
        Me.lblTime1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTime1.ForeColor = System.Drawing.Color.Blue
        Me.lblTime1.Location = New System.Drawing.Point(70, 505)
        Me.lblTime1.Name = "lblTime1"
        Me.lblTime1.Size = New System.Drawing.Size(44, 16)
        Me.lblTime1.TabIndex = 63
        Me.lblTime1.Text = "00:00"
        '
        'lblTime2
        '
        Me.lblTime2.AutoSize = True
        Me.lblTime2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTime2.ForeColor = System.Drawing.Color.Blue
        Me.lblTime2.Location = New System.Drawing.Point(207, 505)
        Me.lblTime2.Name = "lblTime2"
        Me.lblTime2.Size = New System.Drawing.Size(44, 16)
        Me.lblTime2.TabIndex = 64
        Me.lblTime2.Text = "00:00"
        '
        'lblTime3
        '
        Me.lblTime3.AutoSize = True
        Me.lblTime3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTime3.ForeColor = System.Drawing.Color.Blue
        Me.lblTime3.Location = New System.Drawing.Point(344, 505)
        Me.lblTime3.Name = "lblTime3"
        Me.lblTime3.Size = New System.Drawing.Size(44, 16)
        Me.lblTime3.TabIndex = 65
        Me.lblTime3.Text = "00:00"
        '
        'lblTime4
        '
        Me.lblTime4.AutoSize = True
        Me.lblTime4.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTime4.ForeColor = System.Drawing.Color.Blue
        Me.lblTime4.Location = New System.Drawing.Point(481, 505)
        Me.lblTime4.Name = "lblTime4"
        Me.lblTime4.Size = New System.Drawing.Size(44, 16)
        Me.lblTime4.TabIndex = 66
        Me.lblTime4.Text = "00:00"
        '
        'lblTime7
        '
        Me.lblTime7.AutoSize = True
        Me.lblTime7.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTime7.ForeColor = System.Drawing.Color.Blue
        Me.lblTime7.Location = New System.Drawing.Point(892, 505)
        Me.lblTime7.Name = "lblTime7"
        Me.lblTime7.Size = New System.Drawing.Size(44, 16)
        Me.lblTime7.TabIndex = 67
        Me.lblTime7.Text = "00:00"
        '
        'lblTime5
        '
        Me.lblTime5.AutoSize = True
        Me.lblTime5.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTime5.ForeColor = System.Drawing.Color.Blue
        Me.lblTime5.Location = New System.Drawing.Point(618, 505)
        Me.lblTime5.Name = "lblTime5"
        Me.lblTime5.Size = New System.Drawing.Size(44, 16)
        Me.lblTime5.TabIndex = 68
        Me.lblTime5.Text = "00:00"
        '
        'lblTime6
        '
        Me.lblTime6.AutoSize = True
        Me.lblTime6.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTime6.ForeColor = System.Drawing.Color.Blue
        Me.lblTime6.Location = New System.Drawing.Point(755, 505)
        Me.lblTime6.Name = "lblTime6"
        Me.lblTime6.Size = New System.Drawing.Size(44, 16)
        Me.lblTime6.TabIndex = 69
        Me.lblTime6.Text = "00:00"
        '
        'btnLarge
        '
        Me.btnLarge.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnLarge.CausesValidation = False
        Me.btnLarge.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnLarge.Image = CType(resources.GetObject("btnLarge.Image"), System.Drawing.Image)
        Me.btnLarge.Location = New System.Drawing.Point(308, 61)
        Me.btnLarge.Name = "btnLarge"
        Me.btnLarge.Size = New System.Drawing.Size(50, 45)
        Me.btnLarge.TabIndex = 70
        Me.btnLarge.UseVisualStyleBackColor = True
        '
        'btnSmall
        '
        Me.btnSmall.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnSmall.CausesValidation = False
        Me.btnSmall.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSmall.Image = CType(resources.GetObject("btnSmall.Image"), System.Drawing.Image)
        Me.btnSmall.Location = New System.Drawing.Point(364, 61)
        Me.btnSmall.Name = "btnSmall"
        Me.btnSmall.Size = New System.Drawing.Size(50, 45)
        Me.btnSmall.TabIndex = 71
        Me.btnSmall.UseVisualStyleBackColor = True
        '
        'btnUnit
        '
        Me.btnUnit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnUnit.CausesValidation = False
        Me.btnUnit.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnUnit.Image = CType(resources.GetObject("btnUnit.Image"), System.Drawing.Image)
        Me.btnUnit.Location = New System.Drawing.Point(199, 61)
        Me.btnUnit.Name = "btnUnit"
        Me.btnUnit.Size = New System.Drawing.Size(50, 45)
        Me.btnUnit.TabIndex = 72
        Me.btnUnit.UseVisualStyleBackColor = True
        '
        'btnTrace
        '
        Me.btnTrace.BackColor = System.Drawing.SystemColors.Control
        Me.btnTrace.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnTrace.CausesValidation = False
        Me.btnTrace.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnTrace.Image = CType(resources.GetObject("btnTrace.Image"), System.Drawing.Image)
        Me.btnTrace.Location = New System.Drawing.Point(255, 61)
        Me.btnTrace.Name = "btnTrace"
        Me.btnTrace.Size = New System.Drawing.Size(50, 45)
        Me.btnTrace.TabIndex = 75
        Me.btnTrace.UseVisualStyleBackColor = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label28.Location = New System.Drawing.Point(105, 555)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(87, 16)
        Me.Label28.TabIndex = 77
        Me.Label28.Text = "Temperature"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label30.Location = New System.Drawing.Point(304, 555)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(67, 16)
        Me.Label30.TabIndex = 79
        Me.Label30.Text = "Humidity"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(503, 553)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(42, 18)
        Me.Label31.TabIndex = 81
        Me.Label31.Text = "Date"
        '
        'lblTime
        '
        Me.lblTime.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblTime.BackColor = System.Drawing.Color.White
        Me.lblTime.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.Location = New System.Drawing.Point(551, 548)
        Me.lblTime.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(124, 28)
        Me.lblTime.TabIndex = 80
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHumi
        '
        Me.lblHumi.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblHumi.BackColor = System.Drawing.Color.White
        Me.lblHumi.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHumi.ForeColor = System.Drawing.Color.Green
        Me.lblHumi.Location = New System.Drawing.Point(377, 546)
        Me.lblHumi.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblHumi.Name = "lblHumi"
        Me.lblHumi.Size = New System.Drawing.Size(55, 28)
        Me.lblHumi.TabIndex = 82
        Me.lblHumi.Text = "0"
        Me.lblHumi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTemp
        '
        Me.lblTemp.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblTemp.BackColor = System.Drawing.Color.White
        Me.lblTemp.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemp.ForeColor = System.Drawing.Color.Red
        Me.lblTemp.Location = New System.Drawing.Point(200, 548)
        Me.lblTemp.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(57, 28)
        Me.lblTemp.TabIndex = 83
        Me.lblTemp.Text = "0"
        Me.lblTemp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CobT1
        '
        Me.CobT1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.CobT1.ForeColor = System.Drawing.Color.Red
        Me.CobT1.FormattingEnabled = True
        Me.CobT1.Location = New System.Drawing.Point(35, 99)
        Me.CobT1.Name = "CobT1"
        Me.CobT1.Size = New System.Drawing.Size(49, 24)
        Me.CobT1.TabIndex = 85
        Me.CobT1.Text = "100"
        '
        'btnStart
        '
        Me.btnStart.Image = CType(resources.GetObject("btnStart.Image"), System.Drawing.Image)
        Me.btnStart.Location = New System.Drawing.Point(90, 61)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(50, 45)
        Me.btnStart.TabIndex = 86
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'BtnStop
        '
        Me.BtnStop.Enabled = False
        Me.BtnStop.Image = CType(resources.GetObject("BtnStop.Image"), System.Drawing.Image)
        Me.BtnStop.Location = New System.Drawing.Point(146, 61)
        Me.BtnStop.Name = "BtnStop"
        Me.BtnStop.Size = New System.Drawing.Size(47, 45)
        Me.BtnStop.TabIndex = 87
        Me.BtnStop.UseVisualStyleBackColor = True
        '
        'btnFloor
        '
        Me.btnFloor.AccessibleName = "Floor Life Counter"
        Me.btnFloor.Image = CType(resources.GetObject("btnFloor.Image"), System.Drawing.Image)
        Me.btnFloor.Location = New System.Drawing.Point(420, 62)
        Me.btnFloor.Name = "btnFloor"
        Me.btnFloor.Size = New System.Drawing.Size(47, 43)
        Me.btnFloor.TabIndex = 88
        Me.btnFloor.Tag = "Floor Life Counter"
        Me.btnFloor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnFloor.UseVisualStyleBackColor = True
        '
        'MSComm1
        '
        Me.MSComm1.PortName = "1"
        Me.MSComm1.ReadBufferSize = 100
        Me.MSComm1.WriteBufferSize = 100
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Cambria", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(681, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 22)
        Me.Label2.TabIndex = 92
        Me.Label2.Text = "Interval"
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.Location = New System.Drawing.Point(432, 555)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 16)
        Me.Label1.TabIndex = 94
        Me.Label1.Text = "%Rh"
        '
        'lblTN
        '
        Me.lblTN.AutoSize = True
        Me.lblTN.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTN.Location = New System.Drawing.Point(263, 555)
        Me.lblTN.Name = "lblTN"
        Me.lblTN.Size = New System.Drawing.Size(22, 16)
        Me.lblTN.TabIndex = 95
        Me.lblTN.Text = "˚C"
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'lblTest
        '
        Me.lblTest.Location = New System.Drawing.Point(848, 524)
        Me.lblTest.Name = "lblTest"
        Me.lblTest.Size = New System.Drawing.Size(61, 1)
        Me.lblTest.TabIndex = 96
        Me.lblTest.Text = "Label3"
        '
        'HScrollBar1
        '
        Me.HScrollBar1.LargeChange = 100
        Me.HScrollBar1.Location = New System.Drawing.Point(93, 486)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(828, 10)
        Me.HScrollBar1.SmallChange = 5
        Me.HScrollBar1.TabIndex = 97
        '
        'Timer3
        '
        Me.Timer3.Interval = 1000
        '
        'lblLicense
        '
        Me.lblLicense.AutoSize = True
        Me.lblLicense.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblLicense.Location = New System.Drawing.Point(44, 550)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(43, 16)
        Me.lblLicense.TabIndex = 99
        Me.lblLicense.Text = "Label"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Cambria", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(827, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 22)
        Me.Label3.TabIndex = 100
        Me.Label3.Text = "Minute"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'txtNote
        '
        Me.txtNote.AcceptsReturn = True
        Me.txtNote.AcceptsTab = True
        Me.txtNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtNote.Font = New System.Drawing.Font("Cambria", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNote.Location = New System.Drawing.Point(739, 540)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(225, 67)
        Me.txtNote.TabIndex = 101
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label4.Location = New System.Drawing.Point(695, 541)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 16)
        Me.Label4.TabIndex = 102
        Me.Label4.Text = "Note"
        '
        'btnEnter
        '
        Me.btnEnter.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnEnter.CausesValidation = False
        Me.btnEnter.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnEnter.Image = CType(resources.GetObject("btnEnter.Image"), System.Drawing.Image)
        Me.btnEnter.Location = New System.Drawing.Point(966, 540)
        Me.btnEnter.Name = "btnEnter"
        Me.btnEnter.Size = New System.Drawing.Size(34, 66)
        Me.btnEnter.TabIndex = 104
        Me.btnEnter.UseVisualStyleBackColor = True
        '
        'Cob1
        '
        Me.Cob1.FormattingEnabled = True
        Me.Cob1.Location = New System.Drawing.Point(761, 74)
        Me.Cob1.Name = "Cob1"
        Me.Cob1.Size = New System.Drawing.Size(60, 20)
        Me.Cob1.TabIndex = 105
        '
        'Timer4
        '
        Me.Timer4.Interval = 500
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1013, 612)
        Me.Controls.Add(Me.Cob1)
        Me.Controls.Add(Me.btnEnter)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblLicense)
        Me.Controls.Add(Me.HScrollBar1)
        Me.Controls.Add(Me.lblTest)
        Me.Controls.Add(Me.lblTN)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnFloor)
        Me.Controls.Add(Me.BtnStop)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.CobT1)
        Me.Controls.Add(Me.lblTemp)
        Me.Controls.Add(Me.lblHumi)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.btnTrace)
        Me.Controls.Add(Me.btnUnit)
        Me.Controls.Add(Me.btnSmall)
        Me.Controls.Add(Me.btnLarge)
        Me.Controls.Add(Me.lblTime6)
        Me.Controls.Add(Me.lblTime5)
        Me.Controls.Add(Me.lblTime7)
        Me.Controls.Add(Me.lblTime4)
        Me.Controls.Add(Me.lblTime3)
        Me.Controls.Add(Me.lblTime2)
        Me.Controls.Add(Me.lblTime1)
        Me.Controls.Add(Me.CobT2)
        Me.Controls.Add(Me.cobH2)
        Me.Controls.Add(Me.CobH1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.lblH10)
        Me.Controls.Add(Me.lblT10)
        Me.Controls.Add(Me.lblT8)
        Me.Controls.Add(Me.lblT7)
        Me.Controls.Add(Me.lblT6)
        Me.Controls.Add(Me.lblT5)
        Me.Controls.Add(Me.lblT4)
        Me.Controls.Add(Me.lblT3)
        Me.Controls.Add(Me.lblT2)
        Me.Controls.Add(Me.lblT1)
        Me.Controls.Add(Me.lblT0)
        Me.Controls.Add(Me.lblH8)
        Me.Controls.Add(Me.lblH7)
        Me.Controls.Add(Me.lblH6)
        Me.Controls.Add(Me.lblH5)
        Me.Controls.Add(Me.lblH4)
        Me.Controls.Add(Me.lblH3)
        Me.Controls.Add(Me.lblH2)
        Me.Controls.Add(Me.lblH1)
        Me.Controls.Add(Me.lblH0)
        Me.Controls.Add(Me.picBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CP03U Reader"
        CType(Me.picBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
