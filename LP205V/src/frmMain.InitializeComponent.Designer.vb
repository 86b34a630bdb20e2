Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdStat = New System.Windows.Forms.Button()
        Me.udZoom = New System.Windows.Forms.NumericUpDown()
        Me.cmdFldALL = New System.Windows.Forms.Button()
        Me.picLabel = New System.Windows.Forms.PictureBox()
        Me.stsPrintQ = New System.Windows.Forms.StatusStrip()
        Me.fraZoom = New System.Windows.Forms.GroupBox()
        Me.picZoomImage = New System.Windows.Forms.PictureBox()
        Me.trbZoom = New System.Windows.Forms.TrackBar()
        Me.lblZoom = New System.Windows.Forms.Label()
        Me.cdlSETOpen = New System.Windows.Forms.OpenFileDialog()
        Me.cdlSETSave = New System.Windows.Forms.SaveFileDialog()
        Me.cdlSETFont = New System.Windows.Forms.FontDialog()
        Me.cdlSETColor = New System.Windows.Forms.ColorDialog()
        Me.cdlSETPrint = New System.Windows.Forms.PrintDialog()
        Me.picSclDummy = New System.Windows.Forms.PictureBox()
        Me.picSclH = New System.Windows.Forms.PictureBox()
        Me.picSclV = New System.Windows.Forms.PictureBox()
        Me.picLblBack = New System.Windows.Forms.PictureBox()
        Me.hscPrv = New System.Windows.Forms.HScrollBar()
        Me.vscPrv = New System.Windows.Forms.VScrollBar()
        Me.picStat = New System.Windows.Forms.Panel()
        Me.fraStat2 = New System.Windows.Forms.Panel()
        Me.lblDrct = New System.Windows.Forms.Label()
        Me.lblDrctT = New System.Windows.Forms.Label()
        Me.lblLayOut = New System.Windows.Forms.Label()
        Me.lblLayOutT = New System.Windows.Forms.Label()
        Me.lblPsize = New System.Windows.Forms.Label()
        Me.lblPsizeT = New System.Windows.Forms.Label()
        Me.lblGrpName = New System.Windows.Forms.Label()
        Me.lblGrpNameT = New System.Windows.Forms.Label()
        Me.lblFldQ = New System.Windows.Forms.Label()
        Me.lblFldQT = New System.Windows.Forms.Label()
        Me.lblSize = New System.Windows.Forms.Label()
        Me.lblSizeT = New System.Windows.Forms.Label()
        Me.lblLblName = New System.Windows.Forms.Label()
        Me.lblLblNameT = New System.Windows.Forms.Label()
        Me.picTool = New System.Windows.Forms.Panel()
        Me.picPreView = New System.Windows.Forms.Panel()
        Me.lblWork = New System.Windows.Forms.Label()
        Me.lblWork2 = New System.Windows.Forms.Label()
        Me.cmdSbr = New System.Windows.Forms.Button()
        Me.tlsSel = New System.Windows.Forms.ToolStrip()
        Me.cmdUndo = New System.Windows.Forms.Button()
        Me.cmdRedo = New System.Windows.Forms.Button()
        Me.pnlUpFrame = New System.Windows.Forms.Panel()
        Me.picInfo = New System.Windows.Forms.PictureBox()
        Me.lblCsrPos = New System.Windows.Forms.Label()
        CType(Me.udZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraZoom.SuspendLayout()
        CType(Me.picZoomImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trbZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSclDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSclH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSclV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLblBack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picStat.SuspendLayout()
        Me.fraStat2.SuspendLayout()
        Me.picPreView.SuspendLayout()
        CType(Me.picInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 50
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ShowAlways = True
        Me.ToolTip1.UseFading = False
        '
        'cmdStat
        '
        Me.cmdStat.BackColor = System.Drawing.SystemColors.Control
        Me.cmdStat.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStat.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdStat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStat.Location = New System.Drawing.Point(4, 7)
        Me.cmdStat.Name = "cmdStat"
        Me.cmdStat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStat.Size = New System.Drawing.Size(37, 23)
        Me.cmdStat.TabIndex = 38
        Me.cmdStat.Text = "変更"
        Me.ToolTip1.SetToolTip(Me.cmdStat, "表示中のラベル情報を変更します")
        Me.cmdStat.UseVisualStyleBackColor = False
        '
        'udZoom
        '
        Me.udZoom.Location = New System.Drawing.Point(15, 17)
        Me.udZoom.Name = "udZoom"
        Me.udZoom.Size = New System.Drawing.Size(49, 18)
        Me.udZoom.TabIndex = 50
        Me.udZoom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.udZoom, "ラベルイメージ表示を拡大・縮小します")
        Me.udZoom.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'cmdFldALL
        '
        Me.cmdFldALL.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFldALL.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFldALL.Font = New System.Drawing.Font("Marlett", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdFldALL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFldALL.Location = New System.Drawing.Point(376, 301)
        Me.cmdFldALL.Name = "cmdFldALL"
        Me.cmdFldALL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFldALL.Size = New System.Drawing.Size(29, 19)
        Me.cmdFldALL.TabIndex = 41
        Me.cmdFldALL.TabStop = False
        Me.cmdFldALL.Text = "6"
        Me.ToolTip1.SetToolTip(Me.cmdFldALL, "各フィールドの登録No.を表示します")
        Me.cmdFldALL.UseVisualStyleBackColor = False
        '
        'picLabel
        '
        Me.picLabel.BackColor = System.Drawing.Color.White
        Me.picLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picLabel.Location = New System.Drawing.Point(122, 97)
        Me.picLabel.Name = "picLabel"
        Me.picLabel.Size = New System.Drawing.Size(174, 64)
        Me.picLabel.TabIndex = TssLabelQ
        Me.picLabel.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picLabel, "右クリックで登録・訂正")
        '
        'stsPrintQ
        '
        Me.stsPrintQ.Location = New System.Drawing.Point(0, 358)
        Me.stsPrintQ.Name = "stsPrintQ"
        Me.stsPrintQ.Size = New System.Drawing.Size(550, 22)
        Me.stsPrintQ.TabIndex = 45
        Me.stsPrintQ.Text = "StatusStrip1"
        '
        'fraZoom
        '
        Me.fraZoom.BackColor = System.Drawing.SystemColors.Control
        Me.fraZoom.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.fraZoom.Controls.Add(Me.picZoomImage)
        Me.fraZoom.Controls.Add(Me.trbZoom)
        Me.fraZoom.Controls.Add(Me.lblZoom)
        Me.fraZoom.Controls.Add(Me.udZoom)
        Me.fraZoom.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fraZoom.Location = New System.Drawing.Point(376, 147)
        Me.fraZoom.Name = "fraZoom"
        Me.fraZoom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraZoom.Size = New System.Drawing.Size(117, 61)
        Me.fraZoom.TabIndex = 44
        Me.fraZoom.TabStop = False
        '
        'picZoomImage
        '
        Me.picZoomImage.Location = New System.Drawing.Point(4, 40)
        Me.picZoomImage.Name = "picZoomImage"
        Me.picZoomImage.Size = New System.Drawing.Size(14, 19)
        Me.picZoomImage.TabIndex = 53
        Me.picZoomImage.TabStop = False
        '
        'trbZoom
        '
        Me.trbZoom.Location = New System.Drawing.Point(67, 14)
        Me.trbZoom.Name = "trbZoom"
        Me.trbZoom.Size = New System.Drawing.Size(43, 45)
        Me.trbZoom.TabIndex = 52
        '
        'lblZoom
        '
        Me.lblZoom.AutoSize = True
        Me.lblZoom.Location = New System.Drawing.Point(24, 37)
        Me.lblZoom.Name = "lblZoom"
        Me.lblZoom.Size = New System.Drawing.Size(40, 11)
        Me.lblZoom.TabIndex = 51
        Me.lblZoom.Text = "lblZoom"
        '
        'picSclDummy
        '
        Me.picSclDummy.BackColor = System.Drawing.SystemColors.Control
        Me.picSclDummy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picSclDummy.Cursor = System.Windows.Forms.Cursors.Default
        Me.picSclDummy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picSclDummy.Location = New System.Drawing.Point(380, 213)
        Me.picSclDummy.Name = "picSclDummy"
        Me.picSclDummy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picSclDummy.Size = New System.Drawing.Size(21, 16)
        Me.picSclDummy.TabIndex = 39
        Me.picSclDummy.TabStop = False
        '
        'picSclH
        '
        Me.picSclH.BackColor = System.Drawing.Color.White
        Me.picSclH.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picSclH.Cursor = System.Windows.Forms.Cursors.Default
        Me.picSclH.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picSclH.Location = New System.Drawing.Point(400, 213)
        Me.picSclH.Name = "picSclH"
        Me.picSclH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picSclH.Size = New System.Drawing.Size(53, 16)
        Me.picSclH.TabIndex = 37
        Me.picSclH.TabStop = False
        '
        'picSclV
        '
        Me.picSclV.BackColor = System.Drawing.Color.White
        Me.picSclV.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picSclV.Cursor = System.Windows.Forms.Cursors.Default
        Me.picSclV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picSclV.Location = New System.Drawing.Point(384, 227)
        Me.picSclV.Name = "picSclV"
        Me.picSclV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picSclV.Size = New System.Drawing.Size(17, 49)
        Me.picSclV.TabIndex = 36
        Me.picSclV.TabStop = False
        '
        'picLblBack
        '
        Me.picLblBack.BackColor = System.Drawing.SystemColors.Control
        Me.picLblBack.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picLblBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.picLblBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picLblBack.Location = New System.Drawing.Point(408, 235)
        Me.picLblBack.Name = "picLblBack"
        Me.picLblBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picLblBack.Size = New System.Drawing.Size(45, 49)
        Me.picLblBack.TabIndex = 35
        Me.picLblBack.TabStop = False
        Me.picLblBack.Visible = False
        '
        'hscPrv
        '
        Me.hscPrv.Cursor = System.Windows.Forms.Cursors.Default
        Me.hscPrv.LargeChange = 1
        Me.hscPrv.Location = New System.Drawing.Point(12, 336)
        Me.hscPrv.Maximum = 32767
        Me.hscPrv.Name = "hscPrv"
        Me.hscPrv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hscPrv.Size = New System.Drawing.Size(341, 17)
        Me.hscPrv.TabIndex = 12
        '
        'vscPrv
        '
        Me.vscPrv.Cursor = System.Windows.Forms.Cursors.Default
        Me.vscPrv.LargeChange = 1
        Me.vscPrv.Location = New System.Drawing.Point(352, 135)
        Me.vscPrv.Maximum = 32767
        Me.vscPrv.Name = "vscPrv"
        Me.vscPrv.Size = New System.Drawing.Size(17, 195)
        Me.vscPrv.TabIndex = 11
        '
        'picStat
        '
        Me.picStat.BackColor = System.Drawing.SystemColors.Control
        Me.picStat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picStat.Controls.Add(Me.fraStat2)
        Me.picStat.Controls.Add(Me.cmdStat)
        Me.picStat.Cursor = System.Windows.Forms.Cursors.Default
        Me.picStat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picStat.Location = New System.Drawing.Point(46, 53)
        Me.picStat.Name = "picStat"
        Me.picStat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picStat.Size = New System.Drawing.Size(481, 74)
        Me.picStat.TabIndex = TssLabelQ
        '
        'fraStat2
        '
        Me.fraStat2.Controls.Add(Me.lblDrct)
        Me.fraStat2.Controls.Add(Me.lblDrctT)
        Me.fraStat2.Controls.Add(Me.lblLayOut)
        Me.fraStat2.Controls.Add(Me.lblLayOutT)
        Me.fraStat2.Controls.Add(Me.lblPsize)
        Me.fraStat2.Controls.Add(Me.lblPsizeT)
        Me.fraStat2.Controls.Add(Me.lblGrpName)
        Me.fraStat2.Controls.Add(Me.lblGrpNameT)
        Me.fraStat2.Controls.Add(Me.lblFldQ)
        Me.fraStat2.Controls.Add(Me.lblFldQT)
        Me.fraStat2.Controls.Add(Me.lblSize)
        Me.fraStat2.Controls.Add(Me.lblSizeT)
        Me.fraStat2.Controls.Add(Me.lblLblName)
        Me.fraStat2.Controls.Add(Me.lblLblNameT)
        Me.fraStat2.Location = New System.Drawing.Point(45, 7)
        Me.fraStat2.Name = "fraStat2"
        Me.fraStat2.Size = New System.Drawing.Size(431, 57)
        Me.fraStat2.TabIndex = 39
        '
        'lblDrct
        '
        Me.lblDrct.AutoSize = True
        Me.lblDrct.BackColor = System.Drawing.Color.Transparent
        Me.lblDrct.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDrct.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDrct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDrct.Location = New System.Drawing.Point(394, 35)
        Me.lblDrct.Name = "lblDrct"
        Me.lblDrct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDrct.Size = New System.Drawing.Size(21, 12)
        Me.lblDrct.TabIndex = 57
        Me.lblDrct.Text = "縦 "
        '
        'lblDrctT
        '
        Me.lblDrctT.AutoSize = True
        Me.lblDrctT.BackColor = System.Drawing.Color.Transparent
        Me.lblDrctT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDrctT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDrctT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDrctT.Location = New System.Drawing.Point(337, 35)
        Me.lblDrctT.Name = "lblDrctT"
        Me.lblDrctT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDrctT.Size = New System.Drawing.Size(51, 12)
        Me.lblDrctT.TabIndex = 56
        Me.lblDrctT.Text = "印字向き"
        '
        'lblLayOut
        '
        Me.lblLayOut.AutoSize = True
        Me.lblLayOut.BackColor = System.Drawing.Color.Transparent
        Me.lblLayOut.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLayOut.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLayOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayOut.Location = New System.Drawing.Point(306, 36)
        Me.lblLayOut.Name = "lblLayOut"
        Me.lblLayOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLayOut.Size = New System.Drawing.Size(31, 12)
        Me.lblLayOut.TabIndex = 55
        Me.lblLayOut.Text = " 3x2 "
        '
        'lblLayOutT
        '
        Me.lblLayOutT.AutoSize = True
        Me.lblLayOutT.BackColor = System.Drawing.Color.Transparent
        Me.lblLayOutT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLayOutT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLayOutT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayOutT.Location = New System.Drawing.Point(236, 35)
        Me.lblLayOutT.Name = "lblLayOutT"
        Me.lblLayOutT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLayOutT.Size = New System.Drawing.Size(66, 12)
        Me.lblLayOutT.TabIndex = 54
        Me.lblLayOutT.Text = "ﾗﾍﾞﾙ並び数"
        '
        'lblPsize
        '
        Me.lblPsize.AutoSize = True
        Me.lblPsize.BackColor = System.Drawing.Color.Transparent
        Me.lblPsize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPsize.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPsize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPsize.Location = New System.Drawing.Point(398, 15)
        Me.lblPsize.Name = "lblPsize"
        Me.lblPsize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPsize.Size = New System.Drawing.Size(19, 12)
        Me.lblPsize.TabIndex = 53
        Me.lblPsize.Text = "A4"
        '
        'lblPsizeT
        '
        Me.lblPsizeT.AutoSize = True
        Me.lblPsizeT.BackColor = System.Drawing.Color.Transparent
        Me.lblPsizeT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPsizeT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPsizeT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPsizeT.Location = New System.Drawing.Point(334, 15)
        Me.lblPsizeT.Name = "lblPsizeT"
        Me.lblPsizeT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPsizeT.Size = New System.Drawing.Size(55, 12)
        Me.lblPsizeT.TabIndex = 52
        Me.lblPsizeT.Text = "用紙ｻｲｽﾞ"
        '
        'lblGrpName
        '
        Me.lblGrpName.AutoSize = True
        Me.lblGrpName.BackColor = System.Drawing.Color.Transparent
        Me.lblGrpName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGrpName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGrpName.Location = New System.Drawing.Point(80, 33)
        Me.lblGrpName.Name = "lblGrpName"
        Me.lblGrpName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGrpName.Size = New System.Drawing.Size(64, 11)
        Me.lblGrpName.TabIndex = 51
        Me.lblGrpName.Text = "LABELGRP1"
        '
        'lblGrpNameT
        '
        Me.lblGrpNameT.AutoSize = True
        Me.lblGrpNameT.BackColor = System.Drawing.Color.Transparent
        Me.lblGrpNameT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGrpNameT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGrpNameT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGrpNameT.Location = New System.Drawing.Point(14, 33)
        Me.lblGrpNameT.Name = "lblGrpNameT"
        Me.lblGrpNameT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGrpNameT.Size = New System.Drawing.Size(60, 11)
        Me.lblGrpNameT.TabIndex = 50
        Me.lblGrpNameT.Text = "ﾗﾍﾞﾙｸﾞﾙｰﾌﾟ"
        '
        'lblFldQ
        '
        Me.lblFldQ.AutoSize = True
        Me.lblFldQ.BackColor = System.Drawing.Color.Transparent
        Me.lblFldQ.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFldQ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFldQ.Location = New System.Drawing.Point(214, 36)
        Me.lblFldQ.Name = "lblFldQ"
        Me.lblFldQ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFldQ.Size = New System.Drawing.Size(17, 11)
        Me.lblFldQ.TabIndex = 49
        Me.lblFldQ.Text = " 5 "
        '
        'lblFldQT
        '
        Me.lblFldQT.BackColor = System.Drawing.Color.Transparent
        Me.lblFldQT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFldQT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFldQT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFldQT.Location = New System.Drawing.Point(165, 33)
        Me.lblFldQT.Name = "lblFldQT"
        Me.lblFldQT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFldQT.Size = New System.Drawing.Size(40, 12)
        Me.lblFldQT.TabIndex = 48
        Me.lblFldQT.Text = "項目数"
        '
        'lblSize
        '
        Me.lblSize.AutoSize = True
        Me.lblSize.BackColor = System.Drawing.Color.Transparent
        Me.lblSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSize.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSize.Location = New System.Drawing.Point(270, 18)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSize.Size = New System.Drawing.Size(55, 12)
        Me.lblSize.TabIndex = 47
        Me.lblSize.Text = " 100×50 "
        '
        'lblSizeT
        '
        Me.lblSizeT.AutoSize = True
        Me.lblSizeT.BackColor = System.Drawing.Color.Transparent
        Me.lblSizeT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSizeT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSizeT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSizeT.Location = New System.Drawing.Point(214, 15)
        Me.lblSizeT.Name = "lblSizeT"
        Me.lblSizeT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSizeT.Size = New System.Drawing.Size(56, 12)
        Me.lblSizeT.TabIndex = 46
        Me.lblSizeT.Text = "ﾗﾍﾞﾙｻｲｽﾞ"
        '
        'lblLblName
        '
        Me.lblLblName.AutoSize = True
        Me.lblLblName.BackColor = System.Drawing.Color.Transparent
        Me.lblLblName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLblName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLblName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblLblName.Location = New System.Drawing.Point(61, 11)
        Me.lblLblName.Name = "lblLblName"
        Me.lblLblName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLblName.Size = New System.Drawing.Size(108, 16)
        Me.lblLblName.TabIndex = 45
        Me.lblLblName.Text = "テストラベル１"
        Me.lblLblName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLblNameT
        '
        Me.lblLblNameT.AutoSize = True
        Me.lblLblNameT.BackColor = System.Drawing.Color.Transparent
        Me.lblLblNameT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLblNameT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLblNameT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLblNameT.Location = New System.Drawing.Point(14, 15)
        Me.lblLblNameT.Name = "lblLblNameT"
        Me.lblLblNameT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLblNameT.Size = New System.Drawing.Size(41, 12)
        Me.lblLblNameT.TabIndex = 44
        Me.lblLblNameT.Text = "登録名"
        '
        'picTool
        '
        Me.picTool.BackColor = System.Drawing.SystemColors.Control
        Me.picTool.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picTool.Cursor = System.Windows.Forms.Cursors.Default
        Me.picTool.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picTool.Location = New System.Drawing.Point(102, 23)
        Me.picTool.Name = "picTool"
        Me.picTool.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picTool.Size = New System.Drawing.Size(52, 25)
        Me.picTool.TabIndex = 2
        '
        'picPreView
        '
        Me.picPreView.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.picPreView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPreView.Controls.Add(Me.picLabel)
        Me.picPreView.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPreView.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picPreView.Location = New System.Drawing.Point(12, 137)
        Me.picPreView.Name = "picPreView"
        Me.picPreView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picPreView.Size = New System.Drawing.Size(341, 199)
        Me.picPreView.TabIndex = 0
        '
        'lblWork
        '
        Me.lblWork.AutoSize = True
        Me.lblWork.BackColor = System.Drawing.Color.Transparent
        Me.lblWork.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWork.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWork.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblWork.Location = New System.Drawing.Point(31, 25)
        Me.lblWork.Name = "lblWork"
        Me.lblWork.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWork.Size = New System.Drawing.Size(57, 12)
        Me.lblWork.TabIndex = 33
        Me.lblWork.Text = "作業指示"
        '
        'lblWork2
        '
        Me.lblWork2.AutoSize = True
        Me.lblWork2.BackColor = System.Drawing.Color.Transparent
        Me.lblWork2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWork2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWork2.ForeColor = System.Drawing.Color.Blue
        Me.lblWork2.Location = New System.Drawing.Point(39, 35)
        Me.lblWork2.Name = "lblWork2"
        Me.lblWork2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWork2.Size = New System.Drawing.Size(57, 12)
        Me.lblWork2.TabIndex = 34
        Me.lblWork2.Text = "作業指示"
        '
        'cmdSbr
        '
        Me.cmdSbr.Location = New System.Drawing.Point(330, 360)
        Me.cmdSbr.Name = "cmdSbr"
        Me.cmdSbr.Size = New System.Drawing.Size(45, 19)
        Me.cmdSbr.TabIndex = 46
        Me.cmdSbr.TabStop = False
        Me.cmdSbr.Text = "設定"
        Me.cmdSbr.UseVisualStyleBackColor = True
        '
        'tlsSel
        '
        Me.tlsSel.Location = New System.Drawing.Point(0, 0)
        Me.tlsSel.Name = "tlsSel"
        Me.tlsSel.Size = New System.Drawing.Size(550, 25)
        Me.tlsSel.TabIndex = 47
        Me.tlsSel.Text = "ToolStrip1"
        '
        'cmdUndo
        '
        Me.cmdUndo.Location = New System.Drawing.Point(8, 56)
        Me.cmdUndo.Name = "cmdUndo"
        Me.cmdUndo.Size = New System.Drawing.Size(37, 25)
        Me.cmdUndo.TabIndex = 48
        Me.cmdUndo.TabStop = False
        Me.cmdUndo.Text = "Undo"
        Me.cmdUndo.UseVisualStyleBackColor = True
        '
        'cmdRedo
        '
        Me.cmdRedo.Location = New System.Drawing.Point(8, 84)
        Me.cmdRedo.Name = "cmdRedo"
        Me.cmdRedo.Size = New System.Drawing.Size(37, 24)
        Me.cmdRedo.TabIndex = 49
        Me.cmdRedo.TabStop = False
        Me.cmdRedo.Text = "Redo"
        Me.cmdRedo.UseVisualStyleBackColor = True
        '
        'pnlUpFrame
        '
        Me.pnlUpFrame.Location = New System.Drawing.Point(326, 18)
        Me.pnlUpFrame.Name = "pnlUpFrame"
        Me.pnlUpFrame.Size = New System.Drawing.Size(90, 29)
        Me.pnlUpFrame.TabIndex = 50
        '
        'picInfo
        '
        Me.picInfo.Image = My.Resources.Infomation16
        Me.picInfo.Location = New System.Drawing.Point(12, 23)
        Me.picInfo.Name = "picInfo"
        Me.picInfo.Size = New System.Drawing.Size(18, 14)
        Me.picInfo.TabIndex = 51
        Me.picInfo.TabStop = False
        '
        'lblCsrPos
        '
        Me.lblCsrPos.AutoSize = True
        Me.lblCsrPos.Location = New System.Drawing.Point(253, 364)
        Me.lblCsrPos.Name = "lblCsrPos"
        Me.lblCsrPos.Size = New System.Drawing.Size(53, 11)
        Me.lblCsrPos.TabIndex = 52
        Me.lblCsrPos.Text = "ｶｰｿﾙ位置"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 11.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(550, 380)
        Me.Controls.Add(Me.lblCsrPos)
        Me.Controls.Add(Me.picInfo)
        Me.Controls.Add(Me.lblWork)
        Me.Controls.Add(Me.pnlUpFrame)
        Me.Controls.Add(Me.cmdRedo)
        Me.Controls.Add(Me.cmdUndo)
        Me.Controls.Add(Me.tlsSel)
        Me.Controls.Add(Me.cmdSbr)
        Me.Controls.Add(Me.stsPrintQ)
        Me.Controls.Add(Me.fraZoom)
        Me.Controls.Add(Me.cmdFldALL)
        Me.Controls.Add(Me.picSclDummy)
        Me.Controls.Add(Me.picSclH)
        Me.Controls.Add(Me.picSclV)
        Me.Controls.Add(Me.picLblBack)
        Me.Controls.Add(Me.hscPrv)
        Me.Controls.Add(Me.vscPrv)
        Me.Controls.Add(Me.picStat)
        Me.Controls.Add(Me.picTool)
        Me.Controls.Add(Me.picPreView)
        Me.Controls.Add(Me.lblWork2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Location = New System.Drawing.Point(133, 219)
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ラベル印刷システム"
        CType(Me.udZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraZoom.ResumeLayout(False)
        Me.fraZoom.PerformLayout()
        CType(Me.picZoomImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trbZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSclDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSclH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSclV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLblBack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picStat.ResumeLayout(False)
        Me.fraStat2.ResumeLayout(False)
        Me.fraStat2.PerformLayout()
        Me.picPreView.ResumeLayout(False)
        CType(Me.picInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
