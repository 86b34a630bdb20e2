Partial Friend Class frmString
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraImage = New System.Windows.Forms.GroupBox()
        Me.chkKpRatio = New System.Windows.Forms.CheckBox()
        Me.lblImageName = New System.Windows.Forms.Label()
        Me.lblImageNameT = New System.Windows.Forms.Label()
        Me.cboImageRot = New FlatCombo.FlatComboBox()
        Me.udImageY2 = New System.Windows.Forms.NumericUpDown()
        Me.udImageX2 = New System.Windows.Forms.NumericUpDown()
        Me._cmdPathName_1 = New System.Windows.Forms.Button()
        Me._cmdPathName_0 = New System.Windows.Forms.Button()
        Me.lblImageMsg = New System.Windows.Forms.Label()
        Me.lblImageRot = New System.Windows.Forms.Label()
        Me.lblImageX = New System.Windows.Forms.Label()
        Me.lblImageY = New System.Windows.Forms.Label()
        Me.cdlColor = New System.Windows.Forms.ColorDialog()
        Me.fraLine = New System.Windows.Forms.GroupBox()
        Me.cboLineType = New FlatCombo.FlatComboBox()
        Me.udLineWidth2 = New System.Windows.Forms.NumericUpDown()
        Me.udLineY2 = New System.Windows.Forms.NumericUpDown()
        Me.udLineX2 = New System.Windows.Forms.NumericUpDown()
        Me.picColBoxHead2 = New System.Windows.Forms.Panel()
        Me.cmdColBox2 = New System.Windows.Forms.Button()
        Me.lblLineMsg = New System.Windows.Forms.Label()
        Me.lblColBox2 = New System.Windows.Forms.Label()
        Me.lblLineType = New System.Windows.Forms.Label()
        Me.lblLineWidth = New System.Windows.Forms.Label()
        Me.lblLineY = New System.Windows.Forms.Label()
        Me.lblLineX = New System.Windows.Forms.Label()
        Me.fraString = New System.Windows.Forms.GroupBox()
        Me.udLfWidth = New System.Windows.Forms.NumericUpDown()
        Me.lblLfWidth = New System.Windows.Forms.Label()
        Me.cboStrPos = New FlatCombo.FlatComboBox()
        Me.txtString = New System.Windows.Forms.TextBox()
        Me.cmdVar = New System.Windows.Forms.Button()
        Me.chkVar = New System.Windows.Forms.CheckBox()
        Me.txtStrLen = New System.Windows.Forms.TextBox()
        Me.lblString = New System.Windows.Forms.Label()
        Me.lblStrPos = New System.Windows.Forms.Label()
        Me.lblStrLen = New System.Windows.Forms.Label()
        Me.fraFont = New System.Windows.Forms.GroupBox()
        Me.lblFontPitch = New System.Windows.Forms.Label()
        Me.udFontPitch = New System.Windows.Forms.NumericUpDown()
        Me.chkVtFont = New System.Windows.Forms.CheckBox()
        Me.cboFontWdRatio = New FlatCombo.FlatComboBox()
        Me.cboFontRot = New FlatCombo.FlatComboBox()
        Me.cboFontSize = New FlatCombo.FlatComboBox()
        Me.cboFontStyle = New FlatCombo.FlatComboBox()
        Me.cboFontName = New FlatCombo.FlatComboBox()
        Me.chkFontUL = New System.Windows.Forms.CheckBox()
        Me.chkFontST = New System.Windows.Forms.CheckBox()
        Me.picColBoxHead = New System.Windows.Forms.Panel()
        Me.cmdColBox = New System.Windows.Forms.Button()
        Me.lblFontRot = New System.Windows.Forms.Label()
        Me.lblFontWdRatio = New System.Windows.Forms.Label()
        Me.lblFontStyle = New System.Windows.Forms.Label()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.lblColBox = New System.Windows.Forms.Label()
        Me.lblFontName = New System.Windows.Forms.Label()
        Me.cboBarRatio = New FlatCombo.FlatComboBox()
        Me.cboBarHeight = New FlatCombo.FlatComboBox()
        Me.cboBarWidth = New FlatCombo.FlatComboBox()
        Me.cboBcName = New FlatCombo.FlatComboBox()
        Me.lblBcName = New System.Windows.Forms.Label()
        Me.lblBarRatio = New System.Windows.Forms.Label()
        Me.lblBarHeight = New System.Windows.Forms.Label()
        Me.lblBarWidth = New System.Windows.Forms.Label()
        Me._cmdSel_2 = New System.Windows.Forms.Button()
        Me._cmdSel_1 = New System.Windows.Forms.Button()
        Me._cmdSel_0 = New System.Windows.Forms.Button()
        Me.cdlOpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.fraBC = New System.Windows.Forms.GroupBox()
        Me.cmdBcXtra = New System.Windows.Forms.Button()
        Me.cboBcRot = New FlatCombo.FlatComboBox()
        Me.lblBcRot = New System.Windows.Forms.Label()
        Me.chkBcCd = New System.Windows.Forms.CheckBox()
        Me.chkBcOcr = New System.Windows.Forms.CheckBox()
        Me.lblColBoxBC = New System.Windows.Forms.Label()
        Me.picColBoxHeadBC = New System.Windows.Forms.Panel()
        Me.cmdColBoxBC = New System.Windows.Forms.Button()
        Me.cboAtrbt = New System.Windows.Forms.ComboBox()
        Me.chkNoPrint = New System.Windows.Forms.CheckBox()
        Me.fraBC2 = New System.Windows.Forms.GroupBox()
        Me.udOcrHeight = New System.Windows.Forms.NumericUpDown()
        Me.udOcrWidth = New System.Windows.Forms.NumericUpDown()
        Me.cmdBcRet = New System.Windows.Forms.Button()
        Me.cboStopChar = New FlatCombo.FlatComboBox()
        Me.lblStopChar = New System.Windows.Forms.Label()
        Me.lblOcrHeight = New System.Windows.Forms.Label()
        Me.cboStartChar = New FlatCombo.FlatComboBox()
        Me.lblOcrWidth = New System.Windows.Forms.Label()
        Me.cboCdType = New FlatCombo.FlatComboBox()
        Me.lblCdType = New System.Windows.Forms.Label()
        Me.lblStartChar = New System.Windows.Forms.Label()
        Me.fraImage.SuspendLayout()
        CType(Me.udImageY2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udImageX2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraLine.SuspendLayout()
        CType(Me.udLineWidth2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udLineY2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udLineX2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picColBoxHead2.SuspendLayout()
        Me.fraString.SuspendLayout()
        CType(Me.udLfWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraFont.SuspendLayout()
        CType(Me.udFontPitch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picColBoxHead.SuspendLayout()
        Me.fraBC.SuspendLayout()
        Me.picColBoxHeadBC.SuspendLayout()
        Me.fraBC2.SuspendLayout()
        CType(Me.udOcrHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udOcrWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fraImage
        '
        Me.fraImage.BackColor = System.Drawing.SystemColors.Control
        Me.fraImage.Controls.Add(Me.chkKpRatio)
        Me.fraImage.Controls.Add(Me.lblImageName)
        Me.fraImage.Controls.Add(Me.lblImageNameT)
        Me.fraImage.Controls.Add(Me.cboImageRot)
        Me.fraImage.Controls.Add(Me.udImageY2)
        Me.fraImage.Controls.Add(Me.udImageX2)
        Me.fraImage.Controls.Add(Me._cmdPathName_1)
        Me.fraImage.Controls.Add(Me._cmdPathName_0)
        Me.fraImage.Controls.Add(Me.lblImageMsg)
        Me.fraImage.Controls.Add(Me.lblImageRot)
        Me.fraImage.Controls.Add(Me.lblImageX)
        Me.fraImage.Controls.Add(Me.lblImageY)
        Me.fraImage.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.fraImage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.fraImage.Location = New System.Drawing.Point(512, 341)
        Me.fraImage.Name = "fraImage"
        Me.fraImage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraImage.Size = New System.Drawing.Size(351, 167)
        Me.fraImage.TabIndex = 54
        Me.fraImage.TabStop = False
        Me.fraImage.Text = "イメージ（画像）"
        '
        'chkKpRatio
        '
        Me.chkKpRatio.AutoSize = True
        Me.chkKpRatio.BackColor = System.Drawing.SystemColors.Control
        Me.chkKpRatio.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkKpRatio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkKpRatio.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkKpRatio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkKpRatio.Location = New System.Drawing.Point(264, 103)
        Me.chkKpRatio.Name = "chkKpRatio"
        Me.chkKpRatio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkKpRatio.Size = New System.Drawing.Size(85, 15)
        Me.chkKpRatio.TabIndex = 71
        Me.chkKpRatio.Text = "縦横比を保持"
        Me.chkKpRatio.UseVisualStyleBackColor = False
        '
        'lblImageName
        '
        Me.lblImageName.AutoSize = True
        Me.lblImageName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblImageName.Location = New System.Drawing.Point(89, 21)
        Me.lblImageName.Name = "lblImageName"
        Me.lblImageName.Size = New System.Drawing.Size(96, 13)
        Me.lblImageName.TabIndex = 70
        Me.lblImageName.Text = "[画像ファイル名]"
        '
        'lblImageNameT
        '
        Me.lblImageNameT.AutoSize = True
        Me.lblImageNameT.Location = New System.Drawing.Point(30, 24)
        Me.lblImageNameT.Name = "lblImageNameT"
        Me.lblImageNameT.Size = New System.Drawing.Size(59, 11)
        Me.lblImageNameT.TabIndex = 69
        Me.lblImageNameT.Text = "ファイル名："
        '
        'cboImageRot
        '
        Me.cboImageRot.BackColor = System.Drawing.SystemColors.Window
        Me.cboImageRot.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboImageRot.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboImageRot.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboImageRot.FormattingEnabled = True
        Me.cboImageRot.Location = New System.Drawing.Point(198, 103)
        Me.cboImageRot.Name = "cboImageRot"
        Me.cboImageRot.Size = New System.Drawing.Size(54, 19)
        Me.cboImageRot.TabIndex = 68
        '
        'udImageY2
        '
        Me.udImageY2.Location = New System.Drawing.Point(114, 103)
        Me.udImageY2.Name = "udImageY2"
        Me.udImageY2.Size = New System.Drawing.Size(68, 18)
        Me.udImageY2.TabIndex = 67
        '
        'udImageX2
        '
        Me.udImageX2.Location = New System.Drawing.Point(25, 103)
        Me.udImageX2.Name = "udImageX2"
        Me.udImageX2.Size = New System.Drawing.Size(73, 18)
        Me.udImageX2.TabIndex = 66
        '
        '_cmdPathName_1
        '
        Me._cmdPathName_1.BackColor = System.Drawing.SystemColors.Control
        Me._cmdPathName_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdPathName_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._cmdPathName_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdPathName_1.Location = New System.Drawing.Point(168, 45)
        Me._cmdPathName_1.Name = "_cmdPathName_1"
        Me._cmdPathName_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdPathName_1.Size = New System.Drawing.Size(137, 25)
        Me._cmdPathName_1.TabIndex = 65
        Me._cmdPathName_1.Text = "イメージ ギャラリー"
        Me._cmdPathName_1.UseVisualStyleBackColor = False
        '
        '_cmdPathName_0
        '
        Me._cmdPathName_0.BackColor = System.Drawing.SystemColors.Control
        Me._cmdPathName_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdPathName_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._cmdPathName_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdPathName_0.Location = New System.Drawing.Point(24, 45)
        Me._cmdPathName_0.Name = "_cmdPathName_0"
        Me._cmdPathName_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdPathName_0.Size = New System.Drawing.Size(137, 25)
        Me._cmdPathName_0.TabIndex = 55
        Me._cmdPathName_0.Text = "外部ファイル読込"
        Me._cmdPathName_0.UseVisualStyleBackColor = False
        '
        'lblImageMsg
        '
        Me.lblImageMsg.AutoSize = True
        Me.lblImageMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblImageMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblImageMsg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblImageMsg.Location = New System.Drawing.Point(24, 133)
        Me.lblImageMsg.Name = "lblImageMsg"
        Me.lblImageMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblImageMsg.Size = New System.Drawing.Size(232, 11)
        Me.lblImageMsg.TabIndex = 64
        Me.lblImageMsg.Text = "（[ｲﾒｰｼﾞ長]=0でｲﾒｰｼﾞ（画像）の元のｻｲｽﾞとなる）"
        '
        'lblImageRot
        '
        Me.lblImageRot.AutoSize = True
        Me.lblImageRot.BackColor = System.Drawing.Color.Transparent
        Me.lblImageRot.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblImageRot.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblImageRot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImageRot.Location = New System.Drawing.Point(201, 85)
        Me.lblImageRot.Name = "lblImageRot"
        Me.lblImageRot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblImageRot.Size = New System.Drawing.Size(27, 11)
        Me.lblImageRot.TabIndex = 63
        Me.lblImageRot.Text = "回転"
        '
        'lblImageX
        '
        Me.lblImageX.AutoSize = True
        Me.lblImageX.BackColor = System.Drawing.Color.Transparent
        Me.lblImageX.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblImageX.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblImageX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImageX.Location = New System.Drawing.Point(24, 85)
        Me.lblImageX.Name = "lblImageX"
        Me.lblImageX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblImageX.Size = New System.Drawing.Size(69, 11)
        Me.lblImageX.TabIndex = 61
        Me.lblImageX.Text = "横サイズ(mm)"
        '
        'lblImageY
        '
        Me.lblImageY.AutoSize = True
        Me.lblImageY.BackColor = System.Drawing.Color.Transparent
        Me.lblImageY.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblImageY.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblImageY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImageY.Location = New System.Drawing.Point(114, 85)
        Me.lblImageY.Name = "lblImageY"
        Me.lblImageY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblImageY.Size = New System.Drawing.Size(69, 11)
        Me.lblImageY.TabIndex = 60
        Me.lblImageY.Text = "縦サイズ(mm)"
        '
        'fraLine
        '
        Me.fraLine.BackColor = System.Drawing.SystemColors.Control
        Me.fraLine.Controls.Add(Me.cboLineType)
        Me.fraLine.Controls.Add(Me.udLineWidth2)
        Me.fraLine.Controls.Add(Me.udLineY2)
        Me.fraLine.Controls.Add(Me.udLineX2)
        Me.fraLine.Controls.Add(Me.picColBoxHead2)
        Me.fraLine.Controls.Add(Me.lblLineMsg)
        Me.fraLine.Controls.Add(Me.lblColBox2)
        Me.fraLine.Controls.Add(Me.lblLineType)
        Me.fraLine.Controls.Add(Me.lblLineWidth)
        Me.fraLine.Controls.Add(Me.lblLineY)
        Me.fraLine.Controls.Add(Me.lblLineX)
        Me.fraLine.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.fraLine.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.fraLine.Location = New System.Drawing.Point(12, 341)
        Me.fraLine.Name = "fraLine"
        Me.fraLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraLine.Size = New System.Drawing.Size(489, 115)
        Me.fraLine.TabIndex = 38
        Me.fraLine.TabStop = False
        Me.fraLine.Text = "ライン（罫線）"
        '
        'cboLineType
        '
        Me.cboLineType.BackColor = System.Drawing.SystemColors.Window
        Me.cboLineType.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboLineType.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboLineType.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboLineType.FormattingEnabled = True
        Me.cboLineType.Location = New System.Drawing.Point(311, 44)
        Me.cboLineType.Name = "cboLineType"
        Me.cboLineType.Size = New System.Drawing.Size(65, 19)
        Me.cboLineType.TabIndex = 57
        '
        'udLineWidth2
        '
        Me.udLineWidth2.Location = New System.Drawing.Point(235, 44)
        Me.udLineWidth2.Name = "udLineWidth2"
        Me.udLineWidth2.Size = New System.Drawing.Size(53, 18)
        Me.udLineWidth2.TabIndex = 56
        '
        'udLineY2
        '
        Me.udLineY2.Location = New System.Drawing.Point(138, 44)
        Me.udLineY2.Name = "udLineY2"
        Me.udLineY2.Size = New System.Drawing.Size(70, 18)
        Me.udLineY2.TabIndex = 55
        '
        'udLineX2
        '
        Me.udLineX2.Location = New System.Drawing.Point(27, 44)
        Me.udLineX2.Name = "udLineX2"
        Me.udLineX2.Size = New System.Drawing.Size(73, 18)
        Me.udLineX2.TabIndex = 54
        '
        'picColBoxHead2
        '
        Me.picColBoxHead2.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.picColBoxHead2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picColBoxHead2.Controls.Add(Me.cmdColBox2)
        Me.picColBoxHead2.Cursor = System.Windows.Forms.Cursors.Default
        Me.picColBoxHead2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picColBoxHead2.Location = New System.Drawing.Point(416, 44)
        Me.picColBoxHead2.Name = "picColBoxHead2"
        Me.picColBoxHead2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picColBoxHead2.Size = New System.Drawing.Size(37, 19)
        Me.picColBoxHead2.TabIndex = 43
        Me.picColBoxHead2.TabStop = True
        '
        'cmdColBox2
        '
        Me.cmdColBox2.BackColor = System.Drawing.SystemColors.Control
        Me.cmdColBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdColBox2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdColBox2.Font = New System.Drawing.Font("Marlett", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdColBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdColBox2.Location = New System.Drawing.Point(18, 0)
        Me.cmdColBox2.Name = "cmdColBox2"
        Me.cmdColBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdColBox2.Size = New System.Drawing.Size(17, 16)
        Me.cmdColBox2.TabIndex = 44
        Me.cmdColBox2.Text = "6"
        Me.cmdColBox2.UseVisualStyleBackColor = False
        '
        'lblLineMsg
        '
        Me.lblLineMsg.AutoSize = True
        Me.lblLineMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblLineMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLineMsg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblLineMsg.Location = New System.Drawing.Point(176, 87)
        Me.lblLineMsg.Name = "lblLineMsg"
        Me.lblLineMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLineMsg.Size = New System.Drawing.Size(261, 11)
        Me.lblLineMsg.TabIndex = 53
        Me.lblLineMsg.Text = "（[ﾗｲﾝ巾]=0で最細線：[ﾗｲﾝ種類]は最細線の時に有効）"
        '
        'lblColBox2
        '
        Me.lblColBox2.AutoSize = True
        Me.lblColBox2.BackColor = System.Drawing.Color.Transparent
        Me.lblColBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblColBox2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColBox2.Location = New System.Drawing.Point(416, 24)
        Me.lblColBox2.Name = "lblColBox2"
        Me.lblColBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColBox2.Size = New System.Drawing.Size(16, 11)
        Me.lblColBox2.TabIndex = 45
        Me.lblColBox2.Text = "色"
        '
        'lblLineType
        '
        Me.lblLineType.AutoSize = True
        Me.lblLineType.BackColor = System.Drawing.Color.Transparent
        Me.lblLineType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLineType.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLineType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLineType.Location = New System.Drawing.Point(312, 24)
        Me.lblLineType.Name = "lblLineType"
        Me.lblLineType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLineType.Size = New System.Drawing.Size(55, 11)
        Me.lblLineType.TabIndex = 42
        Me.lblLineType.Text = "ライン種類"
        '
        'lblLineWidth
        '
        Me.lblLineWidth.AutoSize = True
        Me.lblLineWidth.BackColor = System.Drawing.Color.Transparent
        Me.lblLineWidth.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLineWidth.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLineWidth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLineWidth.Location = New System.Drawing.Point(232, 24)
        Me.lblLineWidth.Name = "lblLineWidth"
        Me.lblLineWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLineWidth.Size = New System.Drawing.Size(66, 11)
        Me.lblLineWidth.TabIndex = 41
        Me.lblLineWidth.Text = "ライン巾(mm)"
        '
        'lblLineY
        '
        Me.lblLineY.AutoSize = True
        Me.lblLineY.BackColor = System.Drawing.Color.Transparent
        Me.lblLineY.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLineY.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLineY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLineY.Location = New System.Drawing.Point(136, 24)
        Me.lblLineY.Name = "lblLineY"
        Me.lblLineY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLineY.Size = New System.Drawing.Size(77, 11)
        Me.lblLineY.TabIndex = 40
        Me.lblLineY.Text = "ライン縦長(mm)"
        '
        'lblLineX
        '
        Me.lblLineX.AutoSize = True
        Me.lblLineX.BackColor = System.Drawing.Color.Transparent
        Me.lblLineX.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLineX.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLineX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLineX.Location = New System.Drawing.Point(24, 24)
        Me.lblLineX.Name = "lblLineX"
        Me.lblLineX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLineX.Size = New System.Drawing.Size(77, 11)
        Me.lblLineX.TabIndex = 39
        Me.lblLineX.Text = "ライン横長(mm)"
        '
        'fraString
        '
        Me.fraString.BackColor = System.Drawing.SystemColors.Control
        Me.fraString.Controls.Add(Me.udLfWidth)
        Me.fraString.Controls.Add(Me.lblLfWidth)
        Me.fraString.Controls.Add(Me.cboStrPos)
        Me.fraString.Controls.Add(Me.txtString)
        Me.fraString.Controls.Add(Me.cmdVar)
        Me.fraString.Controls.Add(Me.chkVar)
        Me.fraString.Controls.Add(Me.txtStrLen)
        Me.fraString.Controls.Add(Me.lblString)
        Me.fraString.Controls.Add(Me.lblStrPos)
        Me.fraString.Controls.Add(Me.lblStrLen)
        Me.fraString.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.fraString.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.fraString.Location = New System.Drawing.Point(80, 4)
        Me.fraString.Name = "fraString"
        Me.fraString.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraString.Size = New System.Drawing.Size(585, 65)
        Me.fraString.TabIndex = 29
        Me.fraString.TabStop = False
        Me.fraString.Text = "印字内容"
        '
        'udLfWidth
        '
        Me.udLfWidth.Location = New System.Drawing.Point(533, 33)
        Me.udLfWidth.Name = "udLfWidth"
        Me.udLfWidth.Size = New System.Drawing.Size(46, 18)
        Me.udLfWidth.TabIndex = 40
        '
        'lblLfWidth
        '
        Me.lblLfWidth.AutoSize = True
        Me.lblLfWidth.ForeColor = System.Drawing.Color.Black
        Me.lblLfWidth.Location = New System.Drawing.Point(535, 16)
        Me.lblLfWidth.Name = "lblLfWidth"
        Me.lblLfWidth.Size = New System.Drawing.Size(38, 11)
        Me.lblLfWidth.TabIndex = 39
        Me.lblLfWidth.Text = "行間隔"
        '
        'cboStrPos
        '
        Me.cboStrPos.BackColor = System.Drawing.SystemColors.Window
        Me.cboStrPos.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboStrPos.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboStrPos.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboStrPos.FormattingEnabled = True
        Me.cboStrPos.Location = New System.Drawing.Point(419, 32)
        Me.cboStrPos.Name = "cboStrPos"
        Me.cboStrPos.Size = New System.Drawing.Size(63, 19)
        Me.cboStrPos.TabIndex = 38
        '
        'txtString
        '
        Me.txtString.AcceptsReturn = True
        Me.txtString.BackColor = System.Drawing.SystemColors.Window
        Me.txtString.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtString.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtString.Location = New System.Drawing.Point(11, 32)
        Me.txtString.MaxLength = 0
        Me.txtString.Multiline = True
        Me.txtString.Name = "txtString"
        Me.txtString.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtString.Size = New System.Drawing.Size(328, 18)
        Me.txtString.TabIndex = 34
        Me.txtString.Text = "Text1"
        '
        'cmdVar
        '
        Me.cmdVar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdVar.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdVar.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdVar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdVar.Location = New System.Drawing.Point(352, 32)
        Me.cmdVar.Name = "cmdVar"
        Me.cmdVar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdVar.Size = New System.Drawing.Size(61, 21)
        Me.cmdVar.TabIndex = 33
        Me.cmdVar.Text = "設　定"
        Me.cmdVar.UseVisualStyleBackColor = False
        '
        'chkVar
        '
        Me.chkVar.AutoSize = True
        Me.chkVar.BackColor = System.Drawing.SystemColors.Control
        Me.chkVar.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVar.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkVar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVar.Location = New System.Drawing.Point(352, 15)
        Me.chkVar.Name = "chkVar"
        Me.chkVar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVar.Size = New System.Drawing.Size(68, 15)
        Me.chkVar.TabIndex = 32
        Me.chkVar.Text = "変数指定"
        Me.chkVar.UseVisualStyleBackColor = False
        '
        'txtStrLen
        '
        Me.txtStrLen.AcceptsReturn = True
        Me.txtStrLen.BackColor = System.Drawing.SystemColors.Window
        Me.txtStrLen.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStrLen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStrLen.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtStrLen.Location = New System.Drawing.Point(487, 32)
        Me.txtStrLen.MaxLength = 0
        Me.txtStrLen.Name = "txtStrLen"
        Me.txtStrLen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStrLen.Size = New System.Drawing.Size(41, 18)
        Me.txtStrLen.TabIndex = 30
        Me.txtStrLen.Text = "Text1"
        '
        'lblString
        '
        Me.lblString.AutoSize = True
        Me.lblString.BackColor = System.Drawing.Color.Transparent
        Me.lblString.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblString.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblString.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblString.Location = New System.Drawing.Point(13, 16)
        Me.lblString.Name = "lblString"
        Me.lblString.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblString.Size = New System.Drawing.Size(71, 11)
        Me.lblString.TabIndex = 37
        Me.lblString.Text = "印字内容設定"
        '
        'lblStrPos
        '
        Me.lblStrPos.AutoSize = True
        Me.lblStrPos.BackColor = System.Drawing.Color.Transparent
        Me.lblStrPos.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStrPos.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStrPos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStrPos.Location = New System.Drawing.Point(417, 16)
        Me.lblStrPos.Name = "lblStrPos"
        Me.lblStrPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStrPos.Size = New System.Drawing.Size(49, 11)
        Me.lblStrPos.TabIndex = 36
        Me.lblStrPos.Text = "位置指定"
        '
        'lblStrLen
        '
        Me.lblStrLen.AutoSize = True
        Me.lblStrLen.BackColor = System.Drawing.Color.Transparent
        Me.lblStrLen.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStrLen.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStrLen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStrLen.Location = New System.Drawing.Point(474, 16)
        Me.lblStrLen.Name = "lblStrLen"
        Me.lblStrLen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStrLen.Size = New System.Drawing.Size(55, 11)
        Me.lblStrLen.TabIndex = 35
        Me.lblStrLen.Text = "桁数(半角)"
        '
        'fraFont
        '
        Me.fraFont.BackColor = System.Drawing.SystemColors.Control
        Me.fraFont.Controls.Add(Me.lblFontPitch)
        Me.fraFont.Controls.Add(Me.udFontPitch)
        Me.fraFont.Controls.Add(Me.chkVtFont)
        Me.fraFont.Controls.Add(Me.cboFontWdRatio)
        Me.fraFont.Controls.Add(Me.cboFontRot)
        Me.fraFont.Controls.Add(Me.cboFontSize)
        Me.fraFont.Controls.Add(Me.cboFontStyle)
        Me.fraFont.Controls.Add(Me.cboFontName)
        Me.fraFont.Controls.Add(Me.chkFontUL)
        Me.fraFont.Controls.Add(Me.chkFontST)
        Me.fraFont.Controls.Add(Me.picColBoxHead)
        Me.fraFont.Controls.Add(Me.lblFontRot)
        Me.fraFont.Controls.Add(Me.lblFontWdRatio)
        Me.fraFont.Controls.Add(Me.lblFontStyle)
        Me.fraFont.Controls.Add(Me.lblFontSize)
        Me.fraFont.Controls.Add(Me.lblColBox)
        Me.fraFont.Controls.Add(Me.lblFontName)
        Me.fraFont.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.fraFont.ForeColor = System.Drawing.Color.Navy
        Me.fraFont.Location = New System.Drawing.Point(80, 93)
        Me.fraFont.Name = "fraFont"
        Me.fraFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraFont.Size = New System.Drawing.Size(586, 82)
        Me.fraFont.TabIndex = 3
        Me.fraFont.TabStop = False
        Me.fraFont.Text = "フォント"
        '
        'lblFontPitch
        '
        Me.lblFontPitch.AutoSize = True
        Me.lblFontPitch.ForeColor = System.Drawing.Color.Black
        Me.lblFontPitch.Location = New System.Drawing.Point(380, 16)
        Me.lblFontPitch.Name = "lblFontPitch"
        Me.lblFontPitch.Size = New System.Drawing.Size(49, 11)
        Me.lblFontPitch.TabIndex = 40
        Me.lblFontPitch.Text = "文字間隔"
        '
        'udFontPitch
        '
        Me.udFontPitch.Location = New System.Drawing.Point(380, 34)
        Me.udFontPitch.Name = "udFontPitch"
        Me.udFontPitch.Size = New System.Drawing.Size(47, 18)
        Me.udFontPitch.TabIndex = 39
        '
        'chkVtFont
        '
        Me.chkVtFont.AutoSize = True
        Me.chkVtFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkVtFont.Location = New System.Drawing.Point(79, 15)
        Me.chkVtFont.Name = "chkVtFont"
        Me.chkVtFont.Size = New System.Drawing.Size(52, 15)
        Me.chkVtFont.TabIndex = 38
        Me.chkVtFont.Text = "縦書き"
        Me.chkVtFont.UseVisualStyleBackColor = True
        '
        'cboFontWdRatio
        '
        Me.cboFontWdRatio.BackColor = System.Drawing.SystemColors.Window
        Me.cboFontWdRatio.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboFontWdRatio.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboFontWdRatio.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboFontWdRatio.FormattingEnabled = True
        Me.cboFontWdRatio.Location = New System.Drawing.Point(322, 34)
        Me.cboFontWdRatio.Name = "cboFontWdRatio"
        Me.cboFontWdRatio.Size = New System.Drawing.Size(52, 19)
        Me.cboFontWdRatio.TabIndex = 33
        '
        'cboFontRot
        '
        Me.cboFontRot.BackColor = System.Drawing.SystemColors.Window
        Me.cboFontRot.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboFontRot.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboFontRot.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboFontRot.FormattingEnabled = True
        Me.cboFontRot.Location = New System.Drawing.Point(432, 34)
        Me.cboFontRot.Name = "cboFontRot"
        Me.cboFontRot.Size = New System.Drawing.Size(60, 19)
        Me.cboFontRot.TabIndex = 32
        '
        'cboFontSize
        '
        Me.cboFontSize.BackColor = System.Drawing.SystemColors.Window
        Me.cboFontSize.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboFontSize.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboFontSize.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboFontSize.FormattingEnabled = True
        Me.cboFontSize.Location = New System.Drawing.Point(232, 34)
        Me.cboFontSize.Name = "cboFontSize"
        Me.cboFontSize.Size = New System.Drawing.Size(85, 19)
        Me.cboFontSize.TabIndex = 31
        '
        'cboFontStyle
        '
        Me.cboFontStyle.BackColor = System.Drawing.SystemColors.Window
        Me.cboFontStyle.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboFontStyle.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboFontStyle.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboFontStyle.FormattingEnabled = True
        Me.cboFontStyle.Location = New System.Drawing.Point(156, 34)
        Me.cboFontStyle.Name = "cboFontStyle"
        Me.cboFontStyle.Size = New System.Drawing.Size(71, 19)
        Me.cboFontStyle.TabIndex = 30
        '
        'cboFontName
        '
        Me.cboFontName.BackColor = System.Drawing.SystemColors.Window
        Me.cboFontName.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboFontName.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboFontName.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboFontName.FormattingEnabled = True
        Me.cboFontName.Location = New System.Drawing.Point(12, 34)
        Me.cboFontName.Name = "cboFontName"
        Me.cboFontName.Size = New System.Drawing.Size(138, 19)
        Me.cboFontName.TabIndex = 29
        '
        'chkFontUL
        '
        Me.chkFontUL.BackColor = System.Drawing.SystemColors.Control
        Me.chkFontUL.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFontUL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkFontUL.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkFontUL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFontUL.Location = New System.Drawing.Point(536, 39)
        Me.chkFontUL.Name = "chkFontUL"
        Me.chkFontUL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFontUL.Size = New System.Drawing.Size(49, 12)
        Me.chkFontUL.TabIndex = 14
        Me.chkFontUL.Text = "下線"
        Me.chkFontUL.UseVisualStyleBackColor = False
        '
        'chkFontST
        '
        Me.chkFontST.AutoSize = True
        Me.chkFontST.BackColor = System.Drawing.SystemColors.Control
        Me.chkFontST.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFontST.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkFontST.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkFontST.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFontST.Location = New System.Drawing.Point(536, 16)
        Me.chkFontST.Name = "chkFontST"
        Me.chkFontST.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFontST.Size = New System.Drawing.Size(54, 15)
        Me.chkFontST.TabIndex = 13
        Me.chkFontST.Text = "取消線"
        Me.chkFontST.UseVisualStyleBackColor = False
        '
        'picColBoxHead
        '
        Me.picColBoxHead.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.picColBoxHead.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picColBoxHead.Controls.Add(Me.cmdColBox)
        Me.picColBoxHead.Cursor = System.Windows.Forms.Cursors.Default
        Me.picColBoxHead.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picColBoxHead.Location = New System.Drawing.Point(498, 34)
        Me.picColBoxHead.Name = "picColBoxHead"
        Me.picColBoxHead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picColBoxHead.Size = New System.Drawing.Size(30, 18)
        Me.picColBoxHead.TabIndex = 6
        Me.picColBoxHead.TabStop = True
        '
        'cmdColBox
        '
        Me.cmdColBox.BackColor = System.Drawing.SystemColors.Control
        Me.cmdColBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdColBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdColBox.Font = New System.Drawing.Font("Marlett", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdColBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdColBox.Location = New System.Drawing.Point(12, 0)
        Me.cmdColBox.Name = "cmdColBox"
        Me.cmdColBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdColBox.Size = New System.Drawing.Size(17, 16)
        Me.cmdColBox.TabIndex = 7
        Me.cmdColBox.Text = "6"
        Me.cmdColBox.UseVisualStyleBackColor = False
        '
        'lblFontRot
        '
        Me.lblFontRot.AutoSize = True
        Me.lblFontRot.BackColor = System.Drawing.Color.Transparent
        Me.lblFontRot.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFontRot.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFontRot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFontRot.Location = New System.Drawing.Point(436, 16)
        Me.lblFontRot.Name = "lblFontRot"
        Me.lblFontRot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFontRot.Size = New System.Drawing.Size(27, 11)
        Me.lblFontRot.TabIndex = 16
        Me.lblFontRot.Text = "回転"
        '
        'lblFontWdRatio
        '
        Me.lblFontWdRatio.AutoSize = True
        Me.lblFontWdRatio.BackColor = System.Drawing.Color.Transparent
        Me.lblFontWdRatio.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFontWdRatio.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFontWdRatio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFontWdRatio.Location = New System.Drawing.Point(323, 16)
        Me.lblFontWdRatio.Name = "lblFontWdRatio"
        Me.lblFontWdRatio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFontWdRatio.Size = New System.Drawing.Size(49, 11)
        Me.lblFontWdRatio.TabIndex = 15
        Me.lblFontWdRatio.Text = "横倍比率"
        '
        'lblFontStyle
        '
        Me.lblFontStyle.AutoSize = True
        Me.lblFontStyle.BackColor = System.Drawing.Color.Transparent
        Me.lblFontStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFontStyle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFontStyle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFontStyle.Location = New System.Drawing.Point(156, 16)
        Me.lblFontStyle.Name = "lblFontStyle"
        Me.lblFontStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFontStyle.Size = New System.Drawing.Size(43, 11)
        Me.lblFontStyle.TabIndex = 11
        Me.lblFontStyle.Text = "スタイル"
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.BackColor = System.Drawing.Color.Transparent
        Me.lblFontSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFontSize.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFontSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFontSize.Location = New System.Drawing.Point(234, 16)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFontSize.Size = New System.Drawing.Size(69, 11)
        Me.lblFontSize.TabIndex = 9
        Me.lblFontSize.Text = "ｻｲｽﾞ(高さmm)"
        '
        'lblColBox
        '
        Me.lblColBox.AutoSize = True
        Me.lblColBox.BackColor = System.Drawing.Color.Transparent
        Me.lblColBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblColBox.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColBox.Location = New System.Drawing.Point(501, 16)
        Me.lblColBox.Name = "lblColBox"
        Me.lblColBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColBox.Size = New System.Drawing.Size(16, 11)
        Me.lblColBox.TabIndex = 8
        Me.lblColBox.Text = "色"
        '
        'lblFontName
        '
        Me.lblFontName.AutoSize = True
        Me.lblFontName.BackColor = System.Drawing.Color.Transparent
        Me.lblFontName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFontName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFontName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFontName.Location = New System.Drawing.Point(12, 16)
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFontName.Size = New System.Drawing.Size(51, 11)
        Me.lblFontName.TabIndex = 5
        Me.lblFontName.Text = "フォント名"
        '
        'cboBarRatio
        '
        Me.cboBarRatio.BackColor = System.Drawing.SystemColors.Window
        Me.cboBarRatio.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboBarRatio.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboBarRatio.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboBarRatio.FormattingEnabled = True
        Me.cboBarRatio.Location = New System.Drawing.Point(261, 36)
        Me.cboBarRatio.Name = "cboBarRatio"
        Me.cboBarRatio.Size = New System.Drawing.Size(61, 19)
        Me.cboBarRatio.TabIndex = 37
        '
        'cboBarHeight
        '
        Me.cboBarHeight.BackColor = System.Drawing.SystemColors.Window
        Me.cboBarHeight.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboBarHeight.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboBarHeight.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboBarHeight.FormattingEnabled = True
        Me.cboBarHeight.Location = New System.Drawing.Point(184, 36)
        Me.cboBarHeight.Name = "cboBarHeight"
        Me.cboBarHeight.Size = New System.Drawing.Size(59, 19)
        Me.cboBarHeight.TabIndex = 36
        '
        'cboBarWidth
        '
        Me.cboBarWidth.BackColor = System.Drawing.SystemColors.Window
        Me.cboBarWidth.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboBarWidth.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboBarWidth.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboBarWidth.FormattingEnabled = True
        Me.cboBarWidth.Location = New System.Drawing.Point(107, 36)
        Me.cboBarWidth.Name = "cboBarWidth"
        Me.cboBarWidth.Size = New System.Drawing.Size(58, 19)
        Me.cboBarWidth.TabIndex = 35
        '
        'cboBcName
        '
        Me.cboBcName.BackColor = System.Drawing.SystemColors.Window
        Me.cboBcName.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboBcName.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboBcName.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboBcName.FormattingEnabled = True
        Me.cboBcName.Location = New System.Drawing.Point(12, 36)
        Me.cboBcName.Name = "cboBcName"
        Me.cboBcName.Size = New System.Drawing.Size(78, 19)
        Me.cboBcName.TabIndex = 34
        '
        'lblBcName
        '
        Me.lblBcName.AutoSize = True
        Me.lblBcName.BackColor = System.Drawing.Color.Transparent
        Me.lblBcName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBcName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBcName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBcName.Location = New System.Drawing.Point(12, 20)
        Me.lblBcName.Name = "lblBcName"
        Me.lblBcName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBcName.Size = New System.Drawing.Size(66, 11)
        Me.lblBcName.TabIndex = 28
        Me.lblBcName.Text = "バーコード名"
        '
        'lblBarRatio
        '
        Me.lblBarRatio.AutoSize = True
        Me.lblBarRatio.BackColor = System.Drawing.Color.Transparent
        Me.lblBarRatio.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBarRatio.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBarRatio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBarRatio.Location = New System.Drawing.Point(264, 20)
        Me.lblBarRatio.Name = "lblBarRatio"
        Me.lblBarRatio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBarRatio.Size = New System.Drawing.Size(67, 11)
        Me.lblBarRatio.TabIndex = 26
        Me.lblBarRatio.Text = "太ﾊﾞｰ/細ﾊﾞｰ"
        '
        'lblBarHeight
        '
        Me.lblBarHeight.AutoSize = True
        Me.lblBarHeight.BackColor = System.Drawing.Color.Transparent
        Me.lblBarHeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBarHeight.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBarHeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBarHeight.Location = New System.Drawing.Point(191, 20)
        Me.lblBarHeight.Name = "lblBarHeight"
        Me.lblBarHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBarHeight.Size = New System.Drawing.Size(41, 11)
        Me.lblBarHeight.TabIndex = 25
        Me.lblBarHeight.Text = "ﾊﾞｰ高さ"
        '
        'lblBarWidth
        '
        Me.lblBarWidth.AutoSize = True
        Me.lblBarWidth.BackColor = System.Drawing.Color.Transparent
        Me.lblBarWidth.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBarWidth.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBarWidth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBarWidth.Location = New System.Drawing.Point(110, 20)
        Me.lblBarWidth.Name = "lblBarWidth"
        Me.lblBarWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBarWidth.Size = New System.Drawing.Size(44, 11)
        Me.lblBarWidth.TabIndex = 24
        Me.lblBarWidth.Text = "細ﾊﾞｰ巾"
        '
        '_cmdSel_2
        '
        Me._cmdSel_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._cmdSel_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdSel_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._cmdSel_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdSel_2.Location = New System.Drawing.Point(20, 53)
        Me._cmdSel_2.Name = "_cmdSel_2"
        Me._cmdSel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdSel_2.Size = New System.Drawing.Size(49, 23)
        Me._cmdSel_2.TabIndex = 2
        Me._cmdSel_2.Text = "ｷｬﾝｾﾙ"
        Me._cmdSel_2.UseVisualStyleBackColor = False
        '
        '_cmdSel_1
        '
        Me._cmdSel_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._cmdSel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdSel_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._cmdSel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdSel_1.Location = New System.Drawing.Point(20, 35)
        Me._cmdSel_1.Name = "_cmdSel_1"
        Me._cmdSel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdSel_1.Size = New System.Drawing.Size(49, 20)
        Me._cmdSel_1.TabIndex = 1
        Me._cmdSel_1.Text = "削　除"
        Me._cmdSel_1.UseVisualStyleBackColor = False
        '
        '_cmdSel_0
        '
        Me._cmdSel_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._cmdSel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdSel_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._cmdSel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdSel_0.Location = New System.Drawing.Point(20, 12)
        Me._cmdSel_0.Name = "_cmdSel_0"
        Me._cmdSel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdSel_0.Size = New System.Drawing.Size(49, 23)
        Me._cmdSel_0.TabIndex = 0
        Me._cmdSel_0.Text = "登　録"
        Me._cmdSel_0.UseVisualStyleBackColor = False
        '
        'cdlOpenFile
        '
        Me.cdlOpenFile.FileName = "OpenFileDialog1"
        '
        'fraBC
        '
        Me.fraBC.Controls.Add(Me.cmdBcXtra)
        Me.fraBC.Controls.Add(Me.cboBcRot)
        Me.fraBC.Controls.Add(Me.lblBcRot)
        Me.fraBC.Controls.Add(Me.chkBcCd)
        Me.fraBC.Controls.Add(Me.chkBcOcr)
        Me.fraBC.Controls.Add(Me.lblColBoxBC)
        Me.fraBC.Controls.Add(Me.picColBoxHeadBC)
        Me.fraBC.Controls.Add(Me.cboBcName)
        Me.fraBC.Controls.Add(Me.lblBcName)
        Me.fraBC.Controls.Add(Me.cboBarWidth)
        Me.fraBC.Controls.Add(Me.cboBarRatio)
        Me.fraBC.Controls.Add(Me.lblBarWidth)
        Me.fraBC.Controls.Add(Me.cboBarHeight)
        Me.fraBC.Controls.Add(Me.lblBarHeight)
        Me.fraBC.Controls.Add(Me.lblBarRatio)
        Me.fraBC.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.fraBC.ForeColor = System.Drawing.Color.Navy
        Me.fraBC.Location = New System.Drawing.Point(80, 181)
        Me.fraBC.Name = "fraBC"
        Me.fraBC.Size = New System.Drawing.Size(585, 74)
        Me.fraBC.TabIndex = 55
        Me.fraBC.TabStop = False
        Me.fraBC.Text = "バーコード"
        '
        'cmdBcXtra
        '
        Me.cmdBcXtra.Location = New System.Drawing.Point(459, 33)
        Me.cmdBcXtra.Name = "cmdBcXtra"
        Me.cmdBcXtra.Size = New System.Drawing.Size(35, 21)
        Me.cmdBcXtra.TabIndex = 44
        Me.cmdBcXtra.Text = "詳細"
        Me.cmdBcXtra.UseVisualStyleBackColor = True
        '
        'cboBcRot
        '
        Me.cboBcRot.BackColor = System.Drawing.SystemColors.Window
        Me.cboBcRot.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboBcRot.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboBcRot.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboBcRot.FormattingEnabled = True
        Me.cboBcRot.Location = New System.Drawing.Point(340, 36)
        Me.cboBcRot.Name = "cboBcRot"
        Me.cboBcRot.Size = New System.Drawing.Size(61, 19)
        Me.cboBcRot.TabIndex = 43
        '
        'lblBcRot
        '
        Me.lblBcRot.AutoSize = True
        Me.lblBcRot.BackColor = System.Drawing.Color.Transparent
        Me.lblBcRot.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBcRot.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBcRot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBcRot.Location = New System.Drawing.Point(352, 20)
        Me.lblBcRot.Name = "lblBcRot"
        Me.lblBcRot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBcRot.Size = New System.Drawing.Size(27, 11)
        Me.lblBcRot.TabIndex = 42
        Me.lblBcRot.Text = "回転"
        '
        'chkBcCd
        '
        Me.chkBcCd.BackColor = System.Drawing.SystemColors.Control
        Me.chkBcCd.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBcCd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBcCd.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkBcCd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBcCd.Location = New System.Drawing.Point(507, 41)
        Me.chkBcCd.Name = "chkBcCd"
        Me.chkBcCd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBcCd.Size = New System.Drawing.Size(73, 12)
        Me.chkBcCd.TabIndex = 41
        Me.chkBcCd.Text = "ﾁｪｯｸﾃﾞｼﾞｯﾄ"
        Me.chkBcCd.UseVisualStyleBackColor = False
        '
        'chkBcOcr
        '
        Me.chkBcOcr.AutoSize = True
        Me.chkBcOcr.BackColor = System.Drawing.SystemColors.Control
        Me.chkBcOcr.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBcOcr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBcOcr.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkBcOcr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBcOcr.Location = New System.Drawing.Point(507, 16)
        Me.chkBcOcr.Name = "chkBcOcr"
        Me.chkBcOcr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBcOcr.Size = New System.Drawing.Size(66, 15)
        Me.chkBcOcr.TabIndex = 40
        Me.chkBcOcr.Text = "OCRﾌｫﾝﾄ"
        Me.chkBcOcr.UseVisualStyleBackColor = False
        '
        'lblColBoxBC
        '
        Me.lblColBoxBC.AutoSize = True
        Me.lblColBoxBC.BackColor = System.Drawing.Color.Transparent
        Me.lblColBoxBC.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblColBoxBC.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColBoxBC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColBoxBC.Location = New System.Drawing.Point(421, 20)
        Me.lblColBoxBC.Name = "lblColBoxBC"
        Me.lblColBoxBC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColBoxBC.Size = New System.Drawing.Size(16, 11)
        Me.lblColBoxBC.TabIndex = 39
        Me.lblColBoxBC.Text = "色"
        '
        'picColBoxHeadBC
        '
        Me.picColBoxHeadBC.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.picColBoxHeadBC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picColBoxHeadBC.Controls.Add(Me.cmdColBoxBC)
        Me.picColBoxHeadBC.Cursor = System.Windows.Forms.Cursors.Default
        Me.picColBoxHeadBC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picColBoxHeadBC.Location = New System.Drawing.Point(416, 36)
        Me.picColBoxHeadBC.Name = "picColBoxHeadBC"
        Me.picColBoxHeadBC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picColBoxHeadBC.Size = New System.Drawing.Size(30, 18)
        Me.picColBoxHeadBC.TabIndex = 38
        Me.picColBoxHeadBC.TabStop = True
        '
        'cmdColBoxBC
        '
        Me.cmdColBoxBC.BackColor = System.Drawing.SystemColors.Control
        Me.cmdColBoxBC.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdColBoxBC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdColBoxBC.Font = New System.Drawing.Font("Marlett", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdColBoxBC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdColBoxBC.Location = New System.Drawing.Point(12, 0)
        Me.cmdColBoxBC.Name = "cmdColBoxBC"
        Me.cmdColBoxBC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdColBoxBC.Size = New System.Drawing.Size(17, 16)
        Me.cmdColBoxBC.TabIndex = 7
        Me.cmdColBoxBC.Text = "6"
        Me.cmdColBoxBC.UseVisualStyleBackColor = False
        '
        'cboAtrbt
        '
        Me.cboAtrbt.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboAtrbt.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboAtrbt.FormattingEnabled = True
        Me.cboAtrbt.Location = New System.Drawing.Point(9, 188)
        Me.cboAtrbt.Name = "cboAtrbt"
        Me.cboAtrbt.Size = New System.Drawing.Size(67, 19)
        Me.cboAtrbt.TabIndex = 60
        Me.cboAtrbt.Text = "通常ﾓｰﾄﾞ"
        '
        'chkNoPrint
        '
        Me.chkNoPrint.AutoSize = True
        Me.chkNoPrint.BackColor = System.Drawing.SystemColors.Control
        Me.chkNoPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNoPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkNoPrint.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkNoPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNoPrint.Location = New System.Drawing.Point(10, 217)
        Me.chkNoPrint.Name = "chkNoPrint"
        Me.chkNoPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoPrint.Size = New System.Drawing.Size(62, 15)
        Me.chkNoPrint.TabIndex = 61
        Me.chkNoPrint.Text = "印字無し"
        Me.chkNoPrint.UseVisualStyleBackColor = False
        '
        'fraBC2
        '
        Me.fraBC2.Controls.Add(Me.udOcrHeight)
        Me.fraBC2.Controls.Add(Me.udOcrWidth)
        Me.fraBC2.Controls.Add(Me.cmdBcRet)
        Me.fraBC2.Controls.Add(Me.cboStopChar)
        Me.fraBC2.Controls.Add(Me.lblStopChar)
        Me.fraBC2.Controls.Add(Me.lblOcrHeight)
        Me.fraBC2.Controls.Add(Me.cboStartChar)
        Me.fraBC2.Controls.Add(Me.lblOcrWidth)
        Me.fraBC2.Controls.Add(Me.cboCdType)
        Me.fraBC2.Controls.Add(Me.lblCdType)
        Me.fraBC2.Controls.Add(Me.lblStartChar)
        Me.fraBC2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.fraBC2.ForeColor = System.Drawing.Color.Navy
        Me.fraBC2.Location = New System.Drawing.Point(81, 261)
        Me.fraBC2.Name = "fraBC2"
        Me.fraBC2.Size = New System.Drawing.Size(585, 74)
        Me.fraBC2.TabIndex = 62
        Me.fraBC2.TabStop = False
        Me.fraBC2.Text = "バーコード詳細"
        '
        'udOcrHeight
        '
        Me.udOcrHeight.Location = New System.Drawing.Point(95, 37)
        Me.udOcrHeight.Name = "udOcrHeight"
        Me.udOcrHeight.Size = New System.Drawing.Size(57, 18)
        Me.udOcrHeight.TabIndex = 56
        '
        'udOcrWidth
        '
        Me.udOcrWidth.Location = New System.Drawing.Point(14, 37)
        Me.udOcrWidth.Name = "udOcrWidth"
        Me.udOcrWidth.Size = New System.Drawing.Size(57, 18)
        Me.udOcrWidth.TabIndex = 55
        '
        'cmdBcRet
        '
        Me.cmdBcRet.Location = New System.Drawing.Point(459, 33)
        Me.cmdBcRet.Name = "cmdBcRet"
        Me.cmdBcRet.Size = New System.Drawing.Size(35, 21)
        Me.cmdBcRet.TabIndex = 44
        Me.cmdBcRet.Text = "戻る"
        Me.cmdBcRet.UseVisualStyleBackColor = True
        '
        'cboStopChar
        '
        Me.cboStopChar.BackColor = System.Drawing.SystemColors.Window
        Me.cboStopChar.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboStopChar.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboStopChar.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboStopChar.FormattingEnabled = True
        Me.cboStopChar.Location = New System.Drawing.Point(386, 33)
        Me.cboStopChar.Name = "cboStopChar"
        Me.cboStopChar.Size = New System.Drawing.Size(46, 19)
        Me.cboStopChar.TabIndex = 43
        '
        'lblStopChar
        '
        Me.lblStopChar.AutoSize = True
        Me.lblStopChar.BackColor = System.Drawing.Color.Transparent
        Me.lblStopChar.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStopChar.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStopChar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStopChar.Location = New System.Drawing.Point(382, 20)
        Me.lblStopChar.Name = "lblStopChar"
        Me.lblStopChar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStopChar.Size = New System.Drawing.Size(ColBoxQ, 11)
        Me.lblStopChar.TabIndex = 42
        Me.lblStopChar.Text = "NW7ｽﾄｯﾌﾟｷｬﾗ"
        '
        'lblOcrHeight
        '
        Me.lblOcrHeight.AutoSize = True
        Me.lblOcrHeight.BackColor = System.Drawing.Color.Transparent
        Me.lblOcrHeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOcrHeight.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOcrHeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOcrHeight.Location = New System.Drawing.Point(12, 20)
        Me.lblOcrHeight.Name = "lblOcrHeight"
        Me.lblOcrHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOcrHeight.Size = New System.Drawing.Size(78, 11)
        Me.lblOcrHeight.TabIndex = 28
        Me.lblOcrHeight.Text = "OCR巾(0=自動)"
        '
        'cboStartChar
        '
        Me.cboStartChar.BackColor = System.Drawing.SystemColors.Window
        Me.cboStartChar.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboStartChar.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboStartChar.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboStartChar.FormattingEnabled = True
        Me.cboStartChar.Location = New System.Drawing.Point(311, 35)
        Me.cboStartChar.Name = "cboStartChar"
        Me.cboStartChar.Size = New System.Drawing.Size(46, 19)
        Me.cboStartChar.TabIndex = 37
        '
        'lblOcrWidth
        '
        Me.lblOcrWidth.AutoSize = True
        Me.lblOcrWidth.BackColor = System.Drawing.Color.Transparent
        Me.lblOcrWidth.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOcrWidth.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOcrWidth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOcrWidth.Location = New System.Drawing.Point(91, 20)
        Me.lblOcrWidth.Name = "lblOcrWidth"
        Me.lblOcrWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOcrWidth.Size = New System.Drawing.Size(86, 11)
        Me.lblOcrWidth.TabIndex = 24
        Me.lblOcrWidth.Text = "OCR高さ(0=自動)"
        '
        'cboCdType
        '
        Me.cboCdType.BackColor = System.Drawing.SystemColors.Window
        Me.cboCdType.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboCdType.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboCdType.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboCdType.FormattingEnabled = True
        Me.cboCdType.Location = New System.Drawing.Point(176, 36)
        Me.cboCdType.Name = "cboCdType"
        Me.cboCdType.Size = New System.Drawing.Size(110, 19)
        Me.cboCdType.TabIndex = 36
        '
        'lblCdType
        '
        Me.lblCdType.AutoSize = True
        Me.lblCdType.BackColor = System.Drawing.Color.Transparent
        Me.lblCdType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCdType.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCdType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCdType.Location = New System.Drawing.Point(177, 20)
        Me.lblCdType.Name = "lblCdType"
        Me.lblCdType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCdType.Size = New System.Drawing.Size(101, 11)
        Me.lblCdType.TabIndex = 25
        Me.lblCdType.Text = "NW7ﾁｪｯｸﾃﾞｼﾞｯﾄﾀｲﾌﾟ"
        '
        'lblStartChar
        '
        Me.lblStartChar.AutoSize = True
        Me.lblStartChar.BackColor = System.Drawing.Color.Transparent
        Me.lblStartChar.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStartChar.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStartChar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStartChar.Location = New System.Drawing.Point(307, 20)
        Me.lblStartChar.Name = "lblStartChar"
        Me.lblStartChar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStartChar.Size = New System.Drawing.Size(70, 11)
        Me.lblStartChar.TabIndex = 26
        Me.lblStartChar.Text = "NW7ｽﾀｰﾄｷｬﾗ"
        '
        'frmString
        '
        Me.AcceptButton = Me._cmdSel_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(875, 522)
        Me.ControlBox = False
        Me.Controls.Add(Me.fraBC2)
        Me.Controls.Add(Me.chkNoPrint)
        Me.Controls.Add(Me.cboAtrbt)
        Me.Controls.Add(Me.fraBC)
        Me.Controls.Add(Me.fraImage)
        Me.Controls.Add(Me.fraLine)
        Me.Controls.Add(Me.fraString)
        Me.Controls.Add(Me.fraFont)
        Me.Controls.Add(Me._cmdSel_2)
        Me.Controls.Add(Me._cmdSel_1)
        Me.Controls.Add(Me._cmdSel_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(191, 152)
        Me.Name = "frmString"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ﾌｫｰﾏｯﾄ登録"
        Me.fraImage.ResumeLayout(False)
        Me.fraImage.PerformLayout()
        CType(Me.udImageY2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udImageX2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraLine.ResumeLayout(False)
        Me.fraLine.PerformLayout()
        CType(Me.udLineWidth2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udLineY2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udLineX2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picColBoxHead2.ResumeLayout(False)
        Me.fraString.ResumeLayout(False)
        Me.fraString.PerformLayout()
        CType(Me.udLfWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraFont.ResumeLayout(False)
        Me.fraFont.PerformLayout()
        CType(Me.udFontPitch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picColBoxHead.ResumeLayout(False)
        Me.fraBC.ResumeLayout(False)
        Me.fraBC.PerformLayout()
        Me.picColBoxHeadBC.ResumeLayout(False)
        Me.fraBC2.ResumeLayout(False)
        Me.fraBC2.PerformLayout()
        CType(Me.udOcrHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udOcrWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
