<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSelect
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	'フォームがクリーンアップを実行しているオーバーライドは、コンポーネント一覧をクリーンアップします。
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
	Public WithEvents cmdHelp As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents lblMsgHelp As System.Windows.Forms.Label
	Public WithEvents lblMsg As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdHelp = New System.Windows.Forms.Button()
		Me.lblMsgHelp = New System.Windows.Forms.Label()
		Me.lblMsg = New System.Windows.Forms.Label()
		Me.Dgrid = New DataGrid205.DataGrid205()
		CType(Me.Dgrid,System.ComponentModel.ISupportInitialize).BeginInit
		Me.SuspendLayout
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Image = My.Resources.Resources.Enter
		Me.cmdOK.Location = New System.Drawing.Point(47, 82)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(45, 33)
		Me.cmdOK.TabIndex = 4
		Me.cmdOK.TabStop = false
		Me.cmdOK.Text = "実行"
		Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.cmdOK, "選択した作業を実行します（［Enter］ｷｰを押すか、このボタンをクリックします）")
		Me.cmdOK.UseVisualStyleBackColor = false
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Image = My.Resources.Resources.ESC
		Me.cmdCancel.Location = New System.Drawing.Point(151, 82)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(45, 33)
		Me.cmdCancel.TabIndex = 2
		Me.cmdCancel.TabStop = false
		Me.cmdCancel.Text = "中止"
		Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.cmdCancel, "作業を終了します（［ESC］ｷｰを押すか、このボタンをクリックする）")
		Me.cmdCancel.UseVisualStyleBackColor = false
		Me.cmdHelp.BackColor = System.Drawing.SystemColors.Control
		Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdHelp.Image = My.Resources.Resources.F1
		Me.cmdHelp.Location = New System.Drawing.Point(98, 82)
		Me.cmdHelp.Name = "cmdHelp"
		Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdHelp.Size = New System.Drawing.Size(45, 33)
		Me.cmdHelp.TabIndex = 5
		Me.cmdHelp.TabStop = false
		Me.cmdHelp.Text = "説明"
		Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdHelp.UseVisualStyleBackColor = false
		Me.lblMsgHelp.AutoSize = true
		Me.lblMsgHelp.BackColor = System.Drawing.Color.Transparent
		Me.lblMsgHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMsgHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMsgHelp.Location = New System.Drawing.Point(40, 36)
		Me.lblMsgHelp.Name = "lblMsgHelp"
		Me.lblMsgHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMsgHelp.Size = New System.Drawing.Size(38, 12)
		Me.lblMsgHelp.TabIndex = 3
		Me.lblMsgHelp.Text = "Label1"
		Me.lblMsg.AutoSize = true
		Me.lblMsg.BackColor = System.Drawing.Color.Transparent
		Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMsg.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
		Me.lblMsg.ForeColor = System.Drawing.SystemColors.Highlight
		Me.lblMsg.Location = New System.Drawing.Point(44, 8)
		Me.lblMsg.Name = "lblMsg"
		Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMsg.Size = New System.Drawing.Size(67, 14)
		Me.lblMsg.TabIndex = 1
		Me.lblMsg.Text = "作業指示"
		Me.Dgrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.Dgrid.EditBackColor = System.Drawing.Color.White
		Me.Dgrid.FixedColCount = 0
		Me.Dgrid.InitializingFlag = false
		Me.Dgrid.Location = New System.Drawing.Point(91, 28)
		Me.Dgrid.Name = "Dgrid"
		Me.Dgrid.RowTemplate.Height = 21
		Me.Dgrid.SelModeFlag = false
		Me.Dgrid.SendTabFlag = true
		Me.Dgrid.Size = New System.Drawing.Size(116, 54)
		Me.Dgrid.TabIndex = 6
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 12!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(249, 132)
		Me.ControlBox = false
		Me.Controls.Add(Me.Dgrid)
		Me.Controls.Add(Me.cmdHelp)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.lblMsgHelp)
		Me.Controls.Add(Me.lblMsg)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Location = New System.Drawing.Point(122, 146)
		Me.Name = "frmSelect"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Form1"
		CType(Me.Dgrid,System.ComponentModel.ISupportInitialize).EndInit
		Me.ResumeLayout(false)
		Me.PerformLayout
	End Sub
	Friend WithEvents Dgrid As DataGrid205.DataGrid205
#End Region 
End Class
