Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDIN
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
	Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancelBtn = New System.Windows.Forms.Button()
        Me.cmdOkBtn = New System.Windows.Forms.Button()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraDATA = New System.Windows.Forms.GroupBox()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(206, 114)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(57, 25)
        Me.cmdCancel.TabIndex = 17
        Me.cmdCancel.Text = "中止"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(22, 110)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(61, 25)
        Me.cmdOK.TabIndex = 16
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancelBtn
        '
        Me.cmdCancelBtn.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelBtn.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancelBtn.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdCancelBtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelBtn.Image = My.Resources.Resources.ESC
        Me.cmdCancelBtn.Location = New System.Drawing.Point(144, 114)
        Me.cmdCancelBtn.Name = "cmdCancelBtn"
        Me.cmdCancelBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancelBtn.Size = New System.Drawing.Size(56, 24)
        Me.cmdCancelBtn.TabIndex = 15
        Me.cmdCancelBtn.Text = "中止"
        Me.cmdCancelBtn.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancelBtn.UseVisualStyleBackColor = False
        '
        'cmdOkBtn
        '
        Me.cmdOkBtn.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOkBtn.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOkBtn.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdOkBtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOkBtn.Image = My.Resources.Resources.Enter
        Me.cmdOkBtn.Location = New System.Drawing.Point(89, 114)
        Me.cmdOkBtn.Name = "cmdOkBtn"
        Me.cmdOkBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOkBtn.Size = New System.Drawing.Size(56, 24)
        Me.cmdOkBtn.TabIndex = 14
        Me.cmdOkBtn.Text = "実行"
        Me.cmdOkBtn.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOkBtn.UseVisualStyleBackColor = False
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblMsg.Location = New System.Drawing.Point(70, 22)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(160, 16)
        Me.lblMsg.TabIndex = 13
        Me.lblMsg.Text = "入力・変更して下さい。"
        '
        'fraDATA
        '
        Me.fraDATA.Location = New System.Drawing.Point(33, 43)
        Me.fraDATA.Name = "fraDATA"
        Me.fraDATA.Size = New System.Drawing.Size(220, 61)
        Me.fraDATA.TabIndex = 18
        Me.fraDATA.TabStop = False
        '
        'frmDIN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancelBtn
        Me.ClientSize = New System.Drawing.Size(284, 187)
        Me.ControlBox = False
        Me.Controls.Add(Me.fraDATA)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancelBtn)
        Me.Controls.Add(Me.cmdOkBtn)
        Me.Controls.Add(Me.lblMsg)
        Me.Name = "frmDIN"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancelBtn As System.Windows.Forms.Button
    Public WithEvents cmdOkBtn As System.Windows.Forms.Button
    Public WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents fraDATA As System.Windows.Forms.GroupBox
End Class
