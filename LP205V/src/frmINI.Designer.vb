<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmINI
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents fraChkBox As System.Windows.Forms.GroupBox
	Public cdlFILEOpen As System.Windows.Forms.OpenFileDialog
	Public cdlFILESave As System.Windows.Forms.SaveFileDialog
	Public cdlFILEFont As System.Windows.Forms.FontDialog
	Public cdlFILEColor As System.Windows.Forms.ColorDialog
    Public cdlFILEPrint As System.Windows.Forms.PrintDialog
    Public WithEvents cmdList As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents lblMsg As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.fraChkBox = New System.Windows.Forms.GroupBox
        Me.cdlFILEOpen = New System.Windows.Forms.OpenFileDialog
        Me.cdlFILESave = New System.Windows.Forms.SaveFileDialog
        Me.cdlFILEFont = New System.Windows.Forms.FontDialog
        Me.cdlFILEColor = New System.Windows.Forms.ColorDialog
        Me.cdlFILEPrint = New System.Windows.Forms.PrintDialog
        Me.cmdList = New System.Windows.Forms.Button
        Me.lblMsg = New System.Windows.Forms.Label
        Me.Dgrid = New DataGrid205.DataGrid205
        CType(Me.Dgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(207, 210)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(113, 29)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "中　止"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "作業を中止します（処理はｷｬﾝｾﾙされます）")
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(65, 210)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(121, 29)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "登　録"
        Me.ToolTip1.SetToolTip(Me.cmdOK, "このボタンで作業を終了します")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'fraChkBox
        '
        Me.fraChkBox.BackColor = System.Drawing.SystemColors.Control
        Me.fraChkBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraChkBox.Location = New System.Drawing.Point(159, 261)
        Me.fraChkBox.Name = "fraChkBox"
        Me.fraChkBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraChkBox.Size = New System.Drawing.Size(131, 48)
        Me.fraChkBox.TabIndex = 8
        Me.fraChkBox.TabStop = False
        '
        'cmdList
        '
        Me.cmdList.BackColor = System.Drawing.SystemColors.Control
        Me.cmdList.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdList.Location = New System.Drawing.Point(239, 38)
        Me.cmdList.Name = "cmdList"
        Me.cmdList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdList.Size = New System.Drawing.Size(81, 25)
        Me.cmdList.TabIndex = 6
        Me.cmdList.Text = "パス名"
        Me.cmdList.UseVisualStyleBackColor = False
        Me.cmdList.Visible = False
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblMsg.Location = New System.Drawing.Point(62, 38)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(72, 16)
        Me.lblMsg.TabIndex = 2
        Me.lblMsg.Text = "作業指示"
        '
        'Dgrid
        '
        Me.Dgrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgrid.EditBackColor = System.Drawing.Color.White
        Me.Dgrid.FixedColCount = 0
        Me.Dgrid.InitializingFlag = False
        Me.Dgrid.Location = New System.Drawing.Point(84, 87)
        Me.Dgrid.Name = "Dgrid"
        Me.Dgrid.RowTemplate.Height = 21
        Me.Dgrid.SelModeFlag = False
        Me.Dgrid.SendTabFlag = True
        Me.Dgrid.Size = New System.Drawing.Size(235, 92)
        Me.Dgrid.TabIndex = 10
        '
        'frmINI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(380, 370)
        Me.Controls.Add(Me.Dgrid)
        Me.Controls.Add(Me.fraChkBox)
        Me.Controls.Add(Me.cmdList)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblMsg)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(162, 126)
        Me.Name = "frmINI"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Form1"
        CType(Me.Dgrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Dgrid As DataGrid205.DataGrid205
#End Region
End Class
