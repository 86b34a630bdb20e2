<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFM
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は Dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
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
	Public WithEvents lblHelpT As System.Windows.Forms.Label
	Public WithEvents lblHelp As System.Windows.Forms.Label
	Public WithEvents lblMsg As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblHelpT = New System.Windows.Forms.Label()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.SbrMx = New System.Windows.Forms.StatusStrip()
        Me.SS_DataQ = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SS_MaxDataQ = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SS_ItSpace = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SbrMx.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHelpT
        '
        Me.lblHelpT.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblHelpT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHelpT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelpT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHelpT.ForeColor = System.Drawing.Color.White
        Me.lblHelpT.Location = New System.Drawing.Point(51, 57)
        Me.lblHelpT.Name = "lblHelpT"
        Me.lblHelpT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelpT.Size = New System.Drawing.Size(57, 13)
        Me.lblHelpT.TabIndex = 14
        Me.lblHelpT.Text = " 入力説明 "
        '
        'lblHelp
        '
        Me.lblHelp.AutoSize = True
        Me.lblHelp.BackColor = System.Drawing.Color.White
        Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblHelp.Location = New System.Drawing.Point(131, 57)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelp.Size = New System.Drawing.Size(36, 12)
        Me.lblHelp.TabIndex = 13
        Me.lblHelp.Text = " Help "
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblMsg.Location = New System.Drawing.Point(48, 16)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(72, 16)
        Me.lblMsg.TabIndex = 4
        Me.lblMsg.Text = "作業指示"
        '
        'SbrMx
        '
        Me.SbrMx.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SS_DataQ, Me.SS_MaxDataQ, Me.SS_ItSpace})
        Me.SbrMx.Location = New System.Drawing.Point(0, 100)
        Me.SbrMx.Name = "SbrMx"
        Me.SbrMx.Size = New System.Drawing.Size(252, 27)
        Me.SbrMx.TabIndex = 15
        Me.SbrMx.Text = "StatusStrip1"
        '
        'SS_DataQ
        '
        Me.SS_DataQ.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.SS_DataQ.Name = "SS_DataQ"
        Me.SS_DataQ.Size = New System.Drawing.Size(49, 22)
        Me.SS_DataQ.Text = "DataQ"
        '
        'SS_MaxDataQ
        '
        Me.SS_MaxDataQ.Name = "SS_MaxDataQ"
        Me.SS_MaxDataQ.Size = New System.Drawing.Size(69, 22)
        Me.SS_MaxDataQ.Text = "MaxDataQ"
        '
        'SS_ItSpace
        '
        Me.SS_ItSpace.Name = "SS_ItSpace"
        Me.SS_ItSpace.Size = New System.Drawing.Size(53, 22)
        Me.SS_ItSpace.Text = "ItSpace"
        '
        'frmFM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(252, 127)
        Me.Controls.Add(Me.SbrMx)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.lblHelpT)
        Me.Controls.Add(Me.lblHelp)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(86, 70)
        Me.Name = "frmFM"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Form1"
        Me.SbrMx.ResumeLayout(False)
        Me.SbrMx.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SbrMx As System.Windows.Forms.StatusStrip
    Friend WithEvents SS_DataQ As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SS_MaxDataQ As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SS_ItSpace As System.Windows.Forms.ToolStripStatusLabel
#End Region
End Class
