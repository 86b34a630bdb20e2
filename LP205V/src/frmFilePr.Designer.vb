<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilePr
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しはWindows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
	Public cdlFilePrOpen As System.Windows.Forms.OpenFileDialog
	Public WithEvents _lblFilePr_3 As System.Windows.Forms.Label
	Public WithEvents _fraFilePr_3 As System.Windows.Forms.GroupBox
	Public WithEvents _lblFilePr_2 As System.Windows.Forms.Label
	Public WithEvents _fraFilePr_2 As System.Windows.Forms.GroupBox
    Public WithEvents lblPos As System.Windows.Forms.Label
    Public WithEvents fraPos As System.Windows.Forms.GroupBox
    Public WithEvents fraLoPrint As System.Windows.Forms.GroupBox
    Public WithEvents _lblFilePr_0 As System.Windows.Forms.Label
    Public WithEvents _fraFilePr_0 As System.Windows.Forms.GroupBox
    Public WithEvents _lblFilePr_1 As System.Windows.Forms.Label
    Public WithEvents _fraFilePr_1 As System.Windows.Forms.GroupBox
    Public WithEvents txtPathName As System.Windows.Forms.TextBox
    Public WithEvents cmdPathName As System.Windows.Forms.Button
    Public WithEvents lblPathName As System.Windows.Forms.Label
    Public WithEvents fraPathName As System.Windows.Forms.GroupBox
    Public WithEvents cmdStart As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents lblMsg As System.Windows.Forms.Label
    '注意: 以下のプロシージャはWindows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cdlFilePrOpen = New System.Windows.Forms.OpenFileDialog()
        Me._fraFilePr_3 = New System.Windows.Forms.GroupBox()
        Me._lblFilePr_3 = New System.Windows.Forms.Label()
        Me._fraFilePr_2 = New System.Windows.Forms.GroupBox()
        Me._lblFilePr_2 = New System.Windows.Forms.Label()
        Me.fraLoPrint = New System.Windows.Forms.GroupBox()
        Me.fraPos = New System.Windows.Forms.GroupBox()
        Me.udPos = New System.Windows.Forms.NumericUpDown()
        Me.lblPos = New System.Windows.Forms.Label()
        Me._fraFilePr_0 = New System.Windows.Forms.GroupBox()
        Me._lblFilePr_0 = New System.Windows.Forms.Label()
        Me._fraFilePr_1 = New System.Windows.Forms.GroupBox()
        Me._lblFilePr_1 = New System.Windows.Forms.Label()
        Me.fraPathName = New System.Windows.Forms.GroupBox()
        Me.txtPathName = New System.Windows.Forms.TextBox()
        Me.cmdPathName = New System.Windows.Forms.Button()
        Me.lblPathName = New System.Windows.Forms.Label()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me._fraFilePr_3.SuspendLayout()
        Me._fraFilePr_2.SuspendLayout()
        Me.fraLoPrint.SuspendLayout()
        Me.fraPos.SuspendLayout()
        CType(Me.udPos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._fraFilePr_0.SuspendLayout()
        Me._fraFilePr_1.SuspendLayout()
        Me.fraPathName.SuspendLayout()
        Me.SuspendLayout()
        '_fraFilePr_3
        '
        Me._fraFilePr_3.BackColor = System.Drawing.SystemColors.Control
        Me._fraFilePr_3.Controls.Add(Me._lblFilePr_3)
        Me._fraFilePr_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraFilePr_3.Location = New System.Drawing.Point(256, 152)
        Me._fraFilePr_3.Name = "_fraFilePr_3"
        Me._fraFilePr_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraFilePr_3.Size = New System.Drawing.Size(217, 51)
        Me._fraFilePr_3.TabIndex = 24
        Me._fraFilePr_3.TabStop = False
        '_lblFilePr_3
        '
        Me._lblFilePr_3.AutoSize = True
        Me._lblFilePr_3.BackColor = System.Drawing.Color.Transparent
        Me._lblFilePr_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFilePr_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblFilePr_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._lblFilePr_3.Location = New System.Drawing.Point(16, 21)
        Me._lblFilePr_3.Name = "_lblFilePr_3"
        Me._lblFilePr_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFilePr_3.Size = New System.Drawing.Size(109, 13)
        Me._lblFilePr_3.TabIndex = 27
        Me._lblFilePr_3.Text = "印刷 繰り返し回数"
        '_fraFilePr_2
        '
        Me._fraFilePr_2.BackColor = System.Drawing.SystemColors.Control
        Me._fraFilePr_2.Controls.Add(Me._lblFilePr_2)
        Me._fraFilePr_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraFilePr_2.Location = New System.Drawing.Point(24, 152)
        Me._fraFilePr_2.Name = "_fraFilePr_2"
        Me._fraFilePr_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraFilePr_2.Size = New System.Drawing.Size(217, 51)
        Me._fraFilePr_2.TabIndex = 20
        Me._fraFilePr_2.TabStop = False
        '_lblFilePr_2
        '
        Me._lblFilePr_2.AutoSize = True
        Me._lblFilePr_2.BackColor = System.Drawing.Color.Transparent
        Me._lblFilePr_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFilePr_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblFilePr_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._lblFilePr_2.Location = New System.Drawing.Point(16, 21)
        Me._lblFilePr_2.Name = "_lblFilePr_2"
        Me._lblFilePr_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFilePr_2.Size = New System.Drawing.Size(116, 13)
        Me._lblFilePr_2.TabIndex = 23
        Me._lblFilePr_2.Text = "１行ごとの印刷枚数"
        'fraLoPrint
        '
        Me.fraLoPrint.BackColor = System.Drawing.SystemColors.Control
        Me.fraLoPrint.Controls.Add(Me.fraPos)
        Me.fraLoPrint.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.fraLoPrint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.fraLoPrint.Location = New System.Drawing.Point(24, 216)
        Me.fraLoPrint.Name = "fraLoPrint"
        Me.fraLoPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraLoPrint.Size = New System.Drawing.Size(249, 81)
        Me.fraLoPrint.TabIndex = 15
        Me.fraLoPrint.TabStop = False
        Me.fraLoPrint.Text = "レイアウト印刷"
        'fraPos
        '
        Me.fraPos.BackColor = System.Drawing.SystemColors.Control
        Me.fraPos.Controls.Add(Me.udPos)
        Me.fraPos.Controls.Add(Me.lblPos)
        Me.fraPos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPos.Location = New System.Drawing.Point(16, 16)
        Me.fraPos.Name = "fraPos"
        Me.fraPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraPos.Size = New System.Drawing.Size(217, 51)
        Me.fraPos.TabIndex = 16
        Me.fraPos.TabStop = False
        'udPos
        '
        Me.udPos.Location = New System.Drawing.Point(120, 21)
        Me.udPos.Name = "udPos"
        Me.udPos.Size = New System.Drawing.Size(72, 18)
        Me.udPos.TabIndex = 20
        'lblPos
        '
        Me.lblPos.AutoSize = True
        Me.lblPos.BackColor = System.Drawing.Color.Transparent
        Me.lblPos.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPos.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPos.Location = New System.Drawing.Point(16, 21)
        Me.lblPos.Name = "lblPos"
        Me.lblPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPos.Size = New System.Drawing.Size(85, 13)
        Me.lblPos.TabIndex = 19
        Me.lblPos.Text = "開始ﾗﾍﾞﾙ位置"
        '_fraFilePr_0
        '
        Me._fraFilePr_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraFilePr_0.Controls.Add(Me._lblFilePr_0)
        Me._fraFilePr_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraFilePr_0.Location = New System.Drawing.Point(24, 96)
        Me._fraFilePr_0.Name = "_fraFilePr_0"
        Me._fraFilePr_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraFilePr_0.Size = New System.Drawing.Size(217, 51)
        Me._fraFilePr_0.TabIndex = 11
        Me._fraFilePr_0.TabStop = False
        '_lblFilePr_0
        '
        Me._lblFilePr_0.AutoSize = True
        Me._lblFilePr_0.BackColor = System.Drawing.Color.Transparent
        Me._lblFilePr_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFilePr_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblFilePr_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._lblFilePr_0.Location = New System.Drawing.Point(16, 21)
        Me._lblFilePr_0.Name = "_lblFilePr_0"
        Me._lblFilePr_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFilePr_0.Size = New System.Drawing.Size(94, 13)
        Me._lblFilePr_0.TabIndex = 14
        Me._lblFilePr_0.Text = "印刷開始行 No."
        '_fraFilePr_1
        '
        Me._fraFilePr_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraFilePr_1.Controls.Add(Me._lblFilePr_1)
        Me._fraFilePr_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraFilePr_1.Location = New System.Drawing.Point(256, 96)
        Me._fraFilePr_1.Name = "_fraFilePr_1"
        Me._fraFilePr_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraFilePr_1.Size = New System.Drawing.Size(217, 51)
        Me._fraFilePr_1.TabIndex = 7
        Me._fraFilePr_1.TabStop = False
        '_lblFilePr_1
        '
        Me._lblFilePr_1.AutoSize = True
        Me._lblFilePr_1.BackColor = System.Drawing.Color.Transparent
        Me._lblFilePr_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFilePr_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblFilePr_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._lblFilePr_1.Location = New System.Drawing.Point(16, 21)
        Me._lblFilePr_1.Name = "_lblFilePr_1"
        Me._lblFilePr_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFilePr_1.Size = New System.Drawing.Size(82, 13)
        Me._lblFilePr_1.TabIndex = 10
        Me._lblFilePr_1.Text = "印刷する行数"
        'fraPathName
        '
        Me.fraPathName.BackColor = System.Drawing.SystemColors.Control
        Me.fraPathName.Controls.Add(Me.txtPathName)
        Me.fraPathName.Controls.Add(Me.cmdPathName)
        Me.fraPathName.Controls.Add(Me.lblPathName)
        Me.fraPathName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPathName.Location = New System.Drawing.Point(24, 40)
        Me.fraPathName.Name = "fraPathName"
        Me.fraPathName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraPathName.Size = New System.Drawing.Size(473, 51)
        Me.fraPathName.TabIndex = 3
        Me.fraPathName.TabStop = False
        'txtPathName
        '
        Me.txtPathName.AcceptsReturn = True
        Me.txtPathName.BackColor = System.Drawing.SystemColors.Window
        Me.txtPathName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPathName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPathName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPathName.Location = New System.Drawing.Point(108, 19)
        Me.txtPathName.MaxLength = 0
        Me.txtPathName.Name = "txtPathName"
        Me.txtPathName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPathName.Size = New System.Drawing.Size(306, 26)
        Me.txtPathName.TabIndex = 5
        Me.txtPathName.Text = "1"
        'cmdPathName
        '
        Me.cmdPathName.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPathName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPathName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdPathName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPathName.Location = New System.Drawing.Point(424, 16)
        Me.cmdPathName.Name = "cmdPathName"
        Me.cmdPathName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPathName.Size = New System.Drawing.Size(41, 25)
        Me.cmdPathName.TabIndex = 4
        Me.cmdPathName.Text = "参 照"
        Me.cmdPathName.UseVisualStyleBackColor = False
        'lblPathName
        '
        Me.lblPathName.AutoSize = True
        Me.lblPathName.BackColor = System.Drawing.Color.Transparent
        Me.lblPathName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPathName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPathName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPathName.Location = New System.Drawing.Point(16, 21)
        Me.lblPathName.Name = "lblPathName"
        Me.lblPathName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPathName.Size = New System.Drawing.Size(88, 13)
        Me.lblPathName.TabIndex = 6
        Me.lblPathName.Text = "印刷ファイル名"
        'cmdStart
        '
        Me.cmdStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStart.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStart.Image = My.Resources.Resources.Enter
        Me.cmdStart.Location = New System.Drawing.Point(166, 312)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStart.Size = New System.Drawing.Size(76, 36)
        Me.cmdStart.TabIndex = 1
        Me.cmdStart.Text = "印刷開始"
        Me.cmdStart.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdStart.UseVisualStyleBackColor = False
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = My.Resources.Resources.ESC
        Me.cmdCancel.Location = New System.Drawing.Point(248, 312)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(76, 36)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "中　止"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancel.UseVisualStyleBackColor = False
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblMsg.Location = New System.Drawing.Point(64, 16)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(244, 12)
        Me.lblMsg.TabIndex = 2
        Me.lblMsg.Text = "設定値を確認して印刷開始ﾎﾞﾀﾝを押してください。"
        'frmFilePr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(516, 358)
        Me.Controls.Add(Me._fraFilePr_3)
        Me.Controls.Add(Me._fraFilePr_2)
        Me.Controls.Add(Me.fraLoPrint)
        Me.Controls.Add(Me._fraFilePr_0)
        Me.Controls.Add(Me._fraFilePr_1)
        Me.Controls.Add(Me.fraPathName)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblMsg)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(366, 599)
        Me.Name = "frmFilePr"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ファイル印刷"
        Me._fraFilePr_3.ResumeLayout(False)
        Me._fraFilePr_3.PerformLayout()
        Me._fraFilePr_2.ResumeLayout(False)
        Me._fraFilePr_2.PerformLayout()
        Me.fraLoPrint.ResumeLayout(False)
        Me.fraPos.ResumeLayout(False)
        Me.fraPos.PerformLayout()
        CType(Me.udPos, System.ComponentModel.ISupportInitialize).EndInit()
        Me._fraFilePr_0.ResumeLayout(False)
        Me._fraFilePr_0.PerformLayout()
        Me._fraFilePr_1.ResumeLayout(False)
        Me._fraFilePr_1.PerformLayout()
        Me.fraPathName.ResumeLayout(False)
        Me.fraPathName.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents udPos As System.Windows.Forms.NumericUpDown
#End Region 
End Class
