<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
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
    Public WithEvents fraZoom As System.Windows.Forms.GroupBox
    Public cdlSETOpen As System.Windows.Forms.OpenFileDialog
    Public cdlSETSave As System.Windows.Forms.SaveFileDialog
    Public cdlSETFont As System.Windows.Forms.FontDialog
    Public cdlSETColor As System.Windows.Forms.ColorDialog
    Public cdlSETPrint As System.Windows.Forms.PrintDialog
    Public WithEvents cmdFldALL As System.Windows.Forms.Button
    Public WithEvents picSclDummy As System.Windows.Forms.PictureBox
    Public WithEvents picSclH As System.Windows.Forms.PictureBox
    Public WithEvents picSclV As System.Windows.Forms.PictureBox
    Public WithEvents picLblBack As System.Windows.Forms.PictureBox
    Public WithEvents hscPrv As System.Windows.Forms.HScrollBar
    Public WithEvents vscPrv As System.Windows.Forms.VScrollBar
    Public WithEvents cmdStat As System.Windows.Forms.Button
    Public WithEvents picStat As System.Windows.Forms.Panel
    Public WithEvents picTool As System.Windows.Forms.Panel
    Public WithEvents picPreView As System.Windows.Forms.Panel
    Public WithEvents lblWork As System.Windows.Forms.Label
    Public WithEvents lblWork2 As System.Windows.Forms.Label
    Friend WithEvents picLabel As System.Windows.Forms.PictureBox
    Friend WithEvents udZoom As System.Windows.Forms.NumericUpDown
    Friend WithEvents stsPrintQ As System.Windows.Forms.StatusStrip
    Friend WithEvents cmdSbr As System.Windows.Forms.Button
    Friend WithEvents lblZoom As System.Windows.Forms.Label
    Friend WithEvents fraStat2 As System.Windows.Forms.Panel
    Friend WithEvents tlsSel As System.Windows.Forms.ToolStrip
    Friend WithEvents trbZoom As System.Windows.Forms.TrackBar
    Friend WithEvents picZoomImage As System.Windows.Forms.PictureBox
    Friend WithEvents cmdUndo As System.Windows.Forms.Button
    Friend WithEvents cmdRedo As System.Windows.Forms.Button
    Friend WithEvents pnlUpFrame As System.Windows.Forms.Panel
    Friend WithEvents picInfo As System.Windows.Forms.PictureBox
    Friend WithEvents lblCsrPos As System.Windows.Forms.Label
#End Region

    Private TlbSetFlag As Boolean
    Public Const MaxTlbBtn As Integer = 6
    Public TlbBtn() As System.Windows.Forms.ToolStripButton
    Public TlbLbl As System.Windows.Forms.ToolStripLabel
    Private BtnSetFlag As Boolean
    Private Const cmdBtnQ As Integer = 4
    Friend cmdSel() As System.Windows.Forms.Button
    Friend lblFldNm2() As System.Windows.Forms.Label
    Private InitializedFlag As Boolean
    Private noResizeFlag As Boolean
    Private KpZoomValue As Single
    Private LineDrawF As Short
    Private LineDrawPos As Integer
    Private LineFstX As Single
    Private LineFstY As Single
    Private Const NewFrameX As Single = 53.0F
    Private Const NewFrameY As Single = 27.0F
    Public MenuSel As Short
    Public MenuQ As Short
    Private MenuName() As String
    Private SelBtnQ As Short
    Private KpControl As System.Windows.Forms.Control
    Public LabelRatio As Single
    Private CsrLineOnF As Boolean
    Private csrX As Single
    Private csrY As Single
    Private NowFldX As Single
    Private NowFldY As Single
    Private HoldFldNm As Short
    Private NowFldNm As Short
    Public FldAllOnFlag As Short
    Private NoZoomF As Boolean
    Private ZoomMode As Short
    Private ZoomChangeF As Short
    Private Const ZoomRatioUnit As Double = 0.1
    Private Const ZoomRatioBdr As Short = 3
    Private Const ZoomRatioBdr2 As Short = 5
    Private Const ZoomSldRatio As Double = 0.1
    Private Const ZoomSldRatioBdr As Short = 20
    Public Const TssLabelQ As Integer = 10
    Public TssLabel(TssLabelQ - 1) As System.Windows.Forms.ToolStripStatusLabel
    Public TssLabelCsrPos As System.Windows.Forms.ToolStripStatusLabel
    Private KpSortMode As Short
    Private RegName As String
    Private PrdtRegNm As Short
    Private KpRatio As Single
    Private KpScrlX As Integer
    Private KpScrlY As Integer
    Private Font205 As BaseLib205.FontStrct
    Private Color205 As BaseLib205.ColorStrct
End Class
