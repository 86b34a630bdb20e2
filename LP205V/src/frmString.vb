' Declares the controls of a settings window and holds its working state. The controls are grouped
' into font, Bc, string, line and image boxes, with pickers, up-down boxes, and dialogs for
' choosing colors and files. The constructor builds the controls through InitializeComponent, and
' Dispose releases the components container before the base form. Below the controls are fixed
' ranges for font size, width ratio, bar size, pitch, line-font spacing and OCR size, plus flags,
' button arrays and saved text-box geometry. Option Strict is off, so the class may use implicit
' narrowing and late binding.
Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmString
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
	''' <summary>
	''' Every control field below stays Nothing until it is assigned, so no code that touches a
	''' control should run before this constructor has called InitializeComponent.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Owned objects are released only when Disposing is True, which is an explicit Dispose
		' call; during finalization they may already have been collected.
		If Disposing Then
			' components can be Nothing when no container component was created, so the check
			' prevents a NullReferenceException.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base form is disposed on both paths and after the container, so this call must stay
		' last.
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' The tooltip is declared without WithEvents, so no Handles clause can bind to it.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' WithEvents lets Handles clauses attach to these controls, and assigning a new control to the
	''' field moves those handlers to it.
	''' </summary>
	Public WithEvents _cmdPathName_1 As System.Windows.Forms.Button
	Public WithEvents _cmdPathName_0 As System.Windows.Forms.Button
	Public WithEvents lblImageMsg As System.Windows.Forms.Label
	Public WithEvents lblImageRot As System.Windows.Forms.Label
	Public WithEvents lblImageX As System.Windows.Forms.Label
	Public WithEvents lblImageY As System.Windows.Forms.Label
	Public WithEvents fraImage As System.Windows.Forms.GroupBox
	''' <summary>
	''' The color dialog has no WithEvents, so it is used only through direct calls.
	''' </summary>
	Public cdlColor As System.Windows.Forms.ColorDialog
	Public WithEvents cmdColBox2 As System.Windows.Forms.Button
	Public WithEvents picColBoxHead2 As System.Windows.Forms.Panel
	Public WithEvents lblLineMsg As System.Windows.Forms.Label
	Public WithEvents lblColBox2 As System.Windows.Forms.Label
	Public WithEvents lblLineType As System.Windows.Forms.Label
	Public WithEvents lblLineWidth As System.Windows.Forms.Label
	Public WithEvents lblLineY As System.Windows.Forms.Label
	Public WithEvents lblLineX As System.Windows.Forms.Label
	Public WithEvents fraLine As System.Windows.Forms.GroupBox
	Public WithEvents txtString As System.Windows.Forms.TextBox
	Public WithEvents cmdVar As System.Windows.Forms.Button
	Public WithEvents chkVar As System.Windows.Forms.CheckBox
	Public WithEvents txtStrLen As System.Windows.Forms.TextBox
	Public WithEvents lblString As System.Windows.Forms.Label
	Public WithEvents lblStrPos As System.Windows.Forms.Label
	Public WithEvents lblStrLen As System.Windows.Forms.Label
	Public WithEvents fraString As System.Windows.Forms.GroupBox
	Public WithEvents chkFontUL As System.Windows.Forms.CheckBox
	Public WithEvents chkFontST As System.Windows.Forms.CheckBox
	Public WithEvents cmdColBox As System.Windows.Forms.Button
	Public WithEvents picColBoxHead As System.Windows.Forms.Panel
	Public WithEvents lblBcName As System.Windows.Forms.Label
	Public WithEvents lblBarRatio As System.Windows.Forms.Label
	Public WithEvents lblBarHeight As System.Windows.Forms.Label
	Public WithEvents lblBarWidth As System.Windows.Forms.Label
	Public WithEvents lblFontRot As System.Windows.Forms.Label
	Public WithEvents lblFontWdRatio As System.Windows.Forms.Label
	Public WithEvents lblFontStyle As System.Windows.Forms.Label
	Public WithEvents lblFontSize As System.Windows.Forms.Label
	Public WithEvents lblColBox As System.Windows.Forms.Label
	Public WithEvents lblFontName As System.Windows.Forms.Label
	Public WithEvents fraFont As System.Windows.Forms.GroupBox
	Public WithEvents _cmdSel_2 As System.Windows.Forms.Button
	Public WithEvents _cmdSel_1 As System.Windows.Forms.Button
	Public WithEvents _cmdSel_0 As System.Windows.Forms.Button
	''' <summary>
	''' These Friend controls are reachable only inside the assembly, unlike the Public ones above.
	''' </summary>
	Friend WithEvents udImageY2 As System.Windows.Forms.NumericUpDown
	Friend WithEvents udImageX2 As System.Windows.Forms.NumericUpDown
	Friend WithEvents udLineWidth2 As System.Windows.Forms.NumericUpDown
	Friend WithEvents udLineY2 As System.Windows.Forms.NumericUpDown
	Friend WithEvents udLineX2 As System.Windows.Forms.NumericUpDown
	Friend WithEvents cdlOpenFile As System.Windows.Forms.OpenFileDialog
	Friend WithEvents cboStrPos As FlatCombo.FlatComboBox
	Friend WithEvents cboFontStyle As FlatCombo.FlatComboBox
	Friend WithEvents cboFontName As FlatCombo.FlatComboBox
	Friend WithEvents cboFontRot As FlatCombo.FlatComboBox
	Friend WithEvents cboFontSize As FlatCombo.FlatComboBox
	Friend WithEvents cboFontWdRatio As FlatCombo.FlatComboBox
	Friend WithEvents cboBcName As FlatCombo.FlatComboBox
	Friend WithEvents cboImageRot As FlatCombo.FlatComboBox
	Friend WithEvents cboLineType As FlatCombo.FlatComboBox
	Friend WithEvents cboBarRatio As FlatCombo.FlatComboBox
	Friend WithEvents cboBarHeight As FlatCombo.FlatComboBox
	Friend WithEvents cboBarWidth As FlatCombo.FlatComboBox
	Friend WithEvents chkVtFont As System.Windows.Forms.CheckBox
	Friend WithEvents lblFontPitch As System.Windows.Forms.Label
	Friend WithEvents udFontPitch As System.Windows.Forms.NumericUpDown
	Friend WithEvents fraBC As System.Windows.Forms.GroupBox
	Friend WithEvents cboBcRot As FlatCombo.FlatComboBox
	Friend WithEvents lblLfWidth As System.Windows.Forms.Label
	Friend WithEvents udLfWidth As System.Windows.Forms.NumericUpDown
	Friend WithEvents lblImageNameT As System.Windows.Forms.Label
	Friend WithEvents lblImageName As System.Windows.Forms.Label
	Friend WithEvents cboAtrbt As System.Windows.Forms.ComboBox
	Friend WithEvents cmdBcXtra As System.Windows.Forms.Button
	Friend WithEvents fraBC2 As System.Windows.Forms.GroupBox
	Friend WithEvents cmdBcRet As System.Windows.Forms.Button
	Friend WithEvents cboStopChar As FlatCombo.FlatComboBox
	Friend WithEvents cboStartChar As FlatCombo.FlatComboBox
	Friend WithEvents cboCdType As FlatCombo.FlatComboBox
	Friend WithEvents udOcrHeight As System.Windows.Forms.NumericUpDown
	Friend WithEvents udOcrWidth As System.Windows.Forms.NumericUpDown
#End Region

	'UPGRADE_NOTE: frmString は Form テンプレートを使用するように更新されました。

	Private InitializedFlag As Boolean = False
	''' <summary>
	''' Equals the count of _cmdSel_ buttons declared above (_0 to _2), so the two must change
	''' together.
	''' </summary>
	Private Const SelBtnQ As Short = 3
	Private Const StrWdwBtnQ As Integer = 2
	Public SelNm As Short
	Public ValueChangeF As Boolean
	Private FormHeight As Integer
	Private BoxCol() As Integer '色ボックスの色
	Private NowBcolNm As Short '表示中の色名称ＩＤ
	Private picColF As Short
	Private Const ColBoxXq As Short = 9
	Private Const ColBoxYq As Short = 8
	''' <summary>
	''' ColBoxXq times ColBoxYq gives 9 × 8 = 72 color boxes, so if either dimension changes this
	''' total must change with it.
	''' </summary>
	Private Const ColBoxQ As Integer = 72
	Private Const FormBackCol As Integer = &HE0E0D0 '背景色
	Private Const CmdBtnCol As Integer = &HC0C0A0 'コマンドボタンの色
	Private Const MaxFontSize As Short = 1000
	Private Const MinFontSize As Short = 1
	Private Const MaxFontWdRatio As Short = 5
	''' <summary>
	''' The minimum is Double while the maximum is Short, and comparisons widen both to Double, so
	''' the range works as 0.1 to 5.
	''' </summary>
	Private Const MinFontWdRatio As Double = 0.1
	Private Const MaxBarWidth As Short = 10
	''' <summary>
	''' As with the width ratio, a Double minimum of 0.1 pairs with a Short maximum of 10.
	''' </summary>
	Private Const MinBarWidth As Double = 0.1
	Private Const MaxBarHeight As Short = 100
	Private Const MinBarHeight As Short = 1
	Private Const MaxFontPitch As Single = 50
	''' <summary>
	''' The pitch range crosses zero (-20 to 50), so negative values are allowed.
	''' </summary>
	Private Const MinFontPitch As Single = -20
	Private Const MaxLfInt As Single = 50 'ラインフォント間隔
	''' <summary>
	''' The line-font spacing uses the same -20 to 50 span as the pitch.
	''' </summary>
	Private Const MinLfInt As Single = -20
	Private Const MaxOcrSize As Single = 100
	''' <summary>
	''' The OCR size range includes zero, giving 0 to 100.
	''' </summary>
	Private Const MinOcrSize As Single = 0
	Private EscOnFlag As Boolean
	''' <summary>
	''' These arrays have no bounds, so they are Nothing until ReDim or an assignment gives them
	''' elements.
	''' </summary>
	Private cmdSel() As System.Windows.Forms.Button '選択されたボタンの配列
	Private cmdPathName() As System.Windows.Forms.Button
	Private cmdTextWdw() As System.Windows.Forms.Button
	Private KeepTextBoxTop As Integer 'カレントテキストボックスの前の状態
	Private KeepTextBoxHeight As Integer 'カレントテキストボックスの前の状態（高さ）
	Private TextWdwSetF As Boolean 'テキストボックスを調整範囲におさめたらTrue
	Private Font205 As BaseLib205.FontStrct
	Private Color205 As BaseLib205.ColorStrct
	''' <summary>
	''' The flag starts False, so the image up-down boxes are not skipped until code sets it.
	''' </summary>
	Private udImageSkipF As Boolean = False
	''' <summary>
	''' The reference stays Nothing until a frmTextWdw instance is assigned to it.
	''' </summary>
	Private ObjTextWdw As frmTextWdw
End Class
