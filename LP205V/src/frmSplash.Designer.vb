<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class frmSplash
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
	Public WithEvents picIcon As System.Windows.Forms.PictureBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents picTitle As System.Windows.Forms.PictureBox
	Public WithEvents _lblProvider_1 As System.Windows.Forms.Label
	Public WithEvents _lblProvider_0 As System.Windows.Forms.Label
	Public WithEvents _lblVersion_1 As System.Windows.Forms.Label
	Public WithEvents _lblProgramName_1 As System.Windows.Forms.Label
	Public WithEvents _lblProgramName_0 As System.Windows.Forms.Label
	Public WithEvents _lblVersion_0 As System.Windows.Forms.Label
	Public WithEvents picBG As System.Windows.Forms.Panel
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplash))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.picBG = New System.Windows.Forms.Panel()
        Me.picIcon = New System.Windows.Forms.PictureBox()
        Me.picTitle = New System.Windows.Forms.PictureBox()
        Me._lblProvider_1 = New System.Windows.Forms.Label()
        Me._lblProvider_0 = New System.Windows.Forms.Label()
        Me._lblVersion_1 = New System.Windows.Forms.Label()
        Me._lblProgramName_1 = New System.Windows.Forms.Label()
        Me._lblProgramName_0 = New System.Windows.Forms.Label()
        Me._lblVersion_0 = New System.Windows.Forms.Label()
        Me.picBG.SuspendLayout()
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = Global.LP205V.My.Resources.Resources.Enter
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdOK.Location = New System.Drawing.Point(244, 120)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(53, 27)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "終了"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.cmdOK, "表示を終了するには、[ESC]ｷｰを押すか、このボタンをクリックします")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'picBG
        '
        Me.picBG.BackColor = System.Drawing.Color.White
        Me.picBG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picBG.Controls.Add(Me.picIcon)
        Me.picBG.Controls.Add(Me._lblProvider_1)
        Me.picBG.Controls.Add(Me.cmdOK)
        Me.picBG.Controls.Add(Me.picTitle)
        Me.picBG.Controls.Add(Me._lblProvider_0)
        Me.picBG.Controls.Add(Me._lblVersion_1)
        Me.picBG.Controls.Add(Me._lblProgramName_1)
        Me.picBG.Controls.Add(Me._lblProgramName_0)
        Me.picBG.Controls.Add(Me._lblVersion_0)
        Me.picBG.Cursor = System.Windows.Forms.Cursors.Default
        Me.picBG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picBG.Location = New System.Drawing.Point(0, 8)
        Me.picBG.Name = "picBG"
        Me.picBG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picBG.Size = New System.Drawing.Size(387, 193)
        Me.picBG.TabIndex = 0
        Me.picBG.TabStop = True
        '
        'picIcon
        '
        Me.picIcon.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.picIcon.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picIcon.Cursor = System.Windows.Forms.Cursors.Default
        Me.picIcon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picIcon.Image = CType(resources.GetObject("picIcon.Image"), System.Drawing.Image)
        Me.picIcon.Location = New System.Drawing.Point(24, 40)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picIcon.Size = New System.Drawing.Size(37, 37)
        Me.picIcon.TabIndex = 8
        Me.picIcon.TabStop = False
        '
        'picTitle
        '
        Me.picTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.picTitle.Image = CType(resources.GetObject("picTitle.Image"), System.Drawing.Image)
        Me.picTitle.Location = New System.Drawing.Point(72, 40)
        Me.picTitle.Name = "picTitle"
        Me.picTitle.Size = New System.Drawing.Size(230, 40)
        Me.picTitle.TabIndex = 9
        Me.picTitle.TabStop = False
        '
        '_lblProvider_1
        '
        Me._lblProvider_1.BackColor = System.Drawing.Color.Transparent
        Me._lblProvider_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblProvider_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.5!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblProvider_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._lblProvider_1.Location = New System.Drawing.Point(34, 163)
        Me._lblProvider_1.Name = "_lblProvider_1"
        Me._lblProvider_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblProvider_1.Size = New System.Drawing.Size(268, 29)
        Me._lblProvider_1.TabIndex = 6
        Me._lblProvider_1.Text = "Sample Works Co."
        Me._lblProvider_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblProvider_0
        '
        Me._lblProvider_0.BackColor = System.Drawing.Color.Transparent
        Me._lblProvider_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblProvider_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.5!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblProvider_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblProvider_0.Location = New System.Drawing.Point(39, 150)
        Me._lblProvider_0.Name = "_lblProvider_0"
        Me._lblProvider_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblProvider_0.Size = New System.Drawing.Size(258, 26)
        Me._lblProvider_0.TabIndex = 5
        Me._lblProvider_0.Text = "Sample Works Co."
        Me._lblProvider_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblVersion_1
        '
        Me._lblVersion_1.AutoSize = True
        Me._lblVersion_1.BackColor = System.Drawing.Color.Transparent
        Me._lblVersion_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblVersion_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblVersion_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._lblVersion_1.Location = New System.Drawing.Point(153, 116)
        Me._lblVersion_1.Name = "_lblVersion_1"
        Me._lblVersion_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblVersion_1.Size = New System.Drawing.Size(56, 15)
        Me._lblVersion_1.TabIndex = 4
        Me._lblVersion_1.Text = "Ver. 1.0"
        '
        '_lblProgramName_1
        '
        Me._lblProgramName_1.AutoSize = True
        Me._lblProgramName_1.BackColor = System.Drawing.Color.Transparent
        Me._lblProgramName_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblProgramName_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 17.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblProgramName_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._lblProgramName_1.Location = New System.Drawing.Point(51, 112)
        Me._lblProgramName_1.Name = "_lblProgramName_1"
        Me._lblProgramName_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblProgramName_1.Size = New System.Drawing.Size(105, 23)
        Me._lblProgramName_1.TabIndex = 3
        Me._lblProgramName_1.Text = "HHA_melvovia"
        Me._lblProgramName_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblProgramName_0
        '
        Me._lblProgramName_0.AutoSize = True
        Me._lblProgramName_0.BackColor = System.Drawing.Color.Transparent
        Me._lblProgramName_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblProgramName_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 17.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblProgramName_0.ForeColor = System.Drawing.Color.Black
        Me._lblProgramName_0.Location = New System.Drawing.Point(68, 121)
        Me._lblProgramName_0.Name = "_lblProgramName_0"
        Me._lblProgramName_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblProgramName_0.Size = New System.Drawing.Size(105, 23)
        Me._lblProgramName_0.TabIndex = 2
        Me._lblProgramName_0.Text = "HHA_melvovia"
        Me._lblProgramName_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblVersion_0
        '
        Me._lblVersion_0.AutoSize = True
        Me._lblVersion_0.BackColor = System.Drawing.Color.Transparent
        Me._lblVersion_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblVersion_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblVersion_0.ForeColor = System.Drawing.Color.Black
        Me._lblVersion_0.Location = New System.Drawing.Point(169, 128)
        Me._lblVersion_0.Name = "_lblVersion_0"
        Me._lblVersion_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblVersion_0.Size = New System.Drawing.Size(56, 15)
        Me._lblVersion_0.TabIndex = 1
        Me._lblVersion_0.Text = "Ver. 1.0"
        '
        'frmSplash
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(342, 211)
        Me.ControlBox = False
        Me.Controls.Add(Me.picBG)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(203, 178)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplash"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.picBG.ResumeLayout(False)
        Me.picBG.PerformLayout()
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
