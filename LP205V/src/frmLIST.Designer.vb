<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLIST
    Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _optSort_0 As System.Windows.Forms.RadioButton
    Public WithEvents _optSort_2 As System.Windows.Forms.RadioButton
    Public WithEvents _optSort_1 As System.Windows.Forms.RadioButton
    Public WithEvents fraSort As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents lblMsg As System.Windows.Forms.Label
    'ﾒﾓ: 以下のﾌﾟﾛｼｰｼﾞｬは Windows ﾌｫｰﾑ ﾃﾞｻﾞｲﾅで必要です。
    'Windows ﾌｫｰﾑ ﾃﾞｻﾞｲﾅを使用して変更できます。  
    'ｺｰﾄﾞ ｴﾃﾞｨﾀを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraSort = New System.Windows.Forms.GroupBox
        Me._optSort_0 = New System.Windows.Forms.RadioButton
        Me._optSort_2 = New System.Windows.Forms.RadioButton
        Me._optSort_1 = New System.Windows.Forms.RadioButton
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lblMsg = New System.Windows.Forms.Label
        Me.sbrMX = New System.Windows.Forms.StatusStrip
        Me.DataQ = New System.Windows.Forms.ToolStripStatusLabel
        Me.MaxDataQ = New System.Windows.Forms.ToolStripStatusLabel
        Me.Dgrid = New DataGrid205.DataGrid205
        Me.fraSort.SuspendLayout()
        Me.sbrMX.SuspendLayout()
        CType(Me.Dgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fraSort
        '
        Me.fraSort.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.fraSort.Controls.Add(Me._optSort_0)
        Me.fraSort.Controls.Add(Me._optSort_2)
        Me.fraSort.Controls.Add(Me._optSort_1)
        Me.fraSort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSort.Location = New System.Drawing.Point(40, 299)
        Me.fraSort.Name = "fraSort"
        Me.fraSort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSort.Size = New System.Drawing.Size(305, 42)
        Me.fraSort.TabIndex = 10
        Me.fraSort.TabStop = False
        Me.fraSort.Text = "ソート（並び替え）指定"
        Me.ToolTip1.SetToolTip(Me.fraSort, "登録データの並び順を指定します")
        '
        '_optSort_0
        '
        Me._optSort_0.AutoSize = True
        Me._optSort_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._optSort_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSort_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSort_0.Location = New System.Drawing.Point(16, 16)
        Me._optSort_0.Name = "_optSort_0"
        Me._optSort_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSort_0.Size = New System.Drawing.Size(44, 16)
        Me._optSort_0.TabIndex = 13
        Me._optSort_0.TabStop = True
        Me._optSort_0.Text = "無し"
        Me.ToolTip1.SetToolTip(Me._optSort_0, "並び替えをしません")
        Me._optSort_0.UseVisualStyleBackColor = False
        '
        '_optSort_2
        '
        Me._optSort_2.AutoSize = True
        Me._optSort_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._optSort_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSort_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSort_2.Location = New System.Drawing.Point(185, 16)
        Me._optSort_2.Name = "_optSort_2"
        Me._optSort_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSort_2.Size = New System.Drawing.Size(95, 16)
        Me._optSort_2.TabIndex = 12
        Me._optSort_2.TabStop = True
        Me._optSort_2.Text = "降順（大→小）"
        Me.ToolTip1.SetToolTip(Me._optSort_2, "大きいデータから小さいデータへ並べます")
        Me._optSort_2.UseVisualStyleBackColor = False
        '
        '_optSort_1
        '
        Me._optSort_1.AutoSize = True
        Me._optSort_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._optSort_1.Checked = True
        Me._optSort_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSort_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSort_1.Location = New System.Drawing.Point(78, 16)
        Me._optSort_1.Name = "_optSort_1"
        Me._optSort_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSort_1.Size = New System.Drawing.Size(95, 16)
        Me._optSort_1.TabIndex = 11
        Me._optSort_1.TabStop = True
        Me._optSort_1.Text = "昇順（小→大）"
        Me.ToolTip1.SetToolTip(Me._optSort_1, "小さいデータから大きいデータへ並べます")
        Me._optSort_1.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(104, 260)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(61, 33)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "中止"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "作業を中止します（処理はｷｬﾝｾﾙされます）")
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(40, 260)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(61, 33)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "実行"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdOK, "このボタンで作業を終了します")
        Me.cmdOK.UseVisualStyleBackColor = False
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
        Me.lblMsg.TabIndex = 1
        Me.lblMsg.Text = "作業指示"
        '
        'sbrMX
        '
        Me.sbrMX.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DataQ, Me.MaxDataQ})
        Me.sbrMX.Location = New System.Drawing.Point(0, 360)
        Me.sbrMX.Name = "sbrMX"
        Me.sbrMX.Size = New System.Drawing.Size(396, 23)
        Me.sbrMX.TabIndex = 12
        Me.sbrMX.Text = "StatusStrip1"
        '
        'DataQ
        '
        Me.DataQ.Name = "DataQ"
        Me.DataQ.Size = New System.Drawing.Size(136, 18)
        Me.DataQ.Text = "ToolStripStatusLabel1"
        '
        'MaxDataQ
        '
        Me.MaxDataQ.Name = "MaxDataQ"
        Me.MaxDataQ.Size = New System.Drawing.Size(136, 18)
        Me.MaxDataQ.Text = "ToolStripStatusLabel2"
        '
        'Dgrid
        '
        Me.Dgrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgrid.EditBackColor = System.Drawing.Color.White
        Me.Dgrid.FixedColCount = 0
        Me.Dgrid.InitializingFlag = False
        Me.Dgrid.Location = New System.Drawing.Point(73, 67)
        Me.Dgrid.Name = "Dgrid"
        Me.Dgrid.RowTemplate.Height = 21
        Me.Dgrid.SelModeFlag = False
        Me.Dgrid.SendTabFlag = True
        Me.Dgrid.Size = New System.Drawing.Size(246, 106)
        Me.Dgrid.TabIndex = 13
        '
        'frmLIST
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(396, 383)
        Me.Controls.Add(Me.Dgrid)
        Me.Controls.Add(Me.sbrMX)
        Me.Controls.Add(Me.fraSort)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblMsg)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(122, 146)
        Me.Name = "frmLIST"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Form1"
        Me.fraSort.ResumeLayout(False)
        Me.fraSort.PerformLayout()
        Me.sbrMX.ResumeLayout(False)
        Me.sbrMX.PerformLayout()
        CType(Me.Dgrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents sbrMX As System.Windows.Forms.StatusStrip
    Friend WithEvents DataQ As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MaxDataQ As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Dgrid As DataGrid205.DataGrid205
End Class
