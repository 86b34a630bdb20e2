<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrStart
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
    Public WithEvents lblPos As System.Windows.Forms.Label
	Public WithEvents fraPos As System.Windows.Forms.GroupBox
    Public WithEvents lblSheet As System.Windows.Forms.Label
	Public WithEvents fraSheet As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdStart As System.Windows.Forms.Button
    Public WithEvents lblMsg As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container()
Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
Me.fraPos = New System.Windows.Forms.GroupBox()
Me.udPos = New System.Windows.Forms.NumericUpDown()
Me.lblPos = New System.Windows.Forms.Label()
Me.fraSheet = New System.Windows.Forms.GroupBox()
Me.udSheet = New System.Windows.Forms.NumericUpDown()
Me.lblSheet = New System.Windows.Forms.Label()
Me.cmdCancel = New System.Windows.Forms.Button()
Me.cmdStart = New System.Windows.Forms.Button()
Me.lblMsg = New System.Windows.Forms.Label()
Me.fraPos.SuspendLayout
CType(Me.udPos,System.ComponentModel.ISupportInitialize).BeginInit
Me.fraSheet.SuspendLayout
CType(Me.udSheet,System.ComponentModel.ISupportInitialize).BeginInit
Me.SuspendLayout
'
'fraPos
'
Me.fraPos.BackColor = System.Drawing.SystemColors.Control
Me.fraPos.Controls.Add(Me.udPos)
Me.fraPos.Controls.Add(Me.lblPos)
Me.fraPos.ForeColor = System.Drawing.SystemColors.ControlText
Me.fraPos.Location = New System.Drawing.Point(30, 104)
Me.fraPos.Name = "fraPos"
Me.fraPos.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.fraPos.Size = New System.Drawing.Size(225, 51)
Me.fraPos.TabIndex = 7
Me.fraPos.TabStop = false
'
'udPos
'
Me.udPos.Location = New System.Drawing.Point(157, 20)
Me.udPos.Name = "udPos"
Me.udPos.Size = New System.Drawing.Size(44, 19)
Me.udPos.TabIndex = 11
'
'lblPos
'
Me.lblPos.AutoSize = true
Me.lblPos.BackColor = System.Drawing.Color.Transparent
Me.lblPos.Cursor = System.Windows.Forms.Cursors.Default
Me.lblPos.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
Me.lblPos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(0,Byte),Integer))
Me.lblPos.Location = New System.Drawing.Point(16, 21)
Me.lblPos.Name = "lblPos"
Me.lblPos.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.lblPos.Size = New System.Drawing.Size(85, 13)
Me.lblPos.TabIndex = 10
Me.lblPos.Text = "開始ﾗﾍﾞﾙ位置"
'
'fraSheet
'
Me.fraSheet.BackColor = System.Drawing.SystemColors.Control
Me.fraSheet.Controls.Add(Me.udSheet)
Me.fraSheet.Controls.Add(Me.lblSheet)
Me.fraSheet.ForeColor = System.Drawing.SystemColors.ControlText
Me.fraSheet.Location = New System.Drawing.Point(30, 48)
Me.fraSheet.Name = "fraSheet"
Me.fraSheet.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.fraSheet.Size = New System.Drawing.Size(225, 51)
Me.fraSheet.TabIndex = 3
Me.fraSheet.TabStop = false
'
'udSheet
'
Me.udSheet.Location = New System.Drawing.Point(160, 20)
Me.udSheet.Name = "udSheet"
Me.udSheet.Size = New System.Drawing.Size(41, 19)
Me.udSheet.TabIndex = 7
'
'lblSheet
'
Me.lblSheet.AutoSize = true
Me.lblSheet.BackColor = System.Drawing.Color.Transparent
Me.lblSheet.Cursor = System.Windows.Forms.Cursors.Default
Me.lblSheet.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
Me.lblSheet.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(0,Byte),Integer))
Me.lblSheet.Location = New System.Drawing.Point(16, 21)
Me.lblSheet.Name = "lblSheet"
Me.lblSheet.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.lblSheet.Size = New System.Drawing.Size(85, 13)
Me.lblSheet.TabIndex = 6
Me.lblSheet.Text = "印刷指示枚数"
'
'cmdCancel
'
Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
Me.cmdCancel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdCancel.Image = Global.LP205V.My.Resources.Resources.ESC
Me.cmdCancel.Location = New System.Drawing.Point(148, 168)
Me.cmdCancel.Name = "cmdCancel"
Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdCancel.Size = New System.Drawing.Size(81, 33)
Me.cmdCancel.TabIndex = 2
Me.cmdCancel.Text = "中" & Global.Microsoft.VisualBasic.ChrW(12288) & "止"
Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
Me.cmdCancel.UseVisualStyleBackColor = false
'
'cmdStart
'
Me.cmdStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
Me.cmdStart.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdStart.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
Me.cmdStart.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdStart.Image = Global.LP205V.My.Resources.Resources.Enter
Me.cmdStart.Location = New System.Drawing.Point(64, 168)
Me.cmdStart.Name = "cmdStart"
Me.cmdStart.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdStart.Size = New System.Drawing.Size(81, 33)
Me.cmdStart.TabIndex = 1
Me.cmdStart.Text = "印刷開始"
Me.cmdStart.TextAlign = System.Drawing.ContentAlignment.BottomCenter
Me.cmdStart.UseVisualStyleBackColor = false
'
'lblMsg
'
Me.lblMsg.AutoSize = true
Me.lblMsg.BackColor = System.Drawing.Color.Transparent
Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
Me.lblMsg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(128,Byte),Integer))
Me.lblMsg.Location = New System.Drawing.Point(32, 24)
Me.lblMsg.Name = "lblMsg"
Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.lblMsg.Size = New System.Drawing.Size(244, 12)
Me.lblMsg.TabIndex = 0
Me.lblMsg.Text = "設定値を確認して印刷開始ﾎﾞﾀﾝを押してください。"
'
'frmPrStart
'
Me.AcceptButton = Me.cmdStart
Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 12!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.SystemColors.Control
Me.CancelButton = Me.cmdCancel
Me.ClientSize = New System.Drawing.Size(284, 226)
Me.Controls.Add(Me.fraPos)
Me.Controls.Add(Me.fraSheet)
Me.Controls.Add(Me.cmdCancel)
Me.Controls.Add(Me.cmdStart)
Me.Controls.Add(Me.lblMsg)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.Location = New System.Drawing.Point(242, 214)
Me.Name = "frmPrStart"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
Me.Text = "印刷開始"
Me.fraPos.ResumeLayout(false)
Me.fraPos.PerformLayout
CType(Me.udPos,System.ComponentModel.ISupportInitialize).EndInit
Me.fraSheet.ResumeLayout(false)
Me.fraSheet.PerformLayout
CType(Me.udSheet,System.ComponentModel.ISupportInitialize).EndInit
Me.ResumeLayout(false)
Me.PerformLayout

End Sub
    Friend WithEvents udSheet As System.Windows.Forms.NumericUpDown
    Friend WithEvents udPos As System.Windows.Forms.NumericUpDown
#End Region 
End Class
