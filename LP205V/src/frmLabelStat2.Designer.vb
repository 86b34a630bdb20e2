<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLabelStat2
#Region "Windows フォーム デザイナーで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Public WithEvents picStat As Panel
    Friend WithEvents chkPageLayOut As System.Windows.Forms.CheckBox
    Public WithEvents txtLblName As System.Windows.Forms.TextBox
    Public WithEvents lblLblNameT As System.Windows.Forms.Label
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdEnd As System.Windows.Forms.Button
    Public WithEvents picPageSet As Panel
    Public WithEvents fraPageSet As System.Windows.Forms.GroupBox
    Friend WithEvents cboLoDrct As FlatCombo.FlatComboBox
    Public WithEvents txtLYint As System.Windows.Forms.TextBox
    Public WithEvents txtLXint As System.Windows.Forms.TextBox
    Public WithEvents txtLYq As System.Windows.Forms.TextBox
    Public WithEvents txtLXq As System.Windows.Forms.TextBox
    Public WithEvents lblMltDrct As System.Windows.Forms.Label
    Public WithEvents lblLYint As System.Windows.Forms.Label
    Public WithEvents lblLXint As System.Windows.Forms.Label
    Public WithEvents lblLYq As System.Windows.Forms.Label
    Public WithEvents lblLXq As System.Windows.Forms.Label
    Public WithEvents fraSheetSet As System.Windows.Forms.GroupBox
    Friend WithEvents lblDrctMsg As System.Windows.Forms.Label
    Friend WithEvents cboDrct As FlatCombo.FlatComboBox
    Friend WithEvents cboStSize As FlatCombo.FlatComboBox
    Public WithEvents txtTmgn As System.Windows.Forms.TextBox
    Public WithEvents txtLmgn As System.Windows.Forms.TextBox
    Public WithEvents txtPpSizeY As System.Windows.Forms.TextBox
    Public WithEvents txtPpSizeX As System.Windows.Forms.TextBox
    Public WithEvents lblDrct As System.Windows.Forms.Label
    Public WithEvents lblTmgn As System.Windows.Forms.Label
    Public WithEvents lblLmgn As System.Windows.Forms.Label
    Public WithEvents lblPpSizeY As System.Windows.Forms.Label
    Public WithEvents lblPpSizeX As System.Windows.Forms.Label
    Public WithEvents lblStSizeT As System.Windows.Forms.Label
    Friend WithEvents picLayOut As System.Windows.Forms.PictureBox
    Friend WithEvents lblPrDrct As System.Windows.Forms.Label
    Friend WithEvents fraStatOld As System.Windows.Forms.Panel
    Friend WithEvents fraStat3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkLbllSize As System.Windows.Forms.CheckBox
    Public WithEvents txtSizeX As System.Windows.Forms.TextBox
    Public WithEvents txtSizeY As System.Windows.Forms.TextBox
    Public WithEvents lblSizeX As System.Windows.Forms.Label
    Public WithEvents lblSizeY As System.Windows.Forms.Label
    Public WithEvents lblSizeT As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないで下さい。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.picStat = New System.Windows.Forms.Panel()
        Me.fraStat3 = New System.Windows.Forms.GroupBox()
        Me.chkLbllSize = New System.Windows.Forms.CheckBox()
        Me.txtSizeX = New System.Windows.Forms.TextBox()
        Me.txtSizeY = New System.Windows.Forms.TextBox()
        Me.lblSizeX = New System.Windows.Forms.Label()
        Me.lblSizeY = New System.Windows.Forms.Label()
        Me.lblSizeT = New System.Windows.Forms.Label()
        Me.chkPageLayOut = New System.Windows.Forms.CheckBox()
        Me.txtLblName = New System.Windows.Forms.TextBox()
        Me.fraStatOld = New System.Windows.Forms.Panel()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdEnd = New System.Windows.Forms.Button()
        Me.lblLblNameT = New System.Windows.Forms.Label()
        Me.picPageSet = New System.Windows.Forms.Panel()
        Me.fraPageSet = New System.Windows.Forms.GroupBox()
        Me.cboLoDrct = New FlatCombo.FlatComboBox()
        Me.txtLYint = New System.Windows.Forms.TextBox()
        Me.txtLXint = New System.Windows.Forms.TextBox()
        Me.txtLYq = New System.Windows.Forms.TextBox()
        Me.txtLXq = New System.Windows.Forms.TextBox()
        Me.lblMltDrct = New System.Windows.Forms.Label()
        Me.lblLYint = New System.Windows.Forms.Label()
        Me.lblLXint = New System.Windows.Forms.Label()
        Me.lblLYq = New System.Windows.Forms.Label()
        Me.lblLXq = New System.Windows.Forms.Label()
        Me.fraSheetSet = New System.Windows.Forms.GroupBox()
        Me.lblDrctMsg = New System.Windows.Forms.Label()
        Me.cboDrct = New FlatCombo.FlatComboBox()
        Me.cboStSize = New FlatCombo.FlatComboBox()
        Me.txtTmgn = New System.Windows.Forms.TextBox()
        Me.txtLmgn = New System.Windows.Forms.TextBox()
        Me.txtPpSizeY = New System.Windows.Forms.TextBox()
        Me.txtPpSizeX = New System.Windows.Forms.TextBox()
        Me.lblDrct = New System.Windows.Forms.Label()
        Me.lblTmgn = New System.Windows.Forms.Label()
        Me.lblLmgn = New System.Windows.Forms.Label()
        Me.lblPpSizeY = New System.Windows.Forms.Label()
        Me.lblPpSizeX = New System.Windows.Forms.Label()
        Me.lblStSizeT = New System.Windows.Forms.Label()
        Me.picLayOut = New System.Windows.Forms.PictureBox()
        Me.lblPrDrct = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.picStat.SuspendLayout()
        Me.fraStat3.SuspendLayout()
        Me.picPageSet.SuspendLayout()
        Me.fraPageSet.SuspendLayout()
        Me.fraSheetSet.SuspendLayout()
        CType(Me.picLayOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picStat
        '
        Me.picStat.BackColor = System.Drawing.SystemColors.Control
        Me.picStat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picStat.Controls.Add(Me.fraStat3)
        Me.picStat.Controls.Add(Me.chkPageLayOut)
        Me.picStat.Controls.Add(Me.txtLblName)
        Me.picStat.Controls.Add(Me.fraStatOld)
        Me.picStat.Controls.Add(Me.cmdCancel)
        Me.picStat.Controls.Add(Me.cmdEnd)
        Me.picStat.Controls.Add(Me.lblLblNameT)
        Me.picStat.Cursor = System.Windows.Forms.Cursors.Default
        Me.picStat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picStat.Location = New System.Drawing.Point(12, 12)
        Me.picStat.Name = "picStat"
        Me.picStat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picStat.Size = New System.Drawing.Size(681, 100)
        Me.picStat.TabIndex = 1
        '
        'fraStat3
        '
        Me.fraStat3.Controls.Add(Me.chkLbllSize)
        Me.fraStat3.Controls.Add(Me.txtSizeX)
        Me.fraStat3.Controls.Add(Me.txtSizeY)
        Me.fraStat3.Controls.Add(Me.lblSizeX)
        Me.fraStat3.Controls.Add(Me.lblSizeY)
        Me.fraStat3.Controls.Add(Me.lblSizeT)
        Me.fraStat3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", CType(8.25!, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.fraStat3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.fraStat3.Location = New System.Drawing.Point(252, 39)
        Me.fraStat3.Name = "fraStat3"
        Me.fraStat3.Size = New System.Drawing.Size(398, 54)
        Me.fraStat3.TabIndex = 41
        Me.fraStat3.TabStop = False
        Me.fraStat3.Text = "ﾗﾍﾞﾙ設定"
        '
        'chkLbllSize
        '
        Me.chkLbllSize.AutoSize = True
        Me.chkLbllSize.Location = New System.Drawing.Point(153, 31)
        Me.chkLbllSize.Name = "chkLbllSize"
        Me.chkLbllSize.Size = New System.Drawing.Size(78, 15)
        Me.chkLbllSize.TabIndex = 56
        Me.chkLbllSize.Text = "CheckBox1"
        Me.chkLbllSize.UseVisualStyleBackColor = True
        '
        'txtSizeX
        '
        Me.txtSizeX.AcceptsReturn = True
        Me.txtSizeX.BackColor = System.Drawing.SystemColors.Window
        Me.txtSizeX.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSizeX.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSizeX.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSizeX.Location = New System.Drawing.Point(198, 6)
        Me.txtSizeX.MaxLength = 0
        Me.txtSizeX.Name = "txtSizeX"
        Me.txtSizeX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSizeX.Size = New System.Drawing.Size(37, 18)
        Me.txtSizeX.TabIndex = 52
        Me.txtSizeX.Text = "Text1"
        '
        'txtSizeY
        '
        Me.txtSizeY.AcceptsReturn = True
        Me.txtSizeY.BackColor = System.Drawing.SystemColors.Window
        Me.txtSizeY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSizeY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSizeY.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSizeY.Location = New System.Drawing.Point(298, 6)
        Me.txtSizeY.MaxLength = 0
        Me.txtSizeY.Name = "txtSizeY"
        Me.txtSizeY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSizeY.Size = New System.Drawing.Size(37, 18)
        Me.txtSizeY.TabIndex = 53
        Me.txtSizeY.Text = "Text2"
        '
        'lblSizeX
        '
        Me.lblSizeX.AutoSize = True
        Me.lblSizeX.BackColor = System.Drawing.Color.Transparent
        Me.lblSizeX.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSizeX.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", CType(8.25!, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSizeX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSizeX.Location = New System.Drawing.Point(154, 10)
        Me.lblSizeX.Name = "lblSizeX"
        Me.lblSizeX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSizeX.Size = New System.Drawing.Size(38, 11)
        Me.lblSizeX.TabIndex = 55
        Me.lblSizeX.Text = "(横mm)"
        '
        'lblSizeY
        '
        Me.lblSizeY.AutoSize = True
        Me.lblSizeY.BackColor = System.Drawing.Color.Transparent
        Me.lblSizeY.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSizeY.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", CType(8.25!, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSizeY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSizeY.Location = New System.Drawing.Point(258, 10)
        Me.lblSizeY.Name = "lblSizeY"
        Me.lblSizeY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSizeY.Size = New System.Drawing.Size(38, 11)
        Me.lblSizeY.TabIndex = 54
        Me.lblSizeY.Text = "(縦mm)"
        '
        'lblSizeT
        '
        Me.lblSizeT.BackColor = System.Drawing.Color.Transparent
        Me.lblSizeT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSizeT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", CType(8.25!, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSizeT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSizeT.Location = New System.Drawing.Point(64, 14)
        Me.lblSizeT.Name = "lblSizeT"
        Me.lblSizeT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSizeT.Size = New System.Drawing.Size(45, 13)
        Me.lblSizeT.TabIndex = 51
        Me.lblSizeT.Text = "ﾗﾍﾞﾙｻｲｽﾞ"
        '
        'chkPageLayOut
        '
        Me.chkPageLayOut.AutoSize = True
        Me.chkPageLayOut.Location = New System.Drawing.Point(49, 62)
        Me.chkPageLayOut.Name = "chkPageLayOut"
        Me.chkPageLayOut.Size = New System.Drawing.Size(103, 16)
        Me.chkPageLayOut.TabIndex = 29
        Me.chkPageLayOut.Text = "chkPageLayOut"
        Me.chkPageLayOut.UseVisualStyleBackColor = True
        '
        'txtLblName
        '
        Me.txtLblName.AcceptsReturn = True
        Me.txtLblName.BackColor = System.Drawing.SystemColors.Window
        Me.txtLblName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLblName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", CType(8.25!, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtLblName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLblName.Location = New System.Drawing.Point(47, 30)
        Me.txtLblName.MaxLength = 0
        Me.txtLblName.Name = "txtLblName"
        Me.txtLblName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLblName.Size = New System.Drawing.Size(197, 18)
        Me.txtLblName.TabIndex = 16
        Me.txtLblName.Text = "Text1"
        '
        'fraStatOld
        '
        Me.fraStatOld.Location = New System.Drawing.Point(183, 10)
        Me.fraStatOld.Name = "fraStatOld"
        Me.fraStatOld.Size = New System.Drawing.Size(474, 23)
        Me.fraStatOld.TabIndex = 40
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", CType(8.25!, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(4, 36)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(37, 25)
        Me.cmdCancel.TabIndex = 31
        Me.cmdCancel.Text = "ｷｬﾝｾﾙ"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdEnd
        '
        Me.cmdEnd.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEnd.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", CType(8.25!, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEnd.Location = New System.Drawing.Point(4, 8)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEnd.Size = New System.Drawing.Size(37, 25)
        Me.cmdEnd.TabIndex = 30
        Me.cmdEnd.Text = "終了"
        Me.cmdEnd.UseVisualStyleBackColor = False
        '
        'lblLblNameT
        '
        Me.lblLblNameT.AutoSize = True
        Me.lblLblNameT.BackColor = System.Drawing.Color.Transparent
        Me.lblLblNameT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLblNameT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", CType(8.25!, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLblNameT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLblNameT.Location = New System.Drawing.Point(47, 16)
        Me.lblLblNameT.Name = "lblLblNameT"
        Me.lblLblNameT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLblNameT.Size = New System.Drawing.Size(38, 11)
        Me.lblLblNameT.TabIndex = 25
        Me.lblLblNameT.Text = "登録名"
        '
        'picPageSet
        '
        Me.picPageSet.BackColor = System.Drawing.SystemColors.Control
        Me.picPageSet.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPageSet.Controls.Add(Me.fraPageSet)
        Me.picPageSet.Controls.Add(Me.fraSheetSet)
        Me.picPageSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPageSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picPageSet.Location = New System.Drawing.Point(12, 118)
        Me.picPageSet.Name = "picPageSet"
        Me.picPageSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picPageSet.Size = New System.Drawing.Size(681, 177)
        Me.picPageSet.TabIndex = 14
        '
        'fraPageSet
        '
        Me.fraPageSet.BackColor = System.Drawing.SystemColors.Control
        Me.fraPageSet.Controls.Add(Me.cboLoDrct)
        Me.fraPageSet.Controls.Add(Me.txtLYint)
        Me.fraPageSet.Controls.Add(Me.txtLXint)
        Me.fraPageSet.Controls.Add(Me.txtLYq)
        Me.fraPageSet.Controls.Add(Me.txtLXq)
        Me.fraPageSet.Controls.Add(Me.lblMltDrct)
        Me.fraPageSet.Controls.Add(Me.lblLYint)
        Me.fraPageSet.Controls.Add(Me.lblLXint)
        Me.fraPageSet.Controls.Add(Me.lblLYq)
        Me.fraPageSet.Controls.Add(Me.lblLXq)
        Me.fraPageSet.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", CType(8.25!, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.fraPageSet.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.fraPageSet.Location = New System.Drawing.Point(8, 104)
        Me.fraPageSet.Name = "fraPageSet"
        Me.fraPageSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraPageSet.Size = New System.Drawing.Size(649, 57)
        Me.fraPageSet.TabIndex = 16
        Me.fraPageSet.TabStop = False
        Me.fraPageSet.Text = "ﾍﾟｰｼﾞ設定"
        '
        'cboLoDrct
        '
        Me.cboLoDrct.BackColor = System.Drawing.SystemColors.Window
        Me.cboLoDrct.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboLoDrct.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboLoDrct.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboLoDrct.FormattingEnabled = True
        Me.cboLoDrct.Location = New System.Drawing.Point(571, 23)
        Me.cboLoDrct.Name = "cboLoDrct"
        Me.cboLoDrct.Size = New System.Drawing.Size(63, 19)
        Me.cboLoDrct.TabIndex = 29
        '
        'txtLYint
        '
        Me.txtLYint.AcceptsReturn = True
        Me.txtLYint.BackColor = System.Drawing.SystemColors.Window
        Me.txtLYint.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLYint.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLYint.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLYint.Location = New System.Drawing.Point(451, 24)
        Me.txtLYint.MaxLength = 0
        Me.txtLYint.Name = "txtLYint"
        Me.txtLYint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLYint.Size = New System.Drawing.Size(45, 18)
        Me.txtLYint.TabIndex = 28
        '
        'txtLXint
        '
        Me.txtLXint.AcceptsReturn = True
        Me.txtLXint.BackColor = System.Drawing.SystemColors.Window
        Me.txtLXint.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLXint.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLXint.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLXint.Location = New System.Drawing.Point(323, 24)
        Me.txtLXint.MaxLength = 0
        Me.txtLXint.Name = "txtLXint"
        Me.txtLXint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLXint.Size = New System.Drawing.Size(45, 18)
        Me.txtLXint.TabIndex = 27
        '
        'txtLYq
        '
        Me.txtLYq.AcceptsReturn = True
        Me.txtLYq.BackColor = System.Drawing.SystemColors.Window
        Me.txtLYq.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLYq.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLYq.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLYq.Location = New System.Drawing.Point(205, 24)
        Me.txtLYq.MaxLength = 0
        Me.txtLYq.Name = "txtLYq"
        Me.txtLYq.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLYq.Size = New System.Drawing.Size(29, 18)
        Me.txtLYq.TabIndex = 26
        '
        'txtLXq
        '
        Me.txtLXq.AcceptsReturn = True
        Me.txtLXq.BackColor = System.Drawing.SystemColors.Window
        Me.txtLXq.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLXq.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLXq.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLXq.Location = New System.Drawing.Point(107, 24)
        Me.txtLXq.MaxLength = 0
        Me.txtLXq.Name = "txtLXq"
        Me.txtLXq.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLXq.Size = New System.Drawing.Size(29, 18)
        Me.txtLXq.TabIndex = 25
        '
        'lblMltDrct
        '
        Me.lblMltDrct.AutoSize = True
        Me.lblMltDrct.BackColor = System.Drawing.Color.Transparent
        Me.lblMltDrct.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMltDrct.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblMltDrct.Location = New System.Drawing.Point(512, 28)
        Me.lblMltDrct.Name = "lblMltDrct"
        Me.lblMltDrct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMltDrct.Size = New System.Drawing.Size(49, 11)
        Me.lblMltDrct.TabIndex = 40
        Me.lblMltDrct.Text = "優先印刷"
        '
        'lblLYint
        '
        Me.lblLYint.AutoSize = True
        Me.lblLYint.BackColor = System.Drawing.Color.Transparent
        Me.lblLYint.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLYint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLYint.Location = New System.Drawing.Point(384, 28)
        Me.lblLYint.Name = "lblLYint"
        Me.lblLYint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLYint.Size = New System.Drawing.Size(60, 11)
        Me.lblLYint.TabIndex = 38
        Me.lblLYint.Text = "縦間隔(mm)"
        '
        'lblLXint
        '
        Me.lblLXint.AutoSize = True
        Me.lblLXint.BackColor = System.Drawing.Color.Transparent
        Me.lblLXint.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLXint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLXint.Location = New System.Drawing.Point(256, 28)
        Me.lblLXint.Name = "lblLXint"
        Me.lblLXint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLXint.Size = New System.Drawing.Size(60, 11)
        Me.lblLXint.TabIndex = 35
        Me.lblLXint.Text = "横間隔(mm)"
        '
        'lblLYq
        '
        Me.lblLYq.AutoSize = True
        Me.lblLYq.BackColor = System.Drawing.Color.Transparent
        Me.lblLYq.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLYq.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLYq.Location = New System.Drawing.Point(152, 28)
        Me.lblLYq.Name = "lblLYq"
        Me.lblLYq.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLYq.Size = New System.Drawing.Size(49, 11)
        Me.lblLYq.TabIndex = 32
        Me.lblLYq.Text = "縦並び数"
        '
        'lblLXq
        '
        Me.lblLXq.AutoSize = True
        Me.lblLXq.BackColor = System.Drawing.Color.Transparent
        Me.lblLXq.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLXq.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLXq.Location = New System.Drawing.Point(24, 28)
        Me.lblLXq.Name = "lblLXq"
        Me.lblLXq.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLXq.Size = New System.Drawing.Size(75, 11)
        Me.lblLXq.TabIndex = 30
        Me.lblLXq.Text = "ﾗﾍﾞﾙ 横並び数"
        '
        'fraSheetSet
        '
        Me.fraSheetSet.BackColor = System.Drawing.SystemColors.Control
        Me.fraSheetSet.Controls.Add(Me.lblDrctMsg)
        Me.fraSheetSet.Controls.Add(Me.cboDrct)
        Me.fraSheetSet.Controls.Add(Me.cboStSize)
        Me.fraSheetSet.Controls.Add(Me.txtTmgn)
        Me.fraSheetSet.Controls.Add(Me.txtLmgn)
        Me.fraSheetSet.Controls.Add(Me.txtPpSizeY)
        Me.fraSheetSet.Controls.Add(Me.txtPpSizeX)
        Me.fraSheetSet.Controls.Add(Me.lblDrct)
        Me.fraSheetSet.Controls.Add(Me.lblTmgn)
        Me.fraSheetSet.Controls.Add(Me.lblLmgn)
        Me.fraSheetSet.Controls.Add(Me.lblPpSizeY)
        Me.fraSheetSet.Controls.Add(Me.lblPpSizeX)
        Me.fraSheetSet.Controls.Add(Me.lblStSizeT)
        Me.fraSheetSet.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", CType(8.25!, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.fraSheetSet.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.fraSheetSet.Location = New System.Drawing.Point(8, 8)
        Me.fraSheetSet.Name = "fraSheetSet"
        Me.fraSheetSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSheetSet.Size = New System.Drawing.Size(593, 81)
        Me.fraSheetSet.TabIndex = 14
        Me.fraSheetSet.TabStop = False
        Me.fraSheetSet.Text = "用紙設定"
        '
        'lblDrctMsg
        '
        Me.lblDrctMsg.AutoSize = True
        Me.lblDrctMsg.Location = New System.Drawing.Point(472, 48)
        Me.lblDrctMsg.Name = "lblDrctMsg"
        Me.lblDrctMsg.Size = New System.Drawing.Size(35, 11)
        Me.lblDrctMsg.TabIndex = 28
        Me.lblDrctMsg.Text = "Label1"
        '
        'cboDrct
        '
        Me.cboDrct.BackColor = System.Drawing.SystemColors.Window
        Me.cboDrct.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboDrct.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboDrct.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboDrct.FormattingEnabled = True
        Me.cboDrct.Location = New System.Drawing.Point(514, 25)
        Me.cboDrct.Name = "cboDrct"
        Me.cboDrct.Size = New System.Drawing.Size(54, 19)
        Me.cboDrct.TabIndex = 24
        '
        'cboStSize
        '
        Me.cboStSize.BackColor = System.Drawing.SystemColors.Window
        Me.cboStSize.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cboStSize.ButtonColor = System.Drawing.SystemColors.Control
        Me.cboStSize.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.cboStSize.FormattingEnabled = True
        Me.cboStSize.Location = New System.Drawing.Point(83, 22)
        Me.cboStSize.Name = "cboStSize"
        Me.cboStSize.Size = New System.Drawing.Size(182, 19)
        Me.cboStSize.TabIndex = 19
        '
        'txtTmgn
        '
        Me.txtTmgn.AcceptsReturn = True
        Me.txtTmgn.BackColor = System.Drawing.SystemColors.Window
        Me.txtTmgn.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTmgn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTmgn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTmgn.Location = New System.Drawing.Point(400, 48)
        Me.txtTmgn.MaxLength = 0
        Me.txtTmgn.Name = "txtTmgn"
        Me.txtTmgn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTmgn.Size = New System.Drawing.Size(45, 18)
        Me.txtTmgn.TabIndex = 23
        '
        'txtLmgn
        '
        Me.txtLmgn.AcceptsReturn = True
        Me.txtLmgn.BackColor = System.Drawing.SystemColors.Window
        Me.txtLmgn.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLmgn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLmgn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLmgn.Location = New System.Drawing.Point(400, 24)
        Me.txtLmgn.MaxLength = 0
        Me.txtLmgn.Name = "txtLmgn"
        Me.txtLmgn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLmgn.Size = New System.Drawing.Size(45, 18)
        Me.txtLmgn.TabIndex = 22
        '
        'txtPpSizeY
        '
        Me.txtPpSizeY.AcceptsReturn = True
        Me.txtPpSizeY.BackColor = System.Drawing.SystemColors.Window
        Me.txtPpSizeY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPpSizeY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPpSizeY.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPpSizeY.Location = New System.Drawing.Point(168, 48)
        Me.txtPpSizeY.MaxLength = 0
        Me.txtPpSizeY.Name = "txtPpSizeY"
        Me.txtPpSizeY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPpSizeY.Size = New System.Drawing.Size(37, 18)
        Me.txtPpSizeY.TabIndex = 21
        '
        'txtPpSizeX
        '
        Me.txtPpSizeX.AcceptsReturn = True
        Me.txtPpSizeX.BackColor = System.Drawing.SystemColors.Window
        Me.txtPpSizeX.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPpSizeX.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPpSizeX.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPpSizeX.Location = New System.Drawing.Point(80, 48)
        Me.txtPpSizeX.MaxLength = 0
        Me.txtPpSizeX.Name = "txtPpSizeX"
        Me.txtPpSizeX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPpSizeX.Size = New System.Drawing.Size(37, 18)
        Me.txtPpSizeX.TabIndex = 20
        '
        'lblDrct
        '
        Me.lblDrct.AutoSize = True
        Me.lblDrct.BackColor = System.Drawing.Color.Transparent
        Me.lblDrct.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDrct.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblDrct.Location = New System.Drawing.Point(464, 28)
        Me.lblDrct.Name = "lblDrct"
        Me.lblDrct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDrct.Size = New System.Drawing.Size(47, 11)
        Me.lblDrct.TabIndex = 27
        Me.lblDrct.Text = "印字向き"
        '
        'lblTmgn
        '
        Me.lblTmgn.AutoSize = True
        Me.lblTmgn.BackColor = System.Drawing.Color.Transparent
        Me.lblTmgn.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTmgn.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblTmgn.Location = New System.Drawing.Point(328, 52)
        Me.lblTmgn.Name = "lblTmgn"
        Me.lblTmgn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTmgn.Size = New System.Drawing.Size(60, 11)
        Me.lblTmgn.TabIndex = 26
        Me.lblTmgn.Text = "上余白(mm)"
        '
        'lblLmgn
        '
        Me.lblLmgn.AutoSize = True
        Me.lblLmgn.BackColor = System.Drawing.Color.Transparent
        Me.lblLmgn.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLmgn.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLmgn.Location = New System.Drawing.Point(328, 28)
        Me.lblLmgn.Name = "lblLmgn"
        Me.lblLmgn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLmgn.Size = New System.Drawing.Size(60, 11)
        Me.lblLmgn.TabIndex = 24
        Me.lblLmgn.Text = "左余白(mm)"
        '
        'lblPpSizeY
        '
        Me.lblPpSizeY.AutoSize = True
        Me.lblPpSizeY.BackColor = System.Drawing.Color.Transparent
        Me.lblPpSizeY.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPpSizeY.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPpSizeY.Location = New System.Drawing.Point(128, 48)
        Me.lblPpSizeY.Name = "lblPpSizeY"
        Me.lblPpSizeY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPpSizeY.Size = New System.Drawing.Size(38, 11)
        Me.lblPpSizeY.TabIndex = 22
        Me.lblPpSizeY.Text = "(縦mm)"
        '
        'lblPpSizeX
        '
        Me.lblPpSizeX.AutoSize = True
        Me.lblPpSizeX.BackColor = System.Drawing.Color.Transparent
        Me.lblPpSizeX.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPpSizeX.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPpSizeX.Location = New System.Drawing.Point(24, 51)
        Me.lblPpSizeX.Name = "lblPpSizeX"
        Me.lblPpSizeX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPpSizeX.Size = New System.Drawing.Size(38, 11)
        Me.lblPpSizeX.TabIndex = 21
        Me.lblPpSizeX.Text = "(横mm)"
        '
        'lblStSizeT
        '
        Me.lblStSizeT.AutoSize = True
        Me.lblStSizeT.BackColor = System.Drawing.Color.Transparent
        Me.lblStSizeT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStSizeT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblStSizeT.Location = New System.Drawing.Point(24, 24)
        Me.lblStSizeT.Name = "lblStSizeT"
        Me.lblStSizeT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStSizeT.Size = New System.Drawing.Size(50, 11)
        Me.lblStSizeT.TabIndex = 17
        Me.lblStSizeT.Text = "用紙ｻｲｽﾞ"
        '
        'picLayOut
        '
        Me.picLayOut.Location = New System.Drawing.Point(12, 301)
        Me.picLayOut.Name = "picLayOut"
        Me.picLayOut.Size = New System.Drawing.Size(681, 111)
        Me.picLayOut.TabIndex = 15
        Me.picLayOut.TabStop = False
        '
        'lblPrDrct
        '
        Me.lblPrDrct.AutoSize = True
        Me.lblPrDrct.Location = New System.Drawing.Point(395, 376)
        Me.lblPrDrct.Name = "lblPrDrct"
        Me.lblPrDrct.Size = New System.Drawing.Size(50, 12)
        Me.lblPrDrct.TabIndex = 16
        Me.lblPrDrct.Text = "lblPrDrct"
        '
        'frmLabelStat2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(731, 424)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblPrDrct)
        Me.Controls.Add(Me.picLayOut)
        Me.Controls.Add(Me.picPageSet)
        Me.Controls.Add(Me.picStat)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLabelStat2"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.picStat.ResumeLayout(False)
        Me.picStat.PerformLayout()
        Me.fraStat3.ResumeLayout(False)
        Me.fraStat3.PerformLayout()
        Me.picPageSet.ResumeLayout(False)
        Me.fraPageSet.ResumeLayout(False)
        Me.fraPageSet.PerformLayout()
        Me.fraSheetSet.ResumeLayout(False)
        Me.fraSheetSet.PerformLayout()
        CType(Me.picLayOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
