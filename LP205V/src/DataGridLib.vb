' Row-level editing helpers for DataGrid205 grids: move, delete, copy, sort and insert rows, keep
' a row in view, and highlight or colour it. Rows are addressed by 1-based data numbers and fields
' by 1-based item numbers, which GetRowNm and GetColNm turn into grid row and column indices,
' while GetDataY maps a grid row back to its data number. The dialog functions ask through frmDIN
' and frmMSG, return -1 on cancel and 0 on success, and then call the Line procedures, which move
' data only through Grid205LineCopy and Grid205LineClear. Grid205SelLine keeps the saved selection
' colours and mode in module fields, so each highlight call must be followed by a restore call
' before the next highlight.
Option Strict Off
Option Explicit On


Module DataGridLib

    'データグリッドのデータ移動処理　（DATAGRID205クラスを使用）
    '機能説明　
    'データグリッドにセットされているデータの移動ができる。
    '
    '引数　Grid(DataGrid205)    : データグリッド名
    '
    '機能　Grid205DataMove(Grid)
    '
    '戻り値 0 :正常終了
    '					-1:キャンセル　

    Public Function Grid205DataMove( _
                        ByRef Grid As DataGrid205.DataGrid205 _
                                   ) As Short

        Dim MsgDat(1) As String
        Dim WrkDat(1) As String
        Dim Ans As Short
        Dim st As String
        Dim StartNo, EndNo As Integer
        Dim Wk As Integer
        Dim DataQ As Integer

        Const IDX_MOTO = 0
        Const IDX_SAKI = 1

        'メッセージデータ項目

        MsgDat(IDX_MOTO) = "移動する行のNo."
        MsgDat(IDX_SAKI) = "移動先の行のNo."

        With Grid

            '初期データセット

            WrkDat(IDX_MOTO) = Format(.GetDataY(.CurrentCell.RowIndex), "")
            ' The source defaults to the data number of the row holding the cursor, and the
            ' destination starts blank so the user has to type it.
            WrkDat(IDX_SAKI) = ""

            ' The data count is read once here, so every entry is checked against the count from
            ' before the dialog opened.
            DataQ = Grid.DataCount

            'データ入力

            Do

                Ans = frmDIN.DataInX(2, MsgDat, WrkDat, _
                             "移動する行を指定してください", "データ登録位置移動", 0, 0)

                ' A negative dialog answer is a cancel and leaves the grid untouched.
                If Ans < 0 Then
                    Grid205DataMove = -1
                    Exit Function
                End If

                ' Val turns non-numeric text into 0, which fails the range test, so bad input
                ' returns to the dialog. With DataQ = 8, 3 to 8 is accepted, while 3 to 3 or 3 to
                ' 9 shows the error and asks again.
                StartNo = Val(WrkDat(IDX_MOTO))
                EndNo = Val(WrkDat(IDX_SAKI))
                If StartNo > 0 And StartNo <= DataQ And _
                    EndNo > 0 And EndNo <= DataQ And _
                    StartNo <> EndNo Then
                    Exit Do
                End If
                frmMSG.MsgOK("入力内容が異常です。", "データ登録位置移動", Nothing, 0, 0)
            Loop

            ' After the move the cursor goes to the first item of the destination row, and that
            ' row is scrolled to the top.
            Grid205LineMove(Grid, StartNo, EndNo)
            Wk = .GetRowNm(EndNo)
            .CurrentCell = .Item(.GetColNm(1), Wk)
            .FirstDisplayedScrollingRowIndex = Wk
        End With
        Grid205DataMove = 0

    End Function

    'データグリッドの行データ削除

    Public Function Grid205DataDelete( _
                     ByRef Grid As DataGrid205.DataGrid205 _
                                     ) As Short

        Dim Ans
        Dim tmp As Integer
        Dim No As Integer
        Dim RowNm As Integer
        ' This local copy of the selection mode hides the module field of the same name, so
        ' deleting does not overwrite what Grid205SelLine saved.
        Dim KpSelMode As Short

        With Grid
            RowNm = .CurrentCell.RowIndex
            No = .GetDataY(RowNm)
            ' Scrolls the row to be deleted to the top so it can be seen while the question is
            ' open.
            Grid205LineDispCheck(Grid, No, 1)
            KpSelMode = .SelectionMode
            ' Full-row selection is switched on only while the question is shown, so the whole row
            ' appears highlighted. The mode is restored whatever the answer is.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Rows(RowNm).Selected = True
            Ans = frmMSG.MsgYesNo("現在カーソルのある行を削除します。" & _
                                  vbCrLf & "よろしいですか？", "行削除", Nothing, 0, 1, 0)
            .Rows(RowNm).Selected = False
            .SelectionMode = KpSelMode
            ' A nonzero answer is a refusal and returns -1. Zero goes on to delete, as in
            ' Grid205DataCopy.
            If Ans Then
                Grid205DataDelete = -1
                Exit Function
            End If
            Grid205LineDelete(Grid, No)

            ' The cursor goes to the row IsMin picks from the deleted number and the reduced data
            ' count, and that row is scrolled to the top.
            tmp = IsMin(No, .DataCount)
            .CurrentCell = .Item(.GetColNm(1), .GetRowNm(tmp))

            Grid205LineDispCheck(Grid, tmp, 1)

        End With
        Grid205DataDelete = 0

    End Function

    'データグリッドの行データコピー

    Public Function Grid205DataCopy( _
                 ByRef Grid As DataGrid205.DataGrid205 _
                        ) As Short

        Dim MsgDat(1) As String
        Dim WrkDat(1) As String
        Dim Ans As Short
        Dim st As String
        Dim StartNo, EndNo As Integer
        Dim Wk As Integer
        Dim i, j, LstRcd As Integer
        Dim s As String

        Const IDX_MOTO = 0
        Const IDX_SAKI = 1

        'メッセージデータ項目

        MsgDat(IDX_MOTO) = "コピー元の行No."
        MsgDat(IDX_SAKI) = "コピー先の行No."

        With Grid

            LstRcd = .DataCount

            '最終行判定

            For i = 1 To .DataCount
                For j = 1 To .ItemCount
                    If RTrim(.Item(.GetColNm(j), .GetRowNm(i)).Value) <> "" Then Exit For
                Next j
                ' j past ItemCount means no item in row i held non-blank text, so the scan stops
                ' at the first fully blank row.
                If j > .ItemCount Then Exit For
            Next i
            ' Wk is the number of rows before the first fully blank row. For example, if rows 1 to
            ' 3 hold data and row 4 is blank in every item, i stops at 4 and Wk = 3. With no blank
            ' row, i ends at DataCount + 1 and Wk = DataCount.
            Wk = i - 1

            '初期データセット

            WrkDat(IDX_MOTO) = Format(.GetDataY(.CurrentCell.RowIndex), "")
            ' The destination defaults to the first blank row, passed through IsMin together with
            ' the data count.
            WrkDat(IDX_SAKI) = Format(IsMin(Wk + 1, LstRcd), "")

            'データ入力

            Do
                Beep()
                Ans = frmDIN.DataInX(2, MsgDat, WrkDat, _
                             "コピーする行を指定してください", "行データコピー", 0, 0)

                If Ans < 0 Then
                    Grid205DataCopy = -1
                    Exit Function
                End If

                StartNo = Val(WrkDat(IDX_MOTO))
                EndNo = Val(WrkDat(IDX_SAKI))
                ' The source must be one of the Wk filled rows, and the destination may also be Wk
                ' + 1, the first blank row. With Wk = 3, copying 1 to 4 goes ahead at once, while
                ' 1 to 2 first asks before overwriting.
                If StartNo > 0 And StartNo <= Wk And _
                    EndNo > 0 And EndNo <= Wk + 1 And _
                    StartNo <> EndNo Then
                    If EndNo <= Wk Then
                        'データがある場合
                        s = "No." & Format(EndNo, "") & " に上書きコピーします" & _
                                     vbCrLf & "よろしいですか？"
                        ' A zero answer confirms the overwrite. Any other answer reopens the
                        ' dialog through Continue Do, skipping the error message and keeping the
                        ' typed values.
                        If frmMSG.MsgYesNo(s, "行データコピー", Nothing, 0, 1, 0) = 0 Then Exit Do
                        Continue Do
                    Else
                        'データがない行
                        Exit Do
                    End If
                End If
                frmMSG.MsgOK("入力内容が異常です。", "行データコピー", Nothing, 0, 0)
            Loop

            Grid205LineCopy(Grid, StartNo, EndNo)
            Wk = .GetRowNm(EndNo)

            .CurrentCell = .Item(.GetColNm(1), Wk)

            .FirstDisplayedScrollingRowIndex = Wk

        End With
        Grid205DataCopy = 0

    End Function

    'データグリッドの行データSort　
    '
    'SortKeyNm = Sortの基準とする項目No.
    'DataQ     = データQ　（省略可能　省略時データを指定しない）　Sortの都度データQが変更する時指定
    'SortDrct  = 0:昇順　1:降順　（省略可能　省略時は昇順）

    Public Sub Grid205Sort( _
                   ByRef Grid As DataGrid205.DataGrid205, _
                   ByVal SortKeyNm As Integer, _
                   Optional ByVal DataQ As Integer = -1, _
                   Optional ByVal SortDrct As Integer = 0, _
                   Optional ByVal KeepRowNm As Integer = -1 _
                           )

        Dim OldRowCount As Integer
        Dim AllowUserToAddRows As Boolean
        Dim Wk As Integer
        Dim SortCol As DataGridViewColumn
        Dim SortDirect As System.ComponentModel.ListSortDirection
        Dim KeepData() As String
        Dim i As Integer
        
        With Grid

            ' SortKeyNm is an item number and is turned into the grid column that drives the sort.
            SortCol = .Columns(.GetColNm(SortKeyNm))

            If SortDrct = 0 Then
                SortDirect = System.ComponentModel.ListSortDirection.Ascending
            Else
                SortDirect = System.ComponentModel.ListSortDirection.Descending
            End If

            ReDim KeepData(.DataCount - 1)

            ' KeepRowNm is used directly as a grid column index, not an item number. Its values
            ' are saved by data position and written back after the sort, so that column keeps its
            ' order while the others are reordered.
            If KeepRowNm >= 0 Then
                For i = 1 To .DataCount
                    KeepData(i - 1) = .Item(KeepRowNm, .GetRowNm(i)).Value
                Next i
            End If

            OldRowCount = .RowCount
            AllowUserToAddRows = .AllowUserToAddRows
            ' The new-row placeholder is switched off so it is not sorted. A positive DataQ limits
            ' the rows taking part by setting RowCount for the duration of the sort.
            .AllowUserToAddRows = False
            If DataQ > 0 Then .RowCount = DataQ

            ' With fewer than two data rows there is nothing to sort, so the settings are restored
            ' and the sort is skipped.
            If .DataCount < 2 Then
                .AllowUserToAddRows = AllowUserToAddRows
                If DataQ > 0 Then .RowCount = OldRowCount
                Exit Sub
            End If

            .Sort(SortCol, SortDirect)

            .AllowUserToAddRows = AllowUserToAddRows
            If DataQ > 0 Then .RowCount = OldRowCount

            If KeepRowNm >= 0 Then
                For i = 1 To .DataCount
                    .Item(KeepRowNm, .GetRowNm(i)).Value = KeepData(i - 1)
                Next i
            End If

        End With
    End Sub

    '移動先の前と後ろの行数の相対的な差で処理分ける
    '移動先が前→後ろのコピーをその都度行う
    '移動先が後ろ→前のコピーをその都度行う

    Public Sub Grid205LineMove(ByRef Grid As DataGrid205.DataGrid205, _
                            ByVal nmFrom As Integer, ByVal nmTo As Integer)

        Dim i, DataQ As Integer
        Dim ArrayData() As String
        Dim Wk As Integer

        With Grid
            '最終行　（一番多くデータのある行　なのでデータの最終行と異なることがあり得る）
            DataQ = .DataCount
            ' The source row is saved first because the shifting loop below overwrites it.
            Wk = .GetRowNm(nmFrom)

            ReDim ArrayData(.ItemCount - 1)

            'データを一時退避
            For i = 1 To .ItemCount
                ArrayData(i - 1) = .Item(.GetColNm(i), Wk).Value
            Next i

            '移動する行の下から移動先へコピーする
            If nmFrom < nmTo Then
                ' Moving 2 to 5 copies 3 to 2, 4 to 3 and 5 to 4, then writes the saved row into
                ' 5. Moving 5 to 2 copies 4 to 5, 3 to 4 and 2 to 3, then writes the saved row
                ' into 2.
                For i = nmFrom To nmTo - 1
                    Grid205LineCopy(Grid, i + 1, i)
                Next
            Else
                For i = nmFrom To nmTo + 1 Step -1
                    Grid205LineCopy(Grid, i - 1, i)
                Next
            End If

            Wk = .GetRowNm(nmTo)

            '一時退避してあったデータを移動先へコピー
            For i = 1 To .ItemCount
                .Item(.GetColNm(i), Wk).Value = _
                    ArrayData(i - 1)
            Next i
        End With

    End Sub

    '　行データ１行削除処理
    '
    '機能説明　
    'データグリッド1行分のデータを削除する。
    '
    '引数　Grid(DataGrid205)    : データグリッド名
    '      nm( Integer )        : 削除する行No.
    '
    '機能　Grid205LineDelete(Grid, 1)

    Public Sub Grid205LineDelete( _
                       ByRef Grid As DataGrid205.DataGrid205, _
                       ByVal nm As Integer _
                                  )

        Dim dtQ As Integer
        Dim i As Integer

        With Grid
            dtQ = .DataCount
            ' A number past the data count is ignored.
            If nm > dtQ Then Exit Sub
            ' Each following row is shifted up by one, then the last data row is cleared and one
            ' grid row is removed. With dtQ = 5 and nm = 2, rows 3 to 5 move into 2 to 4, and row
            ' 5 is blanked and dropped.
            For i = nm To dtQ - 1
                Grid205LineCopy(Grid, i + 1, i)
            Next i
            Grid205LineClear(Grid, dtQ)
            .RowCount = .RowCount - 1

        End With
    End Sub

    '　行データコピー処理

    Public Sub Grid205LineCopy( _
                         ByRef Grid As DataGrid205.DataGrid205, _
                         ByVal nmFrom As Integer, _
                         ByVal nmTo As Integer)

        Dim i, nF, nT, ColNm As Integer

        With Grid
            'コピー元行、コピー先行のＹ座標行に変換
            nF = .GetRowNm(nmFrom)
            nT = .GetRowNm(nmTo)
            '項目数だけLOOP
            For i = 1 To .ItemCount
                '項目ＮＯをＸ座標に変換
                ColNm = .GetColNm(i)
                ' Only the values in the item columns are copied, and the destination values are
                ' overwritten.
                .Item(ColNm, nT).Value = .Item(ColNm, nF).Value
            Next i
        End With

    End Sub

    '　行クリア処理

    Public Sub Grid205LineClear( _
                         ByRef Grid As DataGrid205.DataGrid205, _
                         ByVal nm As Integer)

        Dim i, nY, nX As Integer

        With Grid
            'クリア行をＹ座標行に変換
            nY = .GetRowNm(nm)
            'データをクリア
            For i = 1 To .ItemCount
                '項目ＮＯをＸ座標に変換
                nX = .GetColNm(i)
                ' Cells are set to an empty string, which the blank-row scan in Grid205DataCopy
                ' treats as empty after RTrim.
                .Item(nX, nY).Value = ""
            Next i
        End With

    End Sub
    ''' <summary>
    ''' These fields hold the selection mode and colours saved by a Grid205SelLine highlight call
    ''' and put back by its restore call. The initial values are used if a restore comes first.
    ''' </summary>
    Private KpSelMode As DataGridViewSelectionMode = DataGridViewSelectionMode.CellSelect

    Private KpSelForeColor As Color = Color.White
    Private KpSelBackColor As Color = Color.Blue

    Public Function Grid205LineDispCheck( _
                       ByRef Grid As DataGrid205.DataGrid205, _
                       ByVal nm As Integer, _
                       Optional ByVal Flag As Short = 0) As Boolean

        'Flag=0    : 指定行が表示範囲外ならFalseを返す（スクロールしない）
        'Flag=1    : 指定行が最上部に来るように再表示
        'Flag=その他 : 指定行が最下部に来るように再表示
        '
        'データグリッドの指定行が最上部〜最下部の範囲に有るか
        '有る場合True 無い場合Fasleを返す
        '全ての行が表示されている場合、常にTrue

        Dim Top As Integer
        Dim Line As Integer

        ' A number below 1 returns the Boolean default False without scrolling.
        If nm < 1 Then Exit Function

        With Grid

            Try

                '最上部行
                Top = .FirstDisplayedScrollingRowIndex

                Line = .GetRowNm(nm)

                ' The row is visible when it lies between Top and Top + fully shown rows - 1. With
                ' Top = 10 and 5 rows shown, rows 10 to 14 count as visible.
                If (Line < Top) Or _
                   (Line > Top + .DisplayedRowCount(False) - 1) Then

                    If Flag = 0 Then
                        Grid205LineDispCheck = False
                    ElseIf Flag = 1 Then
                        .FirstDisplayedScrollingRowIndex = Line
                        Grid205LineDispCheck = True
                    Else
                        ' Puts the row at the bottom. With Line = 30 and 5 rows shown, the new top
                        ' is 26.
                        .FirstDisplayedScrollingRowIndex = _
                                   Line - .DisplayedRowCount(False) + 1
                        Grid205LineDispCheck = True
                    End If

                    Exit Function

                End If

                Grid205LineDispCheck = True

            Catch ex As Exception
                ' Any failure while reading or setting the scroll position reports False.
                Grid205LineDispCheck = False
                Exit Function
            End Try
        End With
    End Function

    '行がボトムになった時の新しいトップ行Noを得る
    '"nm"行がデータグリッドの一番下に来るスクロール位置に設定
    '最上部の行Noより下に行データがない場合−１を返す

    Public Function Grid205LineDispBottom( _
                     ByRef Grid As DataGrid205.DataGrid205, _
                     ByVal nm As Integer _
                                ) As Integer

        Dim tmp As Integer
        Dim st As Integer

        Try
            With Grid
                'BottomになるNo.
                tmp = .GetRowNm(nm)
                ' The top index that puts the row at the bottom. With row 7 and 10 rows shown, the
                ' result is -2, which is clamped to 0 and returns -1.
                st = tmp - .DisplayedRowCount(False) + 1
                If st < 0 Then
                    st = 0
                    Grid205LineDispBottom = -1
                End If
                ' When no clamping is needed, the return value stays at the Integer default 0.
                .FirstDisplayedScrollingRowIndex = st
            End With
        Catch ex As Exception
            Grid205LineDispBottom = -1
        End Try
    End Function

    Public Sub Grid205LastRowOn( _
                 ByRef Grid As DataGrid205.DataGrid205, _
                 ByVal DataNm As Integer _
                               )
        Dim g, st As Integer
        
        With Grid
            ' Only fully shown rows are counted.
            g = .DisplayedRowCount(False)
            ' 指定されている最上部行
            st = .GetDataY(.FirstDisplayedScrollingRowIndex)
            ' When the condition holds, the top becomes data number DataNm - g + 1, at least 1.
            ' With g = 10 and DataNm = 25, the top becomes data 16, so 16 to 25 fill the view.
            If st + DataNm - 1 > g Then
                'データ行数＞表示行数
                .FirstDisplayedScrollingRowIndex = .GetRowNm(Math.Max(DataNm - g + 1, 1))
            End If
        End With

    End Sub
    Public Sub Grid205SelLine(ByRef Grid As DataGrid205.DataGrid205, _
                         ByVal nm As Integer, _
                         ByVal flag As Short, _
                         Optional ByVal SelForeColor As Integer = -2, _
                         Optional ByVal SelBackColor As Integer = -2)

        Dim i As Integer

        With Grid
            i = .GetRowNm(nm)
            If flag = 1 Then
                Dim DefaultCellStyle As DataGridViewCellStyle = _
                .DefaultCellStyle

                ' The current selection colours are saved in the module fields before any change,
                ' so the restore branch can put them back.
                KpSelForeColor = DefaultCellStyle.SelectionForeColor
                KpSelBackColor = DefaultCellStyle.SelectionBackColor

                ' -2 means leave the colour unchanged. Other values are read as OLE colours.
                If SelForeColor <> -2 Then
                    DefaultCellStyle.SelectionForeColor = ColorTranslator.FromOle(SelForeColor)
                End If

                If SelBackColor <> -2 Then
                    DefaultCellStyle.SelectionBackColor = ColorTranslator.FromOle(SelBackColor)
                End If

                DefaultCellStyle = Nothing

                KpSelMode = .SelectionMode
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                ' Column index 0 is used directly here, not an item number.
                .CurrentCell = .Item(0, i)
                .Rows(i).Selected = True
            Else
                Dim DefaultCellStyle As DataGridViewCellStyle = _
                .DefaultCellStyle
                ' Restores from the values saved by the last flag = 1 call. If two highlight calls
                ' come in a row, the second saves the first one's colours.
                DefaultCellStyle.SelectionForeColor = KpSelForeColor
                DefaultCellStyle.SelectionBackColor = KpSelBackColor
                DefaultCellStyle = Nothing
                .Rows(i).Selected = False
                .SelectionMode = KpSelMode
            End If
        End With
    End Sub

    Public Sub Grid205LineColor(ByRef Grid As DataGrid205.DataGrid205, _
                         ByVal nm As Integer, _
                         Optional ByVal SelForeColor As Integer = -2, _
                         Optional ByVal SelBackColor As Integer = -2)

        Dim i As Integer

        With Grid
            i = .GetRowNm(nm)
            If SelForeColor <> -2 Then
                ' These colours are set on the row's own style, so they stay after selection
                ' changes. Nothing in this module resets them.
                .Rows(i).DefaultCellStyle.ForeColor = ColorTranslator.FromOle(SelForeColor)
            End If

            If SelBackColor <> -2 Then
                .Rows(i).DefaultCellStyle.BackColor = ColorTranslator.FromOle(SelBackColor)
            End If

        End With
    End Sub

    '　行データ追加登録処理
    '
    '機能説明　
    'データグリッドに行データを追加、
    'または、1行分の空行を追加する
    '
    '引数　Grid(DataGrid205)    : データグリッド名
    '      nm( Integer )        : 追加する行No.
    '      dtQ ( Integer )      : 追加できる行数
    '      RowAddFlag ( Boolean ) : [省略可] True:行追加　省略するか False:行は追加 しない
    '機能　Grid205LineInsert(Grid, 1, 20)
    '
    'dtQ をこの値返す
    Public Sub Grid205LineInsert( _
       ByRef Grid As DataGrid205.DataGrid205, _
       ByVal nm As Short, _
       ByRef dtQ As Integer, _
       Optional ByVal RowAddFlag As Boolean = False)

        Dim i, j, k, nY, ColNm As Integer

        ' The insert point must lie between 1 and the current data quantity.
        If nm < 1 Or nm > dtQ Then Exit Sub

        With Grid
            If RowAddFlag Then
                .RowCount = .RowCount + 1
            Else
                ' Without RowAddFlag, an insert is allowed only when at least one row beyond dtQ
                ' holds data room, meaning dtQ is below DataCount.
                If dtQ >= .DataCount Then Exit Sub
            End If

            ColNm = .GetColNm(1)

            ' Rows are copied from the bottom upward, each into the grid row below it, so no value
            ' is overwritten before it is moved. Item columns are taken as contiguous from
            ' GetColNm(1). With dtQ = 5 and nm = 2, rows 5, 4, 3 and 2 move down one, and row 2 is
            ' then cleared.
            For i = dtQ To nm Step -1
                'コピー元行、コピー先行のＹ座標行に変換
                nY = .GetRowNm(i)
                '項目数だけLOOP
                For k = 0 To .ItemCount - 1
                    '項目ＮＯをＸ座標に変換
                    .Item(ColNm + k, nY + 1).Value = .Item(ColNm + k, nY).Value
                Next
            Next i

            '挿入した行をクリアする
            nY = .GetRowNm(nm)
            For k = 0 To .ItemCount - 1
                .Item(ColNm + k, nY).Value = ""
            Next

        End With
        ' dtQ is passed by reference and grows by one only when an insert was made. Every early
        ' exit leaves it unchanged.
        dtQ = dtQ + 1

    End Sub
End Module
