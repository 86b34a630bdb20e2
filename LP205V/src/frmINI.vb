''' <summary>
''' Shows a modal settings-file input sheet and reports whether the user registered or cancelled.
''' MxRgst opens the form with ShowDialog and turns CancelFlag into its return value. The OK handler
''' and the cancel handler are the two places that set that flag before the dialog closes. The grid
''' handlers pass cell enter and leave events on to the grid itself, and they turn CheckIniData's
''' code into a 0 or 1 result.
''' </summary>
Friend Class frmINI
    Inherits System.Windows.Forms.Form
	Dim scrlF As Boolean
	Dim CDLf As Short
	Dim InitFlag As Boolean = False
	Dim CancelFlag As Boolean = False
	Public EscOnFlag As Boolean
    '************************************************************************************************
    '*  処理説明    :   設定ﾌｧｲﾙ入力シートのメイン関数(入力ルーチンを呼び出す)
    '************************************************************************************************
    Public Function MxRgst() As Short
        ' CancelFlag is set before the dialog opens, so any close other than a successful OK makes
        ' MxRgst return -1. That includes the window's close box.
        CancelFlag = True
        EscOnFlag = False
        Me.ShowDialog()
        ' Returns -1 for cancelled and 0 for registered.
        If CancelFlag = True Then Return -1
        Return 0
    End Function
    Friend ChkData() As CheckBox	'チェックボックスｺﾝﾄﾛｰﾙを入れる配列
    Friend lblData() As Label		'ラベルコントロールを入れる配列
    Friend txtData() As MaskedTextBox		'テキストボックスコントロールを入れる配列
    Friend cboData() As ComboBox    'コンボボックスコントロールを入れる配列
    '************************************************************************************************
    '*  処理説明    :   登録ボタンクリック時の処理
    '************************************************************************************************
    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim Index As Short
        ' A True result from CheckIniDataAll leaves the dialog open with CancelFlag still True.
        ' Index is passed ByRef so the call can fill it.
        If CheckIniDataAll(Index) Then
            Exit Sub
        End If
        CancelFlag = False
        ' DialogResult ends the modal ShowDialog call in MxRgst, which then reads CancelFlag (Mono
        ' enables the other forms again only then, not after Hide).
        Me.DialogResult = DialogResult.OK
    End Sub
    '************************************************************************************************
    '*  処理説明    :   中止の場合の処理
    '************************************************************************************************
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' After Close ends ShowDialog, MxRgst sees True here and returns -1.
        CancelFlag = True
        Me.Close()
    End Sub
    Private Sub frmINI_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ' With KeyPreview on, the form receives key events before the focused control does.
        KeyPreview = True
    End Sub
    '************************************************************************************************
    '*  処理説明    :   一覧ボタンクリック時の呼び出し先処理
    '************************************************************************************************
    Private Sub cmdList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdList.Click

    End Sub
#Region "Dgrid処理"
    Private Sub Dgrid_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' This is a late-bound call, so sender must expose cellEnter205 at run time.
        sender.cellEnter205(e)
    End Sub
    Private Sub Dgrid_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        sender.cellleave205(e)
    End Sub
    Private Sub Dgrid_CheckInData(ByRef InData As String, ByVal DataX As Integer, ByVal DataY As Integer, ByRef Result As Integer)
        Dim h As Short
        h = CheckIniData(InData, DataX, DataY)
        ' Any nonzero code maps to 1, so h = 3 gives Result = 1, and only h = 0 gives Result = 0.
        If h = 0 Then Result = 0 Else Result = 1
    End Sub
#End Region

End Class
