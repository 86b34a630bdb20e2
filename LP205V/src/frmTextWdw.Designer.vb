<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTextWdw
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txtStringBox = New System.Windows.Forms.TextBox()
        Me.udFontSize = New System.Windows.Forms.NumericUpDown()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.cmdSbox = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.udFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtStringBox
        '
        Me.txtStringBox.Location = New System.Drawing.Point(12, 72)
        Me.txtStringBox.Multiline = True
        Me.txtStringBox.Name = "txtStringBox"
        Me.txtStringBox.Size = New System.Drawing.Size(187, 154)
        Me.txtStringBox.TabIndex = 1
        '
        'udFontSize
        '
        Me.udFontSize.Location = New System.Drawing.Point(71, 232)
        Me.udFontSize.Name = "udFontSize"
        Me.udFontSize.Size = New System.Drawing.Size(44, 19)
        Me.udFontSize.TabIndex = 2
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Location = New System.Drawing.Point(7, 232)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(58, 12)
        Me.lblFontSize.TabIndex = 3
        Me.lblFontSize.Text = "文字サイズ"
        '
        'cmdSbox
        '
        Me.cmdSbox.Location = New System.Drawing.Point(138, 232)
        Me.cmdSbox.Name = "cmdSbox"
        Me.cmdSbox.Size = New System.Drawing.Size(48, 24)
        Me.cmdSbox.TabIndex = 4
        Me.cmdSbox.Text = "固定BOX"
        Me.cmdSbox.UseVisualStyleBackColor = True
        '
        'frmTextWdw
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 263)
        Me.Controls.Add(Me.cmdSbox)
        Me.Controls.Add(Me.lblFontSize)
        Me.Controls.Add(Me.udFontSize)
        Me.Controls.Add(Me.txtStringBox)
        Me.Name = "frmTextWdw"
        Me.Text = "Form1"
        CType(Me.udFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtStringBox As System.Windows.Forms.TextBox
    Friend WithEvents udFontSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents cmdSbox As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
