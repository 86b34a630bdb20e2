' A data-entry dialog built around the grid Dgrid, with a button array cmdMxSel whose Tag values
' select the action. Finishing and cancelling both close the form with DialogResult OK, so callers
' must read mdlMX.MxCancelF to tell them apart. When mdlMX.MxWorkF is 0, finishing first checks
' the current cell with mdlMX.CheckMxData, and cancelling asks for confirmation if MxChngF is set.
' Every exit sets FormCloseFlag before DialogResult, so FormClosing lets the close through instead
' of turning it into a cancel again. The F1, Esc and window-close actions are routed through the
' same handlers as the buttons.
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

Friend Class frmMX
    Inherits System.Windows.Forms.Form

    'スクロール制御
    Dim scrlF As Boolean

    Public MxChngF As Boolean = False       'データが変更されたことを示すフラグ
    Public MxFileChngF As Boolean = False   '選択により元と異なるファイルを選んだフラグ
    Public MxWorkSelF As Short              '処理選択フラグ
    Public MxSelOkNm As Short = 0           '完了ボタンの番号
    Public MxSelCancelNm As Short = 1       'データ取り消しフラグ
    Friend cmdMxSel() As Button                '処理選択ボタン
    Public MxHelpFile As String          'ヘルプファイル名（フルパス）
    Public MxHelpID As Integer = -1            'ヘルプID
    ''' <summary>
    ''' Set just before DialogResult is assigned, so the FormClosing that follows passes straight
    ''' through.
    ''' </summary>
    Dim FormCloseFlag As Boolean = False


    Private Sub frmMX_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Me.KeyPreview = True

        ' Each time the form is activated with MxWorkF at 0, it puts the grid back into edit mode.
        If mdlMX.MxWorkF = 0 Then
            EditRestart()
        End If
    End Sub

    Private Sub frmMX_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        mdlMX.MxFormResize(Me)
    End Sub

    Private Sub frmMX_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode, shift As Short
        KeyCode = e.KeyCode
        ' Modifier flags sit above the low 16 bits, so Shift (&H10000) yields 1 and Ctrl (&H20000)
        ' yields 2.
        shift = e.KeyData \ &H10000

        Select Case KeyCode
            Case System.Windows.Forms.Keys.F1           ''Ｆ１キー（ヘルプ）
                e.Handled = True
                cmdSubHelp_Click(cmdSubHelp, New System.EventArgs())

            Case System.Windows.Forms.Keys.Escape       ''ESCキー
                e.Handled = True
                ' Esc uses the cancel button's path, so the unsaved-change prompt still applies.
                cmdMxSel_Click(cmdMxSel(MxSelCancelNm), New System.EventArgs())

            Case Else
        End Select
    End Sub

    Private Sub frmMX_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason

        '閉じる処理が起動元でされる場合処理しない
        If FormCloseFlag = True Then
            Exit Sub
        End If

        ' A user close is cancelled and replayed as the cancel button. That path sets
        ' FormCloseFlag, so the next FormClosing is not intercepted.
        If UnloadMode = CloseReason.UserClosing Then
            e.Cancel = True
            cmdMxSel_Click(cmdMxSel(MxSelCancelNm), New System.EventArgs())
        End If

    End Sub

    '******************************************************************************
    '   プロシージャ     :  cmdMxSel_Click
    '   機能             :  保存処理実行ボタンのクリックイベント
    '   返り値           :  なし
    '   機能説明         :  保存処理を実行する
    '******************************************************************************
    Public Sub cmdMxSel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The button's Tag must hold MxSelOkNm, MxSelCancelNm or a work number for
        ' mdlMX.MxWorkPrcs.
        Dim Index As Integer = eventSender.tag

        Select Case Index
            'データ変更確認
            Case MxSelOkNm             '完了
                End_prcs()
            Case MxSelCancelNm          '取消
                If mdlMX.MxWorkF = 0 Then
                    ' A result of 0 means the cancel goes ahead. Any other answer returns the user
                    ' to editing.
                    If CancelSelect() = 0 Then
                        MxCancel_Prcs()
                    Else
                        '画面遷移元に戻す場合
                        EditRestart()
                    End If
                Else
                    MxCancel_Prcs()
                End If
            ' Work numbers other than finish and cancel are passed to mdlMX, and then editing
            ' resumes.
            Case Else   '１,２：項目追加
                mdlMX.MxWorkPrcs(Index)
                EditRestart()
        End Select

    End Sub

    Private Sub cmdSubHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubHelp.Click
        Beep()
        ' A negative MxHelpID opens the help file without a topic. Otherwise the help opens at
        ' that ID.
        If MxHelpID < 0 Then
            mdlHtmlHelp.ShowHhelp(Handle.ToInt32(), MxHelpFile)
        Else
            mdlHtmlHelp.ShowHhelpCT(Handle.ToInt32(), MxHelpFile, MxHelpID)
        End If
        ' Returns focus to the grid when mdlHtmlHelp reports that help did not take it.
        If mdlHtmlHelp.HelpNonFocusF Then
            Dgrid.Focus()
        End If
    End Sub

    Private Sub End_prcs()
        If mdlMX.MxWorkF = 0 Then
            With Dgrid
                ' Grid indices are mapped to data coordinates before the check.
                Dim dgx As Integer = .GetDataX(.CurrentCell.ColumnIndex)
                Dim dgy As Integer = .GetDataY(.CurrentCell.RowIndex)
                Dim DgData As String = RTrim(.CurrentCell.Value)

                ' A result of 1 keeps the form open for correction, and 2 ends it as a cancel. Any
                ' other value, 0 included, completes the entry.
                Select Case mdlMX.CheckMxData(DgData, dgx, dgy)
                    Case 1
                        EditRestart()
                    Case 2
                        'キャンセルになった時の対応
                        MxCancel_Prcs()
                    Case Else
                        mdlMX.MxCancelF = False

                        FormCloseFlag = True
                        Me.DialogResult = DialogResult.OK
                End Select
            End With
        Else
            ' When MxWorkF is not 0, the form closes without checking the cell.
            mdlMX.MxCancelF = False

            FormCloseFlag = True
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    'キャンセルになった時の対応
    Public Sub MxCancel_Prcs()
        mdlMX.MxCancelF = True
        FormCloseFlag = True
        ' A cancel still returns OK, and MxCancelF carries the outcome.
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Function CancelSelect() As Integer
        'キャンセルになった時の対応
        If MxChngF = True Then
            CancelSelect = LP205V.frmMSG.MsgYesNo("変更したデータを保存せずに作業を中止てもよろしいですか。", "作業中止", Me, 0, 0, 0)
        Else
            CancelSelect = 0
        End If
    End Function
    Private Sub EditRestart()
        With Dgrid
            .Focus()
            ' The argument True selects the cell's existing text when editing starts.
            .BeginEdit(True)
        End With
    End Sub

    Public Sub DspDataQ(ByVal DataQ As Integer)
        sbrMX.Items.Item("SS_DataQ").Text = "  登録済数 : " & DataQ & "  "
    End Sub

    Private Sub Dgrid_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dgrid.CellEnter
        sender.cellEnter205(e)

        With Dgrid
            ' The IME mode follows the data column the cell maps to.
            .ImeMode = mdlMX.GetIME(.GetDataX(e.ColumnIndex))

            If .AllowUserToAddRows Then
                ' Entering a blank new row numbers it by its 1-based position. For example,
                ' entering row index 4 writes 5 to the first column and shows 5 as the count.
                If e.RowIndex >= .DataCount Then
                    If VB.RTrim(.Item(0, e.RowIndex).Value) = "" Then
                        .Item(0, e.RowIndex).Value = e.RowIndex + 1
                        DspDataQ(e.RowIndex + 1)
                    End If
                End If
            End If

        End With

    End Sub

    Private Sub Dgrid_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dgrid.CellLeave
        Dim dg As Object
        dg = sender
        dg.cellleave205(e)

        ' The flag is raised when the edited text differs from the stored value. Nothing in this
        ' form clears it.
        If (dg.CurrentCell.editedformattedvalue <> dg.CurrentCell.Value) Then
            MxChngF = True
        End If
        dg = Nothing
    End Sub

    Private Sub Dgrid_CheckInData(ByRef InData As String, ByVal DataX As Integer, ByVal DataY As Integer, ByRef Result As Integer) Handles Dgrid.CheckInData
        Dim rslt As Short

        rslt = mdlMX.CheckMxData(InData, DataX, DataY)

        ' Result 2 also closes the form as a cancel. In both branches the result is passed back to
        ' the grid.
        If rslt = 2 Then
            MxCancel_Prcs()
            Result = rslt
        Else
            Result = rslt

        End If

    End Sub

    Private Sub Dgrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dgrid.DoubleClick
        ' Double-click acts as finish only when MxWorkF is 1.
        If mdlMX.MxWorkF = 1 Then
            cmdMxSel_Click(cmdMxSel(MxSelOkNm), New System.EventArgs())
        End If
    End Sub

    Private Sub Dgrid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Dgrid.ColumnWidthChanged
        ' A column dragged to within 3 pixels of its minimum becomes read-only, so with a minimum
        ' of 5, a width of 8 locks it. Widening makes the column editable again only if its index
        ' is at or past FixedColCount.
        If (e.Column.Width <= e.Column.MinimumWidth + 3) Then
            e.Column.ReadOnly = True
        ElseIf e.Column.Index > Dgrid.FixedColCount - 1 Then
            e.Column.ReadOnly = False
        End If
    End Sub

    Private Sub Dgrid_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dgrid.CellClick
    End Sub

    Private Sub SetCellBackColor(ByVal Grid As DataGrid205.DataGrid205, ByVal ColumnIndex As Integer, ByVal RowIndex As Integer, ByVal BackColor As Color, ByVal flag As Boolean)
    End Sub

End Class
