<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmVar
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
#End Region 
	Public WithEvents txtString As System.Windows.Forms.TextBox
	Public WithEvents lblString As System.Windows.Forms.Label
	Public WithEvents fraString As System.Windows.Forms.GroupBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents _optVar_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optVar_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optVar_2 As System.Windows.Forms.RadioButton
	Public WithEvents _optVar_3 As System.Windows.Forms.RadioButton
	Public WithEvents cboVarName As System.Windows.Forms.ComboBox
	Public WithEvents lblVarName As System.Windows.Forms.Label
	Public WithEvents _fraVar_3 As System.Windows.Forms.GroupBox
	Public WithEvents cboVarDate As System.Windows.Forms.ComboBox
	Public WithEvents lblVarDate As System.Windows.Forms.Label
	Public WithEvents _fraVar_2 As System.Windows.Forms.GroupBox
	Public WithEvents txtVarCopy As System.Windows.Forms.TextBox
	Public WithEvents lblVarCopy As System.Windows.Forms.Label
	Public WithEvents _fraVar_1 As System.Windows.Forms.GroupBox
	Public WithEvents _txtSN_0 As System.Windows.Forms.TextBox
	Public WithEvents _txtSN_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtSN_2 As System.Windows.Forms.TextBox
	Public WithEvents _txtSN_3 As System.Windows.Forms.TextBox
	Public WithEvents _txtSN_4 As System.Windows.Forms.TextBox
	Public WithEvents _txtSN_5 As System.Windows.Forms.TextBox
	Public WithEvents _lblSN_0 As System.Windows.Forms.Label
	Public WithEvents _lblSN_1 As System.Windows.Forms.Label
	Public WithEvents _lblSN_2 As System.Windows.Forms.Label
	Public WithEvents _lblSN_3 As System.Windows.Forms.Label
	Public WithEvents _lblSN_4 As System.Windows.Forms.Label
	Public WithEvents _lblSN_5 As System.Windows.Forms.Label
	Public WithEvents _fraVar_0 As System.Windows.Forms.GroupBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.fraString = New System.Windows.Forms.GroupBox
        Me.txtString = New System.Windows.Forms.TextBox
        Me.lblString = New System.Windows.Forms.Label
        Me._optVar_0 = New System.Windows.Forms.RadioButton
        Me._optVar_1 = New System.Windows.Forms.RadioButton
        Me._optVar_2 = New System.Windows.Forms.RadioButton
        Me._optVar_3 = New System.Windows.Forms.RadioButton
        Me._fraVar_3 = New System.Windows.Forms.GroupBox
        Me.cboVarName = New System.Windows.Forms.ComboBox
        Me.lblVarName = New System.Windows.Forms.Label
        Me._fraVar_2 = New System.Windows.Forms.GroupBox
        Me.cboVarDate = New System.Windows.Forms.ComboBox
        Me.lblVarDate = New System.Windows.Forms.Label
        Me._fraVar_1 = New System.Windows.Forms.GroupBox
        Me.txtVarCopy = New System.Windows.Forms.TextBox
        Me.lblVarCopy = New System.Windows.Forms.Label
        Me._fraVar_0 = New System.Windows.Forms.GroupBox
        Me._txtSN_0 = New System.Windows.Forms.TextBox
        Me._txtSN_1 = New System.Windows.Forms.TextBox
        Me._txtSN_2 = New System.Windows.Forms.TextBox
        Me._txtSN_3 = New System.Windows.Forms.TextBox
        Me._txtSN_4 = New System.Windows.Forms.TextBox
        Me._txtSN_5 = New System.Windows.Forms.TextBox
        Me._lblSN_0 = New System.Windows.Forms.Label
        Me._lblSN_1 = New System.Windows.Forms.Label
        Me._lblSN_2 = New System.Windows.Forms.Label
        Me._lblSN_3 = New System.Windows.Forms.Label
        Me._lblSN_4 = New System.Windows.Forms.Label
        Me._lblSN_5 = New System.Windows.Forms.Label
        Me.fraString.SuspendLayout()
        Me._fraVar_3.SuspendLayout()
        Me._fraVar_2.SuspendLayout()
        Me._fraVar_1.SuspendLayout()
        Me._fraVar_0.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = My.Resources.Resources.F12
        Me.cmdOK.Location = New System.Drawing.Point(88, 257)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(57, 22)
        Me.cmdOK.TabIndex = 21
        Me.cmdOK.Text = "終了"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdOK, "このボタンで作業を終了します")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = My.Resources.Resources.ESC
        Me.cmdCancel.Location = New System.Drawing.Point(140, 257)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(57, 22)
        Me.cmdCancel.TabIndex = 20
        Me.cmdCancel.Text = "中止"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "作業を中止します（処理はｷｬﾝｾﾙされます）")
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'fraString
        '
        Me.fraString.BackColor = System.Drawing.SystemColors.Control
        Me.fraString.Controls.Add(Me.txtString)
        Me.fraString.Controls.Add(Me.lblString)
        Me.fraString.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraString.Location = New System.Drawing.Point(16, 7)
        Me.fraString.Name = "fraString"
        Me.fraString.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraString.Size = New System.Drawing.Size(409, 45)
        Me.fraString.TabIndex = 28
        Me.fraString.TabStop = False
        '
        'txtString
        '
        Me.txtString.AcceptsReturn = True
        Me.txtString.BackColor = System.Drawing.SystemColors.Window
        Me.txtString.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtString.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtString.Location = New System.Drawing.Point(56, 14)
        Me.txtString.MaxLength = 0
        Me.txtString.Name = "txtString"
        Me.txtString.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtString.Size = New System.Drawing.Size(337, 18)
        Me.txtString.TabIndex = 30
        '
        'lblString
        '
        Me.lblString.AutoSize = True
        Me.lblString.BackColor = System.Drawing.Color.Transparent
        Me.lblString.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblString.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblString.Location = New System.Drawing.Point(12, 18)
        Me.lblString.Name = "lblString"
        Me.lblString.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblString.Size = New System.Drawing.Size(38, 11)
        Me.lblString.TabIndex = 29
        Me.lblString.Text = "初期値"
        '
        '_optVar_0
        '
        Me._optVar_0.AutoSize = True
        Me._optVar_0.BackColor = System.Drawing.SystemColors.Control
        Me._optVar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optVar_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._optVar_0.Location = New System.Drawing.Point(20, 84)
        Me._optVar_0.Name = "_optVar_0"
        Me._optVar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optVar_0.Size = New System.Drawing.Size(45, 15)
        Me._optVar_0.TabIndex = 19
        Me._optVar_0.TabStop = True
        Me._optVar_0.Text = "連番"
        Me._optVar_0.UseVisualStyleBackColor = False
        '
        '_optVar_1
        '
        Me._optVar_1.AutoSize = True
        Me._optVar_1.BackColor = System.Drawing.SystemColors.Control
        Me._optVar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optVar_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._optVar_1.Location = New System.Drawing.Point(20, 150)
        Me._optVar_1.Name = "_optVar_1"
        Me._optVar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optVar_1.Size = New System.Drawing.Size(45, 15)
        Me._optVar_1.TabIndex = 18
        Me._optVar_1.TabStop = True
        Me._optVar_1.Text = "ｺﾋﾟｰ"
        Me._optVar_1.UseVisualStyleBackColor = False
        '
        '_optVar_2
        '
        Me._optVar_2.AutoSize = True
        Me._optVar_2.BackColor = System.Drawing.SystemColors.Control
        Me._optVar_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optVar_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._optVar_2.Location = New System.Drawing.Point(20, 191)
        Me._optVar_2.Name = "_optVar_2"
        Me._optVar_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optVar_2.Size = New System.Drawing.Size(45, 15)
        Me._optVar_2.TabIndex = 17
        Me._optVar_2.TabStop = True
        Me._optVar_2.Text = "日付"
        Me._optVar_2.UseVisualStyleBackColor = False
        '
        '_optVar_3
        '
        Me._optVar_3.AutoSize = True
        Me._optVar_3.BackColor = System.Drawing.SystemColors.Control
        Me._optVar_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optVar_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optVar_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._optVar_3.Location = New System.Drawing.Point(20, 227)
        Me._optVar_3.Name = "_optVar_3"
        Me._optVar_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optVar_3.Size = New System.Drawing.Size(67, 15)
        Me._optVar_3.TabIndex = 16
        Me._optVar_3.TabStop = True
        Me._optVar_3.Text = "外部変数"
        Me._optVar_3.UseVisualStyleBackColor = False
        '
        '_fraVar_3
        '
        Me._fraVar_3.BackColor = System.Drawing.SystemColors.Control
        Me._fraVar_3.Controls.Add(Me.cboVarName)
        Me._fraVar_3.Controls.Add(Me.lblVarName)
        Me._fraVar_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraVar_3.Location = New System.Drawing.Point(88, 213)
        Me._fraVar_3.Name = "_fraVar_3"
        Me._fraVar_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraVar_3.Size = New System.Drawing.Size(337, 38)
        Me._fraVar_3.TabIndex = 3
        Me._fraVar_3.TabStop = False
        '
        'cboVarName
        '
        Me.cboVarName.BackColor = System.Drawing.SystemColors.Window
        Me.cboVarName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboVarName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboVarName.Location = New System.Drawing.Point(8, 11)
        Me.cboVarName.Name = "cboVarName"
        Me.cboVarName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboVarName.Size = New System.Drawing.Size(165, 19)
        Me.cboVarName.TabIndex = 26
        '
        'lblVarName
        '
        Me.lblVarName.AutoSize = True
        Me.lblVarName.BackColor = System.Drawing.Color.Transparent
        Me.lblVarName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVarName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVarName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVarName.Location = New System.Drawing.Point(184, 15)
        Me.lblVarName.Name = "lblVarName"
        Me.lblVarName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVarName.Size = New System.Drawing.Size(126, 11)
        Me.lblVarName.TabIndex = 24
        Me.lblVarName.Text = "変数名（20桁以内）を入力"
        '
        '_fraVar_2
        '
        Me._fraVar_2.BackColor = System.Drawing.SystemColors.Control
        Me._fraVar_2.Controls.Add(Me.cboVarDate)
        Me._fraVar_2.Controls.Add(Me.lblVarDate)
        Me._fraVar_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraVar_2.Location = New System.Drawing.Point(88, 172)
        Me._fraVar_2.Name = "_fraVar_2"
        Me._fraVar_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraVar_2.Size = New System.Drawing.Size(337, 38)
        Me._fraVar_2.TabIndex = 2
        Me._fraVar_2.TabStop = False
        '
        'cboVarDate
        '
        Me.cboVarDate.BackColor = System.Drawing.SystemColors.Window
        Me.cboVarDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboVarDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVarDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboVarDate.Location = New System.Drawing.Point(8, 11)
        Me.cboVarDate.Name = "cboVarDate"
        Me.cboVarDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboVarDate.Size = New System.Drawing.Size(125, 19)
        Me.cboVarDate.TabIndex = 25
        '
        'lblVarDate
        '
        Me.lblVarDate.AutoSize = True
        Me.lblVarDate.BackColor = System.Drawing.Color.Transparent
        Me.lblVarDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVarDate.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVarDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVarDate.Location = New System.Drawing.Point(148, 15)
        Me.lblVarDate.Name = "lblVarDate"
        Me.lblVarDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVarDate.Size = New System.Drawing.Size(79, 11)
        Me.lblVarDate.TabIndex = 27
        Me.lblVarDate.Text = "日付ﾀｲﾌﾟを選択"
        '
        '_fraVar_1
        '
        Me._fraVar_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraVar_1.Controls.Add(Me.txtVarCopy)
        Me._fraVar_1.Controls.Add(Me.lblVarCopy)
        Me._fraVar_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._fraVar_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraVar_1.Location = New System.Drawing.Point(88, 128)
        Me._fraVar_1.Name = "_fraVar_1"
        Me._fraVar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraVar_1.Size = New System.Drawing.Size(337, 45)
        Me._fraVar_1.TabIndex = 1
        Me._fraVar_1.TabStop = False
        '
        'txtVarCopy
        '
        Me.txtVarCopy.AcceptsReturn = True
        Me.txtVarCopy.BackColor = System.Drawing.SystemColors.Window
        Me.txtVarCopy.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVarCopy.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtVarCopy.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtVarCopy.Location = New System.Drawing.Point(8, 15)
        Me.txtVarCopy.MaxLength = 0
        Me.txtVarCopy.Name = "txtVarCopy"
        Me.txtVarCopy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtVarCopy.Size = New System.Drawing.Size(125, 18)
        Me.txtVarCopy.TabIndex = 22
        '
        'lblVarCopy
        '
        Me.lblVarCopy.AutoSize = True
        Me.lblVarCopy.BackColor = System.Drawing.Color.Transparent
        Me.lblVarCopy.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVarCopy.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVarCopy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVarCopy.Location = New System.Drawing.Point(144, 15)
        Me.lblVarCopy.Name = "lblVarCopy"
        Me.lblVarCopy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVarCopy.Size = New System.Drawing.Size(166, 11)
        Me.lblVarCopy.TabIndex = 23
        Me.lblVarCopy.Text = "コピー元の項目No.（1～10）を入力"
        '
        '_fraVar_0
        '
        Me._fraVar_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraVar_0.Controls.Add(Me._txtSN_0)
        Me._fraVar_0.Controls.Add(Me._txtSN_1)
        Me._fraVar_0.Controls.Add(Me._txtSN_2)
        Me._fraVar_0.Controls.Add(Me._txtSN_3)
        Me._fraVar_0.Controls.Add(Me._txtSN_4)
        Me._fraVar_0.Controls.Add(Me._txtSN_5)
        Me._fraVar_0.Controls.Add(Me._lblSN_0)
        Me._fraVar_0.Controls.Add(Me._lblSN_1)
        Me._fraVar_0.Controls.Add(Me._lblSN_2)
        Me._fraVar_0.Controls.Add(Me._lblSN_3)
        Me._fraVar_0.Controls.Add(Me._lblSN_4)
        Me._fraVar_0.Controls.Add(Me._lblSN_5)
        Me._fraVar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraVar_0.Location = New System.Drawing.Point(88, 51)
        Me._fraVar_0.Name = "_fraVar_0"
        Me._fraVar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraVar_0.Size = New System.Drawing.Size(337, 78)
        Me._fraVar_0.TabIndex = 0
        Me._fraVar_0.TabStop = False
        '
        '_txtSN_0
        '
        Me._txtSN_0.AcceptsReturn = True
        Me._txtSN_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtSN_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSN_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSN_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtSN_0.Location = New System.Drawing.Point(52, 15)
        Me._txtSN_0.MaxLength = 0
        Me._txtSN_0.Name = "_txtSN_0"
        Me._txtSN_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSN_0.Size = New System.Drawing.Size(45, 18)
        Me._txtSN_0.TabIndex = 4
        '
        '_txtSN_1
        '
        Me._txtSN_1.AcceptsReturn = True
        Me._txtSN_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtSN_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSN_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSN_1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtSN_1.Location = New System.Drawing.Point(52, 40)
        Me._txtSN_1.MaxLength = 0
        Me._txtSN_1.Name = "_txtSN_1"
        Me._txtSN_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSN_1.Size = New System.Drawing.Size(45, 18)
        Me._txtSN_1.TabIndex = 5
        '
        '_txtSN_2
        '
        Me._txtSN_2.AcceptsReturn = True
        Me._txtSN_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtSN_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSN_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSN_2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtSN_2.Location = New System.Drawing.Point(148, 15)
        Me._txtSN_2.MaxLength = 0
        Me._txtSN_2.Name = "_txtSN_2"
        Me._txtSN_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSN_2.Size = New System.Drawing.Size(73, 18)
        Me._txtSN_2.TabIndex = 6
        '
        '_txtSN_3
        '
        Me._txtSN_3.AcceptsReturn = True
        Me._txtSN_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtSN_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSN_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSN_3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtSN_3.Location = New System.Drawing.Point(148, 40)
        Me._txtSN_3.MaxLength = 0
        Me._txtSN_3.Name = "_txtSN_3"
        Me._txtSN_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSN_3.Size = New System.Drawing.Size(73, 18)
        Me._txtSN_3.TabIndex = 7
        '
        '_txtSN_4
        '
        Me._txtSN_4.AcceptsReturn = True
        Me._txtSN_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtSN_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSN_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSN_4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtSN_4.Location = New System.Drawing.Point(272, 15)
        Me._txtSN_4.MaxLength = 0
        Me._txtSN_4.Name = "_txtSN_4"
        Me._txtSN_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSN_4.Size = New System.Drawing.Size(49, 18)
        Me._txtSN_4.TabIndex = 8
        '
        '_txtSN_5
        '
        Me._txtSN_5.AcceptsReturn = True
        Me._txtSN_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtSN_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSN_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSN_5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtSN_5.Location = New System.Drawing.Point(272, 40)
        Me._txtSN_5.MaxLength = 0
        Me._txtSN_5.Name = "_txtSN_5"
        Me._txtSN_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSN_5.Size = New System.Drawing.Size(49, 18)
        Me._txtSN_5.TabIndex = 9
        '
        '_lblSN_0
        '
        Me._lblSN_0.AutoSize = True
        Me._lblSN_0.BackColor = System.Drawing.Color.Transparent
        Me._lblSN_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSN_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblSN_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblSN_0.Location = New System.Drawing.Point(12, 22)
        Me._lblSN_0.Name = "_lblSN_0"
        Me._lblSN_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSN_0.Size = New System.Drawing.Size(38, 11)
        Me._lblSN_0.TabIndex = 15
        Me._lblSN_0.Text = "開始桁"
        '
        '_lblSN_1
        '
        Me._lblSN_1.AutoSize = True
        Me._lblSN_1.BackColor = System.Drawing.Color.Transparent
        Me._lblSN_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSN_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblSN_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblSN_1.Location = New System.Drawing.Point(12, 48)
        Me._lblSN_1.Name = "_lblSN_1"
        Me._lblSN_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSN_1.Size = New System.Drawing.Size(34, 11)
        Me._lblSN_1.TabIndex = 14
        Me._lblSN_1.Text = "桁　数"
        '
        '_lblSN_2
        '
        Me._lblSN_2.AutoSize = True
        Me._lblSN_2.BackColor = System.Drawing.Color.Transparent
        Me._lblSN_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSN_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblSN_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblSN_2.Location = New System.Drawing.Point(108, 22)
        Me._lblSN_2.Name = "_lblSN_2"
        Me._lblSN_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSN_2.Size = New System.Drawing.Size(38, 11)
        Me._lblSN_2.TabIndex = 13
        Me._lblSN_2.Text = "最小値"
        '
        '_lblSN_3
        '
        Me._lblSN_3.AutoSize = True
        Me._lblSN_3.BackColor = System.Drawing.Color.Transparent
        Me._lblSN_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSN_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblSN_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblSN_3.Location = New System.Drawing.Point(108, 48)
        Me._lblSN_3.Name = "_lblSN_3"
        Me._lblSN_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSN_3.Size = New System.Drawing.Size(38, 11)
        Me._lblSN_3.TabIndex = 12
        Me._lblSN_3.Text = "最大値"
        '
        '_lblSN_4
        '
        Me._lblSN_4.AutoSize = True
        Me._lblSN_4.BackColor = System.Drawing.Color.Transparent
        Me._lblSN_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSN_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblSN_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblSN_4.Location = New System.Drawing.Point(232, 22)
        Me._lblSN_4.Name = "_lblSN_4"
        Me._lblSN_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSN_4.Size = New System.Drawing.Size(38, 11)
        Me._lblSN_4.TabIndex = 11
        Me._lblSN_4.Text = "増減値"
        '
        '_lblSN_5
        '
        Me._lblSN_5.AutoSize = True
        Me._lblSN_5.BackColor = System.Drawing.Color.Transparent
        Me._lblSN_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSN_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblSN_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblSN_5.Location = New System.Drawing.Point(232, 48)
        Me._lblSN_5.Name = "_lblSN_5"
        Me._lblSN_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSN_5.Size = New System.Drawing.Size(38, 11)
        Me._lblSN_5.TabIndex = 10
        Me._lblSN_5.Text = "反復数"
        '
        'frmVar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 11.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(437, 300)
        Me.Controls.Add(Me.fraString)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me._optVar_0)
        Me.Controls.Add(Me._optVar_1)
        Me.Controls.Add(Me._optVar_2)
        Me.Controls.Add(Me._optVar_3)
        Me.Controls.Add(Me._fraVar_3)
        Me.Controls.Add(Me._fraVar_2)
        Me.Controls.Add(Me._fraVar_1)
        Me.Controls.Add(Me._fraVar_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Location = New System.Drawing.Point(162, 288)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVar"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "変数設定"
        Me.fraString.ResumeLayout(False)
        Me.fraString.PerformLayout()
        Me._fraVar_3.ResumeLayout(False)
        Me._fraVar_3.PerformLayout()
        Me._fraVar_2.ResumeLayout(False)
        Me._fraVar_2.PerformLayout()
        Me._fraVar_1.ResumeLayout(False)
        Me._fraVar_1.PerformLayout()
        Me._fraVar_0.ResumeLayout(False)
        Me._fraVar_0.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
