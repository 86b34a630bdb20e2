<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMX
#Region "Windows フォーム デザイナで生成されたコード "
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
    Public WithEvents lblMsg As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraSort = New System.Windows.Forms.GroupBox()
        Me._optSort_0 = New System.Windows.Forms.RadioButton()
        Me._optSort_2 = New System.Windows.Forms.RadioButton()
        Me._optSort_1 = New System.Windows.Forms.RadioButton()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.Dgrid = New DataGrid205.DataGrid205()
        Me.sbrMX = New System.Windows.Forms.StatusStrip()
        Me.SS_DataQ = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SS_MaxDataQ = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SS_FileName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.fraTool = New System.Windows.Forms.Panel()
        Me.picHelpFrame = New System.Windows.Forms.Panel()
        Me.cmdSubHelp = New System.Windows.Forms.Button()
        Me.lblOnePtHelp = New System.Windows.Forms.Label()
        Me.fraSort.SuspendLayout()
        CType(Me.Dgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbrMX.SuspendLayout()
        Me.fraTool.SuspendLayout()
        Me.picHelpFrame.SuspendLayout()
        Me.SuspendLayout()
        '
        'fraSort
        '
        Me.fraSort.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.fraSort.Controls.Add(Me._optSort_0)
        Me.fraSort.Controls.Add(Me._optSort_2)
        Me.fraSort.Controls.Add(Me._optSort_1)
        Me.fraSort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSort.Location = New System.Drawing.Point(33, 15)
        Me.fraSort.Name = "fraSort"
        Me.fraSort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSort.Size = New System.Drawing.Size(305, 42)
        Me.fraSort.TabIndex = 12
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
        Me.lblMsg.TabIndex = 2
        Me.lblMsg.Text = "作業指示"
        '
        'Dgrid
        '
        Me.Dgrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgrid.EditBackColor = System.Drawing.Color.White
        Me.Dgrid.FixedColCount = 0
        Me.Dgrid.InitializingFlag = False
        Me.Dgrid.Location = New System.Drawing.Point(66, 57)
        Me.Dgrid.Name = "Dgrid"
        Me.Dgrid.RowTemplate.Height = 21
        Me.Dgrid.SelModeFlag = False
        Me.Dgrid.SendTabFlag = True
        Me.Dgrid.Size = New System.Drawing.Size(266, 145)
        Me.Dgrid.TabIndex = 6
        '
        'sbrMX
        '
        Me.sbrMX.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SS_DataQ, Me.SS_MaxDataQ, Me.SS_FileName})
        Me.sbrMX.Location = New System.Drawing.Point(0, 353)
        Me.sbrMX.Name = "sbrMX"
        Me.sbrMX.Size = New System.Drawing.Size(433, 23)
        Me.sbrMX.TabIndex = 7
        Me.sbrMX.Text = "StatusStrip1"
        '
        'SS_DataQ
        '
        Me.SS_DataQ.Name = "SS_DataQ"
        Me.SS_DataQ.Size = New System.Drawing.Size(136, 18)
        Me.SS_DataQ.Text = "ToolStripStatusLabel1"
        '
        'SS_MaxDataQ
        '
        Me.SS_MaxDataQ.Name = "SS_MaxDataQ"
        Me.SS_MaxDataQ.Size = New System.Drawing.Size(136, 18)
        Me.SS_MaxDataQ.Text = "ToolStripStatusLabel1"
        '
        'SS_FileName
        '
        Me.SS_FileName.Name = "SS_FileName"
        Me.SS_FileName.Size = New System.Drawing.Size(136, 18)
        Me.SS_FileName.Text = "ToolStripStatusLabel1"
        '
        'fraTool
        '
        Me.fraTool.Controls.Add(Me.fraSort)
        Me.fraTool.Location = New System.Drawing.Point(18, 208)
        Me.fraTool.Name = "fraTool"
        Me.fraTool.Size = New System.Drawing.Size(415, 104)
        Me.fraTool.TabIndex = 12
        '
        'picHelpFrame
        '
        Me.picHelpFrame.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picHelpFrame.Controls.Add(Me.cmdSubHelp)
        Me.picHelpFrame.Controls.Add(Me.lblOnePtHelp)
        Me.picHelpFrame.Location = New System.Drawing.Point(126, 8)
        Me.picHelpFrame.Name = "picHelpFrame"
        Me.picHelpFrame.Size = New System.Drawing.Size(197, 43)
        Me.picHelpFrame.TabIndex = 64
        '
        'cmdSubHelp
        '
        Me.cmdSubHelp.Location = New System.Drawing.Point(139, 6)
        Me.cmdSubHelp.Name = "cmdSubHelp"
        Me.cmdSubHelp.Size = New System.Drawing.Size(50, 30)
        Me.cmdSubHelp.TabIndex = 2
        Me.cmdSubHelp.Text = "Button1"
        Me.cmdSubHelp.UseVisualStyleBackColor = True
        '
        'lblOnePtHelp
        '
        Me.lblOnePtHelp.Location = New System.Drawing.Point(6, 12)
        Me.lblOnePtHelp.Name = "lblOnePtHelp"
        Me.lblOnePtHelp.Size = New System.Drawing.Size(71, 12)
        Me.lblOnePtHelp.TabIndex = 0
        Me.lblOnePtHelp.Text = "lblOnePtHelp"
        '
        'frmMX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(433, 376)
        Me.Controls.Add(Me.picHelpFrame)
        Me.Controls.Add(Me.fraTool)
        Me.Controls.Add(Me.sbrMX)
        Me.Controls.Add(Me.Dgrid)
        Me.Controls.Add(Me.lblMsg)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(170, 111)
        Me.Name = "frmMX"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Form1"
        Me.fraSort.ResumeLayout(False)
        Me.fraSort.PerformLayout()
        CType(Me.Dgrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbrMX.ResumeLayout(False)
        Me.sbrMX.PerformLayout()
        Me.fraTool.ResumeLayout(False)
        Me.picHelpFrame.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Dgrid As DataGrid205.DataGrid205
    Friend WithEvents sbrMX As System.Windows.Forms.StatusStrip
    Friend WithEvents SS_DataQ As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SS_MaxDataQ As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SS_FileName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents fraTool As System.Windows.Forms.Panel
    Public WithEvents fraSort As System.Windows.Forms.GroupBox
    Public WithEvents _optSort_0 As System.Windows.Forms.RadioButton
    Public WithEvents _optSort_2 As System.Windows.Forms.RadioButton
    Public WithEvents _optSort_1 As System.Windows.Forms.RadioButton
    Friend WithEvents picHelpFrame As System.Windows.Forms.Panel
    Friend WithEvents cmdSubHelp As System.Windows.Forms.Button
    Friend WithEvents lblOnePtHelp As System.Windows.Forms.Label
#End Region 
End Class
