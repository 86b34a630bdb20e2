' Runs one shared list dialog (frmLIST) that shows registered records in a grid so the user can
' pick one and choose to print, register, delete, move or exit. ListRgst, ListRsv and ListSlct
' each set a layout mode in ListMenuF, copy the caller's sizes into MX through MxDefine, lay out
' the form through MxInit, and then show it modally. After the dialog closes they read ListCancelF
' and ListMenuSel to decide what to return. FormOnF carries over between passes so that a re-shown
' or nested list reuses the grid already loaded. ExMsgF lets ListMove2 keep its own prompt in
' place while MxInit runs.
Option Strict Off
Option Explicit On

Module mdlLIST
    ''' <summary>
    ''' Copied in by SetFont; if it is still uninitialized when a list opens, SetCtrlFont replaces
    ''' it with Font205Default.
    ''' </summary>
    Private Font205 As BaseLib205.FontStrct
    ''' <summary>
    ''' Copied in by SetColor; if it is still uninitialized, SetCtrlColor replaces it with
    ''' Color205Default.
    ''' </summary>
    Private Color205 As BaseLib205.ColorStrct
    ''' <summary>
    ''' Set True before every ShowDialog; if it is still True afterward, the callers treat the
    ''' dialog as cancelled.
    ''' </summary>
    Public ListCancelF As Boolean
    ''' <summary>
    ''' Layout mode read by MxInit: 0 gives OK/Cancel, 2 gives print/delete/exit, and any other
    ''' nonzero value gives the five-button label menu.
    ''' </summary>
    Public ListMenuF As Short

    ''' <summary>
    ''' Number of menu buttons (indices 0 to 4); index 4 is always the exit button and Cancel
    ''' button.
    ''' </summary>
    Public Const ListMenuQ As Short = 5
    ''' <summary>
    ''' Reset to 1 before each dialog and read afterward by ListRgst and ListRsv to pick the action.
    ''' </summary>
    Public ListMenuSel As Short
    Public ListLblSelF As Boolean
    ''' <summary>
    ''' Cleared by ListSlct before showing; if the dialog is cancelled while this is set, ListSlct
    ''' returns 0 instead of -1.
    ''' </summary>
    Public LblGrpSelF As Boolean

    ''' <summary>
    ''' Grid geometry for the current list, filled by MxDefine and read by MxInit and DspDataQ.
    ''' </summary>
    Private MX As MxStrct

    Const CRtoXY As Short = 0
    Const XYtoCR As Short = 1

    ''' <summary>
    ''' True once a choice has been read and the grid holds data; while True, MxInit and the callers
    ''' skip rebuilding and reloading the grid.
    ''' </summary>
    Dim FormOnF As Boolean
    ''' <summary>
    ''' True while ListMove2 has placed a move prompt in lblMsg, so MxInit leaves the label text
    ''' alone.
    ''' </summary>
    Dim ExMsgF As Boolean

    ''' <summary>
    ''' ItSpc and ItName have ItemQ+1 entries with index 0 for the row-number column; LineName has
    ''' one entry per record.
    ''' </summary>
    Public Structure MxStrct
        Dim FileName As String '帳票の主キーファイル名
        Dim DataName As String '帳票データ名 ＊最大31文字＊その後[.dat]を付加
        Dim MaxDataQ As Short '帳票最大数
        Dim DataQ As Short  '帳票登録数
        Dim DspLinQ As Short '１ページ中の表示行数
        Dim ItemQ As Short   '帳票データの項目数
        Dim ItSpc() As Short  '項目領域の表示幅
        Dim ItName() As String    '項目帳票名称（数=項目+1）
        Dim LineName() As String  '行帳票名称（数=帳票数）
        Dim MainKey As Short  '帳票主キー  1～
        Dim SortF As Short    'ソート（昇順＝１）
        Dim DelChr As String  '削除文字データ
    End Structure

    Public Sub SetFont(ByVal FT As BaseLib205.FontStrct)
        Font205 = FT
    End Sub

    Public Sub SetColor(ByVal CS As BaseLib205.ColorStrct)
        Color205 = CS
    End Sub

    ''' <summary>
    ''' Keeps re-showing IdList until the user cancels or chooses with the print button or a
    ''' double-click. Delete (3) and exit (4) loop back and show the list again. Returns -1 or 0 for
    ''' cancel and 1 or 2 for a choice, and returns 0 as soon as ID.regQ drops below 1.
    ''' </summary>
    Public Function LblSel(ByRef FmFile As String, ByRef PrFile As String, ByRef ID As IdStrct, ByRef Bfr() As Byte, ByRef Smode As Short, ByRef RegNm As Short) As Short
        Dim rAns As Short
        Dim okF As Boolean = False
        Dim ans As Short

        Do
            ans = IdList(ID, Bfr, "ラベルデータ選択", RegNm, Smode)
            Select Case ans
                Case -1, 0 'キャンセル
                    okF = True
                Case 1, 2 '印刷ボタン(=1) or Ｗｸﾘｯｸ(=2)
                    okF = True
                Case 3 '削除ボタン(=3)
                    Call RegDataDel(FmFile, ID, Bfr, RegNm)
                    ' Once the last data item is deleted, the print file PrFile is removed too.
                    If ID.dtQ = 0 Then Kill(PrFile)
                Case 4 '終了ボタン(=4)
                    rAns = IdWrite(ID, Bfr)
            End Select
            ' Checked after every outcome, so an empty register ends the loop with 0 even when a
            ' choice was just made.
            If ID.regQ < 1 Then ans = 0 : Exit Do
        Loop Until okF
        LblSel = ans
    End Function

    ''' <summary>
    ''' Returns -1 for cancel, 1 for label select, 2 for new registration, 3 for confirmed delete, 4
    ''' for a chosen move target, and 0 for exit. LstNm comes back as the selected record number.
    ''' For a move, ItemQ comes back holding the destination number set by ListMove2.
    ''' </summary>
    Public Function ListRgst(ByRef ttl As String, ByRef LstNm As Short, ByRef data(,) As String, ByRef DataQ As Short, ByRef MaxDataQ As Short, ByRef ItemQ As Short, ByRef ItSpc() As Short, ByRef ItName() As String, ByRef Smode As Short) As Short
        Dim ans As Short
        Dim rAns As Short
        Dim rMsg As String

        ' Runs only once; each jump back to L20 reuses the same MX.
        Call MxDefine(DataQ, MaxDataQ, ItemQ, ItSpc, ItName)

        With frmLIST
L20:
            ListMenuF = 3  '印刷／削除／ラベル設定選択モード
            ' The wait message is shown only for more than 500 records and only on passes that
            ' reload the grid.
            If DataQ > 500 And FormOnF = False Then
                Call frmMSG.MsgOn("お待ちください", ttl)
            End If
            Call MxInit(ttl, LstNm, Smode)
            If FormOnF = False Then Call .Dgrid.SetData(data, Nothing)
            If DataQ > 500 And FormOnF = False Then Call frmMSG.MsgOff()
            ListCancelF = True
            .GridFocusF = True
            CenterForm2(frmLIST, frmMain)
            Beep()
            ' Reset so that a dialog closed without changing the selection reads as the first
            ' button.
            ListMenuSel = 1
            .ShowDialog()
            Beep()
            If ListCancelF Then
                rAns = -1
                GoTo LExit
            End If
            Call GetSortMode(.optSort, Smode)
            ' The current row's record number goes into LstNm; MxInit clamps it to 1..MX.DataQ on
            ' the next pass.
            LstNm = CShort(.Dgrid.GetDataY(.Dgrid.CurrentCell.RowIndex))
            ' Makes the nested ListSlct in the move case, and any unmatched selection that loops
            ' back, reuse the loaded grid.
            FormOnF = True
            Select Case ListMenuSel
                Case 1 '印刷
                    rAns = 1
                    GoTo LExit
                Case 2 '新規登録
                    rAns = 2
                    GoTo LExit
                Case 3 '削除
                    .Show()
                    ' data is indexed (item, record) from zero, so the first item of record LstNm
                    ' is data(0, LstNm-1); for example, record 3 reads data(0, 2).
                    rMsg = "No." & Format(LstNm) & " " & "[" & data(0, LstNm - 1) & "]" _
                                            & " を削除します。" & Chr(13) & Chr(10) _
                                            & "よろしいですか？"
                    ' A reply of 0 is taken as yes; any other value re-shows the list.
                    ans = frmMSG.MsgYesNo(rMsg, ttl & "(削除)", frmLIST, 0, 0, 0)
                    .Hide()
                    If ans = 0 Then
                        rAns = 3
                        .Close()
                        GoTo LExit
                    Else
                        ' Cleared so that the pass at L20 reloads the grid from data.
                        FormOnF = False
                        GoTo L20
                    End If
                Case 4 'ラベル位置移動
                    ' ListMove2 returns 0 when a destination was picked and -1 when it was
                    ' cancelled.
                    ans = ListMove2(ttl, LstNm, data, DataQ, MaxDataQ, ItemQ, ItSpc, ItName) '移動指定選択
                    If ans = 0 Then
                        rAns = 4
                        GoTo LExit
                    Else
                        FormOnF = False
                        GoTo L20
                    End If
                Case 5
                    rAns = 0
                    GoTo LExit
            End Select
            ' Any other selection returns to L20 with FormOnF still True, so the dialog reappears
            ' without reloading.
            GoTo L20
LExit:
        End With

        ' Cleared on every exit so the next call rebuilds the grid.
        FormOnF = False
        ListRgst = rAns
    End Function

    ''' <summary>
    ''' Returns the selected record number, 1 at once when there is a single record, -1 for cancel,
    ''' or 0 for cancel while LblGrpSelF is set. It uses the OK/Cancel layout.
    ''' </summary>
    Public Function ListSlct(ByRef ttl As String, ByRef LstNm As Short, ByRef data(,) As String, ByRef DataQ As Short, ByRef MaxDataQ As Short, ByRef ItemQ As Short, ByRef ItSpc() As Short, ByRef ItName() As String, ByRef Smode As Short) As Short
        Dim ans As Short

        ' With one record, no dialog is shown and MxDefine is skipped.
        If DataQ = 1 Then ans = 1 : GoTo LExit

        With frmLIST
            If DataQ > 500 Then
                Call frmMSG.MsgOn("お待ちください。", "一覧データ準備中")
            End If
            ' Lets the wait message paint before the grid is filled.
            Application.DoEvents()
            ListMenuF = 0 'OK/Cancel選択モード

            ' When called from inside ListRgst, MX and the grid data are already loaded, so only
            ' the layout is redone.
            If FormOnF Then '２度目以降の場合は印刷選択ﾒﾆｭｰに戻る場合ここに来る
                Call MxInit(ttl, LstNm, Smode)
            Else
                Call MxDefine(DataQ, MaxDataQ, ItemQ, ItSpc, ItName) 'Mx部分を定義
                Call MxInit(ttl, LstNm, Smode)
                Call .Dgrid.SetData(data, Nothing)
            End If

            LblGrpSelF = False
            ListCancelF = True

            CenterForm2(frmLIST, frmMain)

            If DataQ > 500 Then
                Call frmMSG.MsgOff()
            End If
            Beep()
            .ShowDialog()
            Beep()
            If ListCancelF Then
                If LblGrpSelF Then
                    ans = 0
                Else
                    ans = -1
                End If
            Else
                Call GetSortMode(frmLIST.optSort, Smode)
                ' GetDataY's result is converted to Short implicitly because Option Strict is Off.
                ans = .Dgrid.GetDataY(.Dgrid.CurrentCell.RowIndex)

                ' The form is closed only when it was opened fresh; a nested call leaves it for
                ' the outer caller.
                If FormOnF = False Then .Close()
            End If
        End With

LExit:
        ListSlct = ans
    End Function

    ''' <summary>
    ''' Two-action menu that returns -1 for cancel, 1 for print, 2 for confirmed delete and 0 for
    ''' exit. Every exit clears FormOnF and closes the form.
    ''' </summary>
    Public Function ListRsv(ByRef ttl As String, ByRef LstNm As Short, ByRef data(,) As String, ByRef DataQ As Short, ByRef MaxDataQ As Short, ByRef ItemQ As Short, ByRef ItSpc() As Short, ByRef ItName() As String, ByRef Smode As Short) As Short
        Dim ans As Short
        Dim rAns As Short
        Dim rMsg As String

        Call MxDefine(DataQ, MaxDataQ, ItemQ, ItSpc, ItName)

        With frmLIST
L20:
            ListMenuF = 2  '印刷／削除選択モード
            Call MxInit(ttl, LstNm, Smode)
            If FormOnF = False Then Call .Dgrid.SetData(data, Nothing)
            ListCancelF = True
            .GridFocusF = True
            CenterForm2(frmLIST, frmMain)
            ListMenuSel = 1
            Beep()
            .ShowDialog()
            Beep()
            If ListCancelF Then
                rAns = -1
                GoTo LExit
            End If
            LstNm = .Dgrid.GetDataY(.Dgrid.CurrentCell.RowIndex)
            Call GetSortMode(.optSort, Smode)
            FormOnF = True
            Select Case ListMenuSel
                Case 1
                    rAns = ListMenuSel
                    GoTo LExit
                Case 2 '削除
                    .Show()
                    ' Uses the same data(0, LstNm-1) indexing as ListRgst.
                    rMsg = "No." & Format(LstNm) & " " & "[" & data(0, LstNm - 1) & "]" _
                                                                & " を削除します。" & Chr(13) & Chr(10) _
                                                                & "よろしいですか？"
                    ans = frmMSG.MsgYesNo(rMsg, ttl & "(削除)", frmLIST, 0, 0, 0)
                    If ans = 0 Then
                        rAns = ListMenuSel
                        GoTo LExit
                    Else
                        ' On no, the form is hidden and the grid is reloaded at L20.
                        .Hide()
                        FormOnF = False
                        GoTo L20
                    End If
                Case 5
                    rAns = 0
                    GoTo LExit
            End Select
            GoTo L20

LExit:
            FormOnF = False
            .Close()
        End With
        ListRsv = rAns
    End Function

    Public Sub ListMainOn(ByRef ID As IdStrct, ByRef Bfr() As Byte, ByRef ttl As String, ByRef LstNm As Short, ByRef Smode As Short)
    End Sub


    'ＤｇｒｉｄＭＸをセットアップする
    '（ＭＸの行項目数＝帳票数）
    '（ＭＸの列項目数＝項目数＋１、列での項目０は行番号用）
    Private Sub MxInit(ByRef ttl As String, ByRef LstNm As Object, ByRef Smode As Short)
        Dim m As Integer
        Dim EdgeL As Integer
        Dim EdgeW As Integer
        Dim rItQ As Short   '項目数
        Dim dtQ As Integer
        Dim lF As Integer
        Dim llF As Integer = 0
        Dim rMode As Short
        Dim EdgeH As Integer   'フッター高さ
        Dim itW As Integer = 0
        Dim itH As Integer = 0
        Dim btnL As Short
        Dim sortW As Integer

        With frmLIST
            Call .optSortInit()
            Call SetCtrlFont()
            Call GetStringSize(frmLIST, "A", frmLIST.Font.Name, frmLIST.Font.Size, llF, EdgeH, FontStyle.Regular)
            ' The side margin is six character units; for example, a unit of 8 gives EdgeL = 48.
            EdgeL = EdgeH * 6
            dtQ = EdgeL

            ' A move prompt placed by ListMove2 is kept.
            If ExMsgF = False Then
                Dim msg2 As String = "（ 処理選択＝[TAB]：作業中止＝[ESC] ）"
                .lblMsg.Text = "該当ﾃﾞｰﾀを選択（ｸﾘｯｸするか↓↑ｷｰ）してから" & "処理を選択してください。"
            End If
            ' lF is the bottom of the message label; the grid sits one row height below it.
            lF = .lblMsg.Top + .lblMsg.Height
            EdgeW = .lblMsg.Width

            '一覧データ表示用Ｇｒｉｄ配置
            With .Dgrid
                ' Columns, widths, headers and alignment are built only when the grid is being
                ' loaded fresh.
                If FormOnF = False Then
                    Call .InitialSet(MX.ItemQ, MX.DataQ, 1, True)
                    Call .FontSet(Font205.FontM, Nothing, Nothing)

                    Dim wItSpc(.ColumnCount - 1) As Integer
                    Dim wItName(.ColumnCount - 1) As String
                    Dim wItAlign(.ColumnCount - 1) As DataGridViewContentAlignment
                    For rItQ = 0 To .ColumnCount - 1
                        Call GetStringSize(frmLIST.Dgrid, MX.ItName(rItQ), .Font.Name, .Font.Size, itW, itH, FontStyle.Regular)
                        wItSpc(rItQ) = .GetOffsetCellWidth(itH)
                        wItName(rItQ) = MX.ItName(rItQ)
                        wItAlign(rItQ) = DataGridViewContentAlignment.MiddleLeft
                    Next
                    ' Column 0 holds the row numbers and is centred.
                    wItAlign(0) = DataGridViewContentAlignment.MiddleCenter
                    ' The row height is 1.2 times llF, with MX.DspLinQ (12) rows visible.
                    Call .SizeSet(wItSpc, CInt(llF * 1.2), MX.DspLinQ, -1, -1, -1)
                    Call .HdTitleSet(wItName, MX.LineName, Nothing)
                    Call .AlignSet(wItAlign, DataGridViewContentAlignment.NotSet)
                End If 'If FormOnF = False Then
                .Top = lF + .Rows(0).Height

                ' EdgeW tracks the widest of the label, grid, button row and sort frame.
                If .Width > EdgeW Then EdgeW = .Width
            End With 'With .Dgrid

            'ｽﾃｰﾀｽバーの最大数を設定
            With .sbrMX
                .Dock = DockStyle.Bottom
                .Height = CInt(llF * 1.2)
                Call DspDataQ()
                .Items("MaxDataQ").Text = " 登録可能数 : " & CStr(MX.MaxDataQ) & "  "
            End With

            ' Buttons are a fixed 78 by 20, and EdgeH is reused as the left margin, equal to
            ' EdgeL.
            m = 78 : lF = 20 : EdgeH = EdgeL

            'Ｇｒｉｄの下のﾒﾆｭｰ
            Dim btnW As Integer
            ' btnW holds the top of the button row: one row height below the grid, moved further
            ' down by the sort frame height plus llF when sorting is shown.
            btnW = .Dgrid.Top + .Dgrid.Height + .Dgrid.Rows(0).Height
            Dim i As Short
            i = 1
            If Smode >= 0 Then btnW = btnW + .fraSort.Height + llF

            'ボタン幅の初期化
            If ListMenuF Then
                .cmdOK.Visible = False
                .cmdCancel.Visible = False

                'ボタン初期化（下まで）
                frmLIST.cmdMENUInit(ListMenuQ)
                ' Captions 0 to 3 are blanked, so in mode 2 buttons 2 and 3 stay empty and are
                ' hidden by the placement loop.
                For rItQ = 1 To ListMenuQ - 1 'ボタンのキャプションを消す
                    .cmdMENU(rItQ - 1).Text = ""
                Next rItQ

                'ボタン初期化（実際のボタン）
                If ListMenuF = 2 Then
                    ' rMode is the button count used for the row width: 3 for print/delete/exit
                    ' and 5 for the label menu.
                    rMode = 3
                    .cmdMENU(0).Text = "印　刷"
                    .cmdMENU(1).Text = "削　除"
                    .cmdMENU(4).Text = "  終 了"
                Else  '印刷／削除／ラベル設定選択ボタン
                    rMode = 5
                    .cmdMENU(0).Text = "ﾗﾍﾞﾙ選択"
                    .cmdMENU(1).Text = "新規登録"
                    .cmdMENU(2).Text = "ﾗﾍﾞﾙ削除"
                    .cmdMENU(3).Text = "位置移動"
                    .cmdMENU(4).Text = "  終 了"
                End If

                ' Enter triggers button 0 and Esc triggers button 4.
                frmLIST.AcceptButton = frmLIST.cmdMENU(0)
                frmLIST.CancelButton = frmLIST.cmdMENU(4)
                btnL = EdgeH

                Dim bar As String = ""
                For rItQ = 0 To ListMenuQ - 1
                    With frmLIST.cmdMENU(rItQ)
                        ' Buttons with captions are placed left to right with a 1-pixel gap; with
                        ' EdgeH 48 they start at 48, 127, 206 and so on.
                        If Not RTrim(.Text) = "" Then
                            Call SetDefaultButton(frmLIST.cmdMENU(rItQ), 2, -2, -2)

                            .Width = m
                            .Height = lF
                            .Visible = True
                            .Top = btnW
                            .Left = btnL

                            Select Case rItQ
                                Case 4
                                    .Image = CType(My.Resources.ESC, Image)
                                Case 0
                                    .Image = CType(My.Resources.Enter, Image)
                                Case 1
                                    .Image = CType(My.Resources.F2, Image)
                                Case 2
                                    .Image = CType(My.Resources.F3, Image)
                                Case 3
                                    .Image = CType(My.Resources.F4, Image)
                            End Select
                            btnL = btnL + .Width + i
                            .Font = Font205.FontSS
                        Else
                            .Visible = False
                        End If
                    End With
                Next
                ' The row width for 5 buttons is 5×78+4 = 394, and for 3 it is 236.
                m = .cmdMENU(0).Width * rMode + i * (rMode - 1)
            Else '通常のOK/Cancelﾎﾞﾀﾝ

                For rItQ = 0 To ListMenuQ - 1  '5025.3.6
                    .cmdMENU(rItQ).Visible = False
                Next rItQ
                frmLIST.AcceptButton = frmLIST.cmdOK
                SetDefaultButton(frmLIST.cmdOK, 2, -2, -2)

                With .cmdOK
                    .Visible = True
                    .Width = m
                    .Height = lF
                    .Left = EdgeH
                    EdgeH = .Left + .Width + i
                    .Top = btnW
                End With
                frmLIST.CancelButton = frmLIST.cmdCancel
                SetDefaultButton(frmLIST.cmdCancel, 2, -2, -2)
                With .cmdCancel
                    .Visible = True
                    .Width = m
                    .Height = lF
                    .Top = btnW
                    .Left = EdgeH
                End With
                ' The OK/Cancel row is 78+1+78 = 157 wide.
                m = .cmdOK.Width + i + .cmdCancel.Width
            End If

            If m > EdgeW Then EdgeW = m

            ' A negative Smode hides sorting; otherwise the matching radio button is checked, and
            ' button 3 is enabled only for Smode 0.
            If Smode < 0 Then
                .fraSort.Visible = False 'ソート選択ﾎﾞﾀﾝ無し
            Else
                .optSort(Smode).Checked = True
                If Smode = 0 Then
                    .cmdMENU(3).Enabled = True
                Else
                    .cmdMENU(3).Enabled = False
                End If

                ' Right edge of the third radio button plus the first one's left offset, giving
                ' equal margins.
                sortW = .optSort(2).Left + .optSort(2).Width + .optSort(0).Left

                With .fraSort
                    .Visible = True
                    .Width = sortW
                    ' The frame sits one row below the grid, above the buttons, which were pushed
                    ' down to make room for it.
                    .Top = (frmLIST.Dgrid.Top + frmLIST.Dgrid.Height + frmLIST.Dgrid.Rows(0).Height)
                    If Smode >= 0 AndAlso .Width > EdgeW Then EdgeW = .Width
                End With
            End If

            Call SetCtrlColor()
            .Icon = MainIcon
            .Text = ttl
            ' Height is the button row's top plus the button height, status bar, one llF, title
            ' bar and both frame edges.
            .Height = btnW + lF + .sbrMX.Height + llF + WinTitleHeight + WinFrameWidth * 2
            .Width = EdgeW + (EdgeL * 2) + WinFrameWidth * 2

            .lblMsg.Left = CInt((.Width - .lblMsg.Width) / 2)
            .Dgrid.Left = CInt((.Width - .Dgrid.Width) / 2)
            .fraSort.Left = CInt((frmLIST.Width - .fraSort.Width) / 2)
            With .Dgrid
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                ' The record number is clamped to 1..MX.DataQ (for example, 40 with 30 records
                ' becomes 30). The current cell is then put on the first data column of that row,
                ' which is scrolled to the top.
                If LstNm < 1 Then LstNm = 1
                If LstNm > MX.DataQ Then LstNm = MX.DataQ
                .ClearSelection()
                .CurrentCell = .Item(.GetColNm(1), .GetRowNm(CInt(LstNm)))
                .FirstDisplayedScrollingRowIndex = .GetRowNm(CInt(LstNm))

            End With
        End With
    End Sub

    ''' <summary>
    ''' Falls back to Font205Default and then initializes it if it is still not ready, before
    ''' assigning fonts.
    ''' </summary>
    Private Sub SetCtrlFont()
        With frmLIST
            If Not Font205.InitializedFlag Then Font205 = Font205Default
            If Font205.InitializedFlag = False Then Call Font205.Initialize("", "")
            .Font = Font205.FontM
            .lblMsg.Font = Font205.FontSp
            With .fraSort
                .Font = Font205.FontS
            End With
            With .cmdCancel
                .Font = Font205.FontSS
            End With
            With .cmdOK
                .Font = Font205.FontSS
            End With
        End With
    End Sub

    ''' <summary>
    ''' Falls back to Color205Default the same way, then colours the form, grid, radio buttons,
    ''' frame, all five menu buttons, OK/Cancel, label and status bar.
    ''' </summary>
    Private Sub SetCtrlColor()
        If Color205.InitializedFlag = False Then Color205 = BaseLib205.Color205Default
        With frmLIST
            If Not Color205.InitializedFlag Then Call Color205.Initialize()
            SetColorFromOle(frmLIST, -2, Color205.LightBack)
            Call .Dgrid.ColorSet(Color205.GridFore, Color205.GridBack, Color205.GridHdFore, Color205.GridHdBack, Color205.GridEditBack, -2, -2, Color205.GridSelFore, Color205.GridSelBack)

            For i As Short = 1 To 3
                SetColorFromOle(.optSort(i - 1), Color205.Msg1, Color205.LightBack)
            Next
            SetColorFromOle(.fraSort, Color205.Msg2, Color205.LightBack)

            For i As Short = 1 To 5
                SetColorFromOle(.cmdMENU(i - 1), Color205.ButtonFore, Color205.ButtonBack)
            Next
            With .cmdOK
                SetColorFromOle(frmLIST.cmdOK, Color205.ButtonFore, Color205.ButtonBack)
            End With
            With .cmdCancel
                SetColorFromOle(frmLIST.cmdCancel, Color205.ButtonFore, Color205.ButtonBack)
            End With

            SetColorFromOle(.lblMsg, Color205.Msg1, -2)
            SetColorFromOle(.sbrMX, Color205.Msg1, Color205.SbrBack)
        End With
    End Sub

    ''' <summary>
    ''' Shows MX.DataQ in the status bar's DataQ pane.
    ''' </summary>
    Private Sub DspDataQ()

        With frmLIST
            .sbrMX.Items("DataQ").Text = " 登録済数 : " & CStr(MX.DataQ) & "  "
        End With

    End Sub

    'ソートモードを返す
    Private Sub GetSortMode(ByRef optBtn() As System.Windows.Forms.RadioButton, ByRef Smode As Short)
        If Smode < 0 Then Exit Sub
        For i As Short = 0 To 2
            If optBtn(i).Checked Then
                Smode = i
                Exit For
            End If
        Next
    End Sub

    '  ラベル位置移動
    Private Function ListMove(ByRef ttl As String, ByRef LstNm As Short, ByRef data(,) As String, ByRef DataQ As Short, ByRef MaxDataQ As Short, ByRef ItemQ As Short, ByRef ItSpc() As Short, ByRef ItName() As String) As Short
        Dim ans1 As Short
        Dim rAns As Short

        ExMsgF = True
        With frmLIST.lblMsg
            .Text = "移動するﾃﾞｰﾀを選択して下さい。" & Chr(13) & Chr(10) _
                                & "（ Ｗクリックするか、↓↑で選択して[Enter]を押す )" & Chr(13) & Chr(10) _
                                & "（ 処理選択＝[TAB]：作業中止＝[ESC] ）"
            ans1 = ListSlct(ttl & "(移動)選択", LstNm, data, DataQ, MaxDataQ, ItemQ, ItSpc, ItName, -1)
            If ans1 > 0 Then
                .Text = "No." & Format(ans1) & " " & "[" & data(1, ans1) & "]" _
                                    & " を移動する位置を指定して下さい。" & Chr(13) & Chr(10) _
                                    & "（ Ｗクリックするか、↓↑で選択して[Enter]を押す )" & Chr(13) & Chr(10) _
                                    & "（ 処理選択＝[TAB]：作業中止＝[ESC] ）"

                LstNm = ans1
                ans1 = ListSlct(ttl & "(移動)選択", LstNm, data, DataQ, MaxDataQ, ItemQ, ItSpc, ItName, -1)
                If ans1 > 0 Then '移動先の指定あり
                    ItemQ = ans1
                End If
            End If
        End With

        ExMsgF = False
        If ans1 < 0 Then rAns = -1 Else rAns = 0
        ListMove = rAns
    End Function

    '  ラベル位置移動２
    Private Function ListMove2(ByRef ttl As String, ByRef LstNm As Short, ByRef data(,) As String, ByRef DataQ As Short, ByRef MaxDataQ As Short, ByRef ItemQ As Short, ByRef ItSpc() As Short, ByRef ItName() As String) As Short
        Dim rAns As Short
        Dim rMsg As String

        ' Set before ListSlct so that MxInit keeps this prompt; it is cleared afterward.
        ExMsgF = True
        With frmLIST.lblMsg
            rMsg = "No." & Format(LstNm) & " " & "[" & data(0, LstNm - 1) & "]" _
                                & " を移動する位置を指定して下さい。" & Chr(13) & Chr(10) _
                                & "（ Ｗクリックするか、↓↑で選択して[Enter]を押す )" & Chr(13) & Chr(10) _
                                & "（ 処理選択＝[TAB]：作業中止＝[ESC] ）"
            .Text = rMsg
        End With
        ' Called after ListRgst set FormOnF True, so ListSlct reuses the loaded grid and leaves
        ' the form open. With a single record it returns 1 without a dialog.
        rAns = ListSlct(ttl & "(移動)選択", LstNm, data, DataQ, MaxDataQ, ItemQ, ItSpc, ItName, -1)
        If rAns > 0 Then '移動先の指定あり
            ItemQ = rAns
        End If

        ExMsgF = False
        If rAns < 0 Then rAns = -1 Else rAns = 0
        ListMove2 = rAns
    End Function

    ''' <summary>
    ''' Copies the caller's sizes into MX and shifts the names and widths up by one index to make
    ''' room for column 0. For example, ItemQ 3 maps ItName(0..2) to MX.ItName(1..3). MX.ItSpc(0)
    ''' stays 0. Row labels are "1" to DataQ; with DataQ 0, LineName is an empty array.
    ''' </summary>
    Private Sub MxDefine(ByRef DataQ As Short, ByRef MaxDataQ As Short, ByRef ItemQ As Short, ByRef ItSpc() As Short, ByRef ItName() As String)
        Dim i As Short
        Dim k As Short

        'ＭＸの準備をする
        MX.MaxDataQ = MaxDataQ  '帳票最大数
        MX.DataQ = DataQ 'データ数
        MX.DspLinQ = 12  '１ページ中の表示行数
        MX.ItemQ = ItemQ  '項目数
        MX.MainKey = 1    '主キーは１
        MX.SortF = 0      '昇順（降順）

        k = MX.ItemQ + 1
        ReDim MX.ItSpc(k - 1)
        ReDim MX.ItName(k - 1)
        ReDim MX.LineName(MX.DataQ - 1)

        MX.ItName(0) = "  No. "   '項目帳票名称
        For i = 1 To MX.ItemQ
            MX.ItName(i) = ItName(i - 1)
            MX.ItSpc(i) = ItSpc(i - 1) '帳票データの表示幅
        Next

        For i = 1 To MX.DataQ
            MX.LineName(i - 1) = Format(i) '行帳票名称
        Next i

    End Sub

End Module
