''' <summary>
''' Loads, edits, selects and saves small data tables through the shared dialog frmMX and its
''' DataGrid205 grid: a two-column table of variable names with print contents, read and written
''' with MxRead and MxWrite, and an address book kept as a Shift-JIS CSV file. MxRgst edits a table,
''' MxSlct picks one row, and MxGet returns one row without any dialog. Each of these sets MxType,
''' reads the file into the module-level data(,) array, applies the matching definition to MX
''' through MxDefine, and caps the row count at MX.MaxDataQ. MxRgst and MxSlct then build the dialog
''' with MxInit and show it modally, and read the outcome from the shared flags MxCancelF, MxChngF
''' and MxFileChngF. After an edit, GetMxData copies the grid back into data(,), dropping trailing
''' blank rows and delete-marked rows, before the matching writer saves it. MX, data, MxType and
''' MxWorkF are single module-wide values, so each call overwrites the state left by the one before.
''' </summary>
Module mdlMX
    '
    '           Ｍ資料管理
    '    Functions
    '
    Public Const MxFmGrpNm As Short = 1
    ''' <summary>
    ''' Table type codes passed in as Dtype and kept in MxType. MxDefine supplies a definition only
    ''' for MxVarNameNm (2) and MxAddressNm (4), and many layout and file branches test for
    ''' MxAddressNm alone.
    ''' </summary>
    Public Const MxVarNameNm As Short = 2
    Public Const MxRsvNm As Short = 3
    Public Const MxAddressNm As Short = 4

    ''' <summary>
    ''' Definition and counts of the table currently being handled. It is shared by every routine
    ''' below, and each entry point overwrites it.
    ''' </summary>
    Private MX As MxStrct

    ''' <summary>
    ''' The item arrays are indexed 0 to ItemQ, where index 0 is the row-number column and 1..ItemQ
    ''' match grid columns 1..ItemQ. Because of this, data(i - 1, …) holds the value for item i.
    ''' </summary>
    Structure MxStrct
        Dim FileName As String
        Dim DataName As String
        Dim MaxDataQ As Short                     'Max  Mxデータ数
        Dim DataQ As Short                          'Real Mxデータ数
        Dim DspLinQ As Short                        'DataGrid で表示する行数

        Dim ItemQ As Short                            '項目数
        Dim ItSpc() As Short
        Dim ItName() As String
        Dim LineName() As String
        Dim ItKflg() As Short
        ''' <summary>
        ''' ItCheck(x, 0) is a lower bound and ItCheck(x, 1) an upper bound, both compared with Val
        ''' in CheckMxData. An empty string means no bound on that side.
        ''' </summary>
        Dim ItCheck(,) As String

        ''' <summary>
        ''' Column used for sorting and for the delete mark. Zero turns delete-mark filtering off in
        ''' GetMxData and removes the delete hint from the dialog label.
        ''' </summary>
        Dim MainKey As Short                          'Mxを検索するキーNo  0:MX-No
        ''' <summary>
        ''' Treated as a Boolean. When it is nonzero, GetMxData sorts the grid ascending on the
        ''' MainKey column before reading it back, so the saved order follows that column.
        ''' </summary>
        Dim SortF As Short                            'Mx一覧表表示でのソート項目指定
        ''' <summary>
        ''' A row whose MainKey cell starts with this text is left out when the grid is saved. An
        ''' empty string disables the check, because KeyLen becomes 0.
        ''' </summary>
        Dim DelChr As String                           '削除マーク文字
        Dim SortKey1 As Short                         'SortKey 0:No,,
        Dim SortKey2 As Short
    End Structure

    Private Const TkNamLen As Short = 16
    Private TK As TkStrct
    Private Const MaxTkS As Short = 101
    Private Const MaxTkC As Short = 17

    Structure TkStrct
        ''' <summary>
        ''' Fixed-length field of TkNamLen (16) characters, both for VB file I/O (VBFixedString) and
        ''' for marshalling as an inline array (ByValArray).
        ''' </summary>
        <VBFixedString(TkNamLen), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=TkNamLen)> Dim TkName() As Char
        Dim Sq() As Short
        Dim Cq() As Short
        Dim Sdiv25 As Short
        Dim Sdiv5 As Short
        Dim mode As Short
        ' Max 500 x5(0:品番 1:メーカー2:品名3:単価4:在庫)

        Dim TkData() As String
    End Structure

    Private MxPr As MxPrStrct
    Private Const MaxMxPrS As Short = 101
    Private Const MaxMxPrC As Short = 17
    ''' <summary>
    ''' Working copy of the table, shared by the read, display, grid read-back and write steps. The
    ''' first index is the item (0..ItemQ-1) and the second is the row (0..DataQ-1); only the last
    ''' dimension is grown with ReDim Preserve.
    ''' </summary>
    Private data(,) As String

    Structure MxPrStrct
        Dim Sq() As Short                               ' 0以外:印字項目 0:空白
        Dim Cq() As Short                               ' Sqに対する文字数
        Dim Sdiv25 As Short                             ' 空白数/2.5 (1行内)
        Dim Sdiv5 As Short                              ' 空白数 - Sdiv25*2.5 (1行内)
        Dim mode As Short
        Dim PrQ() As Short
        Dim AllPrQ As Short                             '印字総数
        <VBFixedArray(2)> Dim SubPrQ() As Short         '単項印刷数

        ''' <summary>
        ''' A VBFixedArray field is not allocated when the structure is created, so this must run
        ''' before SubPrQ is used. ReDim SubPrQ(2) gives three elements, 0 to 2.
        ''' </summary>
        Public Sub Initialize()
            ReDim SubPrQ(2)
        End Sub
    End Structure

    ''' <summary>
    ''' Set True just before each ShowDialog. A value still True when the dialog returns counts as a
    ''' cancel. MxWorkPrcs case 3 clears it to have the edited data saved.
    ''' </summary>
    Public MxCancelF As Boolean
    ''' <summary>
    ''' Mode of the dialog, set by MxRgst (0) and MxSlct (1). It switches the label text, the first
    ''' button caption and grid editability, and makes CheckMxData accept every value.
    ''' </summary>
    Public MxWorkF As Short                         '1:選択一覧表

    Public MxBoxOnlyF As Boolean
    '
    '      資料名(String)を渡して、そのファイルの初期設定後
    '      資料ファイルとグリッドを開き、表示処理する。
    '
    Dim MxType As Short
    ''' <summary>
    ''' Direction flags for ConvAdrsMark. CRtoXY turns mark text into a digit code when a CSV is
    ''' read; XYtoCR turns the code back into text when it is written.
    ''' </summary>
    Private Const CRtoXY As Short = 0
    Private Const XYtoCR As Short = 1
    ''' <summary>
    ''' MxSlct sets this True. While it stays True, the selection returns only item 1 of the chosen
    ''' row.
    ''' </summary>
    Public LblGrpF As Boolean                       '宛名グループラベル印刷で選択対象

    Private RegNam() As String
    Private RegNamQ As Short
    Private Const NoLblName As String = "該当ラベル無し"

    ''' <summary>
    ''' OLE colour values handed to SetColorFromOle for the one-line help label and its frame.
    ''' </summary>
    Private Const ColfraOnePtHelp As Integer = 15269887
    Private Const CollblOnePtHelp As Integer = 4218912
    Private Const ColOnePtHelpFrame As Integer = 13688285

    ''' <summary>
    ''' Font and colour sets supplied by SetFont and SetColor. When they were never set
    ''' (InitializedFlag False), SetCtrlFont and SetCtrlColor fall back to the default sets.
    ''' </summary>
    Private Font205 As BaseLib205.FontStrct
    Private Color205 As BaseLib205.ColorStrct

    ''' <summary>
    ''' Takes effect on the next MxInit, which applies Font205 through SetCtrlFont.
    ''' </summary>
    Public Sub SetFont(ByVal FT As BaseLib205.FontStrct)
        Font205 = FT
    End Sub

    Public Sub SetColor(ByVal CS As BaseLib205.ColorStrct)
        Color205 = CS
    End Sub

    ''' <summary>
    ''' Edit dialog for a whole table. It returns -1 when the file check is cancelled or the read
    ''' fails, and -2 when the dialog is cancelled or the save fails. After a save it returns the
    ''' saved row count; when the dialog closes with no change it returns the row count read.
    ''' ReReadF becomes True when the user asked for another file. MxFile is replaced by the chosen
    ''' address file name only when MxWriteAdrs returns more than 0; saving three rows gives f = 3,
    ''' so MxFile is updated and 3 is returned.
    ''' </summary>
    Function MxRgst(ByRef MxFile As String, ByVal Dtype As Short, Optional ByRef ReReadF As Boolean = False) As Short
        Dim DataQ2 As Short
        Dim EndF As Boolean
        Dim f As Short
        With frmMX
            MxWorkF = 0                                 '登録更新対象
            MxType = Dtype
            MX.SortKey1 = 0
            MX.SortKey2 = 0
            MX.FileName = MxFile
            .Cursor = Cursors.WaitCursor
            If MxType = MxAddressNm Then
                ' FileCheck returning -1 aborts. Returning 1 blanks the name, and MxReadAdrs
                ' returns 0 with an empty table for an empty name, so editing starts from no rows.
                f = FileCheck(MX.FileName)              'ﾌｧｲﾙﾁｪｯｸ処理
                If f = -1 Then
                    MxRgst = -1                         'ｷｬﾝｾﾙ
                    Exit Function
                ElseIf f = 1 Then
                    MX.FileName = ""
                End If
                ' AdrsItemQ sets the number of item slots in data. The ItemQ output is then
                ' replaced by AdrsItemQ, so the grid always has that fixed column count whatever
                ' the CSV line widths were.
                f = MxReadAdrs(MX.FileName, AdrsItemQ, data, MX.DataQ, MX.ItemQ)
                MX.ItemQ = AdrsItemQ
            Else
                ' MxRead takes ItemQ from the file header, or leaves it unchanged when the file
                ' does not exist.
                f = MxRead(MX.FileName, MX.ItemQ, MX.DataQ, data)
            End If
            .Cursor = Cursors.Default
            ' MxRead returns 1 and MxReadAdrs -1 when the file cannot be read.
            If f <> 0 Then
                MxRgst = -1
                Exit Function
            End If
            ' Runs after the read. The address definition sizes its arrays from the MX.ItemQ just
            ' set, and the variable-name definition forces ItemQ to 2.
            MxDefine(MX.FileName)                       '項目,デフォールト設定
            ' Row count before clamping; it is what MxRgst returns when the dialog closes without
            ' changes.
            DataQ2 = MX.DataQ
            If MX.DataQ <> 0 Then
                ' For example, 120 rows read with MaxDataQ 100 keep rows 0..99. Only the row
                ' dimension shrinks, which ReDim Preserve allows.
                If MX.DataQ > MX.MaxDataQ Then
                    MX.DataQ = MX.MaxDataQ
                    ReDim Preserve data(MX.ItemQ - 1, MX.DataQ - 1)
                End If
            End If
            With frmMX
                Call MxInit()                           'Bottun設定

                Do
                    ' The dialog is shown again only when the address save-name prompt was
                    ' cancelled (EndF). On that pass MxChngF is kept, so the pending edits are
                    ' still saved next time; on every other pass it is reset.
                    If EndF = True Then EndF = False Else .MxChngF = False
                    MxCancelF = True
                    .MxFileChngF = False
                    SetAdrsPos(frmMX)
                    .ShowDialog()
                    If .MxFileChngF Then ReReadF = True
                    If MxCancelF = True Then
                        MxRgst = -2                     'Cancel
                    Else
                        ' Position and column widths are stored only on a non-cancelled close, so
                        ' SetAdrsPos and MxInit reuse them next time.
                        GetAdrsPos(frmMX)                   '位置、大きさの記憶
                        GetMxGridSize(frmMX.Dgrid)
                        If .MxChngF = True Then
                            .Cursor = Cursors.WaitCursor
                            ' Replaces data and MX.DataQ with the grid contents before writing.
                            Call GetMxData()
                            If MxType = MxAddressNm Then
                                ' An empty name from the prompt is taken as a cancelled save. EndF
                                ' loops back to the dialog, and MxRgst is not set on this pass.
                                MX.FileName = SaveFileName(MX.FileName, "保存するファイル名を設定してください。", "", 1)
                                If MX.FileName = "" Then
                                    EndF = True
                                Else
                                    ' Returns the rows written, or -1 on error.
                                    f = MxWriteAdrs(MX.FileName, data, MX.DataQ, MX.ItemQ)
                                    If f > 0 Then MxFile = MX.FileName
                                End If
                            Else
                                f = MxWrite(MX.FileName, MX.ItemQ, MX.DataQ, data)
                                ' MxWrite returns 1 for a failed save, MxWriteAdrs -1.
                                If f > 0 Then f = -1
                            End If
                            .Cursor = Cursors.Default
                            If Not EndF Then
                                ' A failed write of either kind reaches here as a negative f and
                                ' is reported as -2.
                                If f < 0 Then MxRgst = -2 Else MxRgst = MX.DataQ
                            End If
                        Else
                            ' Unchanged data: the pre-clamp count saved in DataQ2 is returned and
                            ' nothing is written.
                            MxRgst = DataQ2
                        End If
                    End If
                Loop Until Not EndF
                ' Closed once, after the loop, so a dialog that is shown again is reused rather
                ' than rebuilt.
                .Close()                   '2003.10.9 DeactiveにﾌｫｰｶｽをとらせたままCloseすると再表示できない(.Show())
            End With
        End With
    End Function

    ''' <summary>
    ''' Rebuilds data from the grid. It scans rows from the bottom to find the last row holding any
    ''' non-blank cell, then copies rows 1 to that row, skipping delete-marked ones; blank rows in
    ''' between are kept. Example: a 10-row grid with data in rows 1–4 and 6, where row 3's key
    ''' starts with "***", gives FstCR = 6 and keeps rows 1, 2, 4, 5 and 6, so DataQ = 5.
    ''' </summary>
    Private Sub GetMxData()
        Dim Buf As String
        Dim KeyChr As String
        Dim KeyLen As Short

        Dim EndF As Boolean
        Dim i As Integer
        Dim DataLine As Integer
        Dim FstCR As Integer
        Dim DataQ2 As Integer
        Dim MainKeyF As Boolean

        With frmMX.Dgrid

            KeyChr = MX.DelChr
            KeyLen = Len(KeyChr)
            ' Delete filtering needs both a key column and a mark; an empty DelChr already gives
            ' KeyLen 0.
            If MX.MainKey = 0 Then KeyLen = 0

            If MX.SortF Then                                            'GridのSort
                Dim GC As DataGridViewColumn
                ' The 1-based item and data numbers used here are turned into grid indices by
                ' GetColNm and GetRowNm, here and in every cell access below.
                GC = .Columns(.GetColNm(MX.MainKey))
                .Sort(GC, System.ComponentModel.ListSortDirection.Ascending)

            End If
            FstCR = 0
            DataQ2 = 0
            ' Starts with one empty row slot. With an all-blank grid this stays in place while
            ' MX.DataQ becomes 0.
            ReDim data(.ItemCount - 1, 0)
            MainKeyF = False
            ' If no non-blank cell is found, the loop ends with DataLine 0 and MainKeyF False, and
            ' nothing is copied.
            For DataLine = .DataCount To 1 Step -1                 'Gridの下から上へ　ﾃﾞｰﾀの最終行を求める
                For i = 1 To .ItemCount
                    If RTrim(CStr(.Item(.GetColNm(i), .GetRowNm(DataLine)).Value)) <> "" Then
                        MainKeyF = True                                     '非ブランクデータ有り
                        Exit For
                    End If
                Next
                If MainKeyF Then Exit For
            Next
            FstCR = DataLine
            If MainKeyF Then                                 'Mxデータ有りのとき
                For DataLine = 1 To FstCR
                    EndF = False
                    If KeyLen Then                              '退避フラグ付きならそのチェック
                        Buf = CStr(.Item(.GetColNm(MX.MainKey), .GetRowNm(DataLine)).Value)
                        ' Prefix test on the raw key cell. With DelChr "***", KeyLen is 3 and a
                        ' cell "***abc" is dropped.
                        If Left(Buf, KeyLen) = KeyChr Then EndF = True       '退避データは退避
                    End If
                    If Not EndF Then
                        DataQ2 = DataQ2 + 1
                        ' Grows the row dimension by one for each kept row, so data ends with
                        ' exactly DataQ2 rows.
                        ReDim Preserve data(.ItemCount - 1, DataQ2 - 1)
                        For i = 1 To .ItemCount
                            Buf = CStr(.Item(.GetColNm(i), .GetRowNm(DataLine)).Value)
                            data(i - 1, DataQ2 - 1) = Buf
                        Next
                    End If
                Next
            End If

            MX.DataQ = DataQ2
        End With
    End Sub

    ''' <summary>
    ''' Shows the table for picking one row. It returns -1 on a read error or an empty table, 0 when
    ''' cancelled, and otherwise the chosen 1-based row number. dt is filled 1-based: only dt(1)
    ''' when LblGrpF is True, otherwise dt(1..ItemQ). With exactly one row the dialog is skipped and
    ''' row 1 is returned.
    ''' </summary>
    Function MxSlct(ByRef MxFile As String, ByRef Dtype As Short, ByRef LstNm As Short, ByRef dt() As String) As Short
        '
        '   ＭＸデータの一覧表表示、１行(Mxデータ)の選択処理
        '       Mxデータ数１なら、選択処理をしないで最終行を選択したものとする
        '
        Dim s2 As Short
        Dim i As Short
        Dim f As Short
        Dim fm As Form = frmMX

        MxWorkF = 1                                             '選択一覧表
        ' Set before the dialog opens; the item-1-only branch below is taken unless this is
        ' cleared while the dialog is open.
        LblGrpF = True
        MxType = Dtype
        MX.FileName = MxFile
        fm.Cursor = Cursors.WaitCursor
        f = MxRead(MX.FileName, MX.ItemQ, MX.DataQ, data)
        fm.Cursor = Cursors.Default
        ' After the read, as in MxRgst: the definition is sized from the item count read.
        MxDefine(MxFile)
        If f <> 0 Then
            MxSlct = -1     'error
            Exit Function
        End If
        With frmMX
            If MX.DataQ = 0 Then
                MxSlct = -1                           'データなし
                Exit Function
            ElseIf MX.DataQ = 1 Then
                s2 = 1                                'データ有り　１行目を選択
                ' Continues at Next1 with s2 = 1, so dt is filled and .Close is called without the
                ' dialog ever being shown.
                GoTo Next1
            Else
                ' Same cap as in MxRgst, before the grid is built from data.
                If MX.DataQ > MX.MaxDataQ Then
                    MX.DataQ = MX.MaxDataQ
                    ReDim Preserve data(MX.ItemQ - 1, MX.DataQ - 1)
                End If
            End If
            MxInit()                                           'Bottun設定
            MxCancelF = True
            CenterForm2(fm, frmMain)                                  '2003.08.31 位置を保存しないと前回位置
            Beep()
            .ShowDialog()
            Beep()                                              '2004.4.28
            If MxCancelF Then                                    'ｷｬﾝｾﾙなら選択なし
                MxSlct = 0
            Else
                ' The current grid row is turned into a data row number with GetDataY, so the
                ' value indexes data directly.
                s2 = .Dgrid.GetDataY(.Dgrid.CurrentCell.RowIndex)    '選択行
Next1:
                If LblGrpF Then                                 'mxLabel印刷
                    ' dt(0) is left unused so that dt(1) holds item 1, matching the ItemQ branch
                    ' below.
                    ReDim dt(1)
                    For i = 1 To 1
                        dt(i) = data(i - 1, s2 - 1)
                    Next
                Else
                    ReDim dt(MX.ItemQ)
                    For i = 1 To MX.ItemQ
                        dt(i) = data(i - 1, s2 - 1)
                    Next
                End If
                MxSlct = s2 '選択行の返送
                .Close()                                           '2003.10.9
            End If
        End With
    End Function

    ''' <summary>
    ''' Returns row Nm (1-based) into dt, indexed 0-based here unlike MxSlct, without any dialog.
    ''' dtQ gets the row count as read, before capping. Returns -1 when the read fails or Nm exceeds
    ''' the row count, for example Nm = 6 with 5 rows, and 0 on success. Only the upper bound of Nm
    ''' is checked.
    ''' </summary>
    Function MxGet(ByRef MxFile As String, ByRef Nm As Short, ByRef Dtype As Short, ByRef dt() As String, ByRef dtQ As Short) As Short
        '
        '  ＭＸデータの一覧表表示、１行(Mxデータ)の選択処理
        '
        Dim i As Integer
        Dim f As Integer

        MxType = Dtype
        ' Applied before the read. For MxVarNameNm it sets ItemQ to 2, which MxRead then replaces
        ' with the count in the file header.
        MxDefine(MxFile)
        MX.FileName = MxFile
        frmMX.Cursor = Cursors.WaitCursor
        f = MxRead(MX.FileName, MX.ItemQ, MX.DataQ, data)
        frmMX.Cursor = Cursors.Default
        dtQ = MX.DataQ
        If f <> 0 Then
            MxGet = -1     'error
            Exit Function
        End If
        If MX.DataQ < Nm Then                                       'データなし
            MxGet = -1
            Exit Function
        End If
        If MX.DataQ > MX.MaxDataQ Then
            MX.DataQ = MX.MaxDataQ
            ReDim Preserve data(MX.ItemQ - 1, MX.DataQ - 1)
        End If
        ReDim dt(MX.ItemQ - 1)
        For i = 1 To MX.ItemQ
            dt(i - 1) = data(i - 1, Nm - 1)
        Next
        MxGet = 0 'ＯＫ
    End Function

    ''' <summary>
    ''' Address tables only. When the form is visible, the grid is refitted to the form and the
    ''' button frame is moved with it, keeping the same gap below the grid; a gap of 8 stays 8 after
    ''' the grid grows.
    ''' </summary>
    Public Sub MxFormResize(ByRef f As frmMX)

        Dim DevideDtLen As Short
        If MxType <> MxAddressNm Then Exit Sub
        With f
            If .Visible Then

                ' Measured before resizing, so the gap survives the change in grid height.
                DevideDtLen = .fraTool.Top - .Dgrid.Bottom
                Call SetMxGridSize(.Dgrid, f)

                .fraTool.Top = .Dgrid.Bottom + DevideDtLen

            End If
        End With
    End Sub

    ''' <summary>
    ''' BtmInt -1000 means that no value was passed. The space under the grid then comes from
    ''' GridBottomSpace, which MxInit records.
    ''' </summary>
    Private Sub SetMxGridSize(ByRef Grid As DataGrid205.DataGrid205, ByRef Pform As Form, Optional ByVal BtmInt As Short = -1000)              '2004.5.7

        If BtmInt = -1000 Then BtmInt = GridBottomSpace     'FormBottom と GridBottomとの間隔
        With Grid
            ' Equal left and right margins: the grid's Left is used on both sides, plus the window
            ' frame width on both sides.
            .Width = Pform.Width - (.Left * 2) - WinFrameWidth * 2
            .Height = Pform.Height - .Top - BtmInt
        End With
    End Sub

    ''' <summary>
    ''' Copies each column width and the grid size into the IT fields that MxInit reads back for
    ''' address tables.
    ''' </summary>
    Private Sub GetMxGridSize(ByVal Grid As DataGrid205.DataGrid205)
        Dim i As Short
        With Grid
            For i = 0 To .ColumnCount - 1
                IT.AdrsGridItemWidth(i) = .Columns(i).Width
            Next
            IT.AdrsGridHeight = .Height
            IT.AdrsGridWidth = .Width
        End With
    End Sub

    ''' <summary>
    ''' Restores the stored form position, unless nothing has been stored yet (grid height 0) or the
    ''' point lies outside the primary screen's working area; in those cases the form is centred.
    ''' For example, a stored X of 2000 on a 1920-wide working area centres the form.
    ''' </summary>
    Private Sub SetAdrsPos(ByRef f As Form)
        Dim wa As Rectangle

        wa = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea
        If IT.AdrsGridHeight = 0 Or _
          (IT.AdrsPosX < 0 Or IT.AdrsPosX > wa.Width) Or _
          (IT.AdrsPosY < 0 Or IT.AdrsPosY > wa.Height) Then
            CenterForm(f)
        Else
            f.Left = IT.AdrsPosX
            f.Top = IT.AdrsPosY
        End If
    End Sub

    ''' <summary>
    ''' Stores the form's top-left corner for SetAdrsPos.
    ''' </summary>
    Private Sub GetAdrsPos(ByVal f As Form)
        With f
            IT.AdrsPosX = .Left
            IT.AdrsPosY = .Top
        End With
    End Sub

    ''' <summary>
    ''' Dialog button actions. 1 moves the current entry up and 2 deletes it; both mark the data as
    ''' changed only when the grid routine returns 0. 3 closes the dialog to load another file,
    ''' which MxRgst reports through ReReadF.
    ''' </summary>
    Sub MxWorkPrcs(ByVal index As Short)
        'Mx変更、削除、ファイル選択によるデータ変更などの処理
        '
        With frmMX
            With frmMX
                Select Case index
                    Case 1, 2
                        Select Case index
                            Case 1      '登録項目のひとつ上にデータ移動
                                If Grid205DataMove(.Dgrid) = 0 Then
                                    .MxChngF = True
                                End If
                            Case 2      '登録項目削除
                                If Grid205DataDelete(.Dgrid) = 0 Then
                                    .MxChngF = True
                                    ' The row counter in the status bar is refreshed after a
                                    ' delete.
                                    frmMX.DspDataQ(.Dgrid.DataCount)
                                End If
                        End Select
                    Case 3          '次の資料読込処理
                        .MxFileChngF = True
                        If .MxChngF = True Then
                            ' On answer 0 the dialog is closed as a confirmed one, so MxRgst saves
                            ' the edits before reporting the file change. Any other answer closes
                            ' it as a cancel and the edits are lost.
                            If frmMSG.MsgYesNo("変更したデータを保存しますか。", "別ファイル読込", frmMX, 0, 0, 0) = 0 Then
                                .MxCancel_Prcs()
                                ' Set after MxCancel_Prcs, so this is the value MxRgst reads once
                                ' ShowDialog returns.
                                MxCancelF = False
                            Else
                                .MxCancel_Prcs()
                            End If
                        Else
                            .MxCancel_Prcs()
                        End If
                End Select
            End With
        End With
    End Sub

    ''' <summary>
    ''' Buttons from an earlier call are disposed first, then SelBtnQ new buttons are created. Each
    ''' button's Tag carries its index, and MxSelCancelNm points to the last one, which is the
    ''' cancel button. SelBtnQ must be set before this runs, as MxInit does.
    ''' </summary>
    Public Sub cmdMxSelInit()
        'Select処理でのコマンドボタン初期設定
        '
        Dim i As Short
        With frmMX
            ' The buttons of an earlier call are taken out of fraTool first.
            If .cmdMxSel IsNot Nothing Then
                For i = 0 To UBound(.cmdMxSel)
                    .cmdMxSel(i).Dispose()
                Next
            End If
            ReDim .cmdMxSel(SelBtnQ - 1)         '登録項目、移動、までとキャンセル
            .MxSelCancelNm = SelBtnQ - 1
            For i = 0 To SelBtnQ - 1
                .cmdMxSel(i) = New Button

                With .cmdMxSel(i)
                    RemoveHandler .Click, AddressOf frmMX.cmdMxSel_Click
                    AddHandler .Click, AddressOf frmMX.cmdMxSel_Click
                    .Tag = i
                End With
            Next
            ' The buttons go into fraTool, so their positions set in MxInit are relative to that
            ' frame.
            .fraTool.Controls.AddRange(.cmdMxSel)
        End With
    End Sub
    ''' <summary>
    ''' 5 for address tables (register, move, delete, other file, cancel) and 2 otherwise (register
    ''' or select, cancel). Set in MxInit before the buttons are created.
    ''' </summary>
    Private SelBtnQ As Short                '7
    '
    '    初期表示処理
    '
    Private GridBottomSpace As Short '4.28
    Private GridBottomSpace2 As Short
    ''' <summary>
    ''' Builds the dialog from top to bottom: message label, help frame (address tables only), grid,
    ''' button frame and status bar. NextTop carries the next free y position and lw the widest
    ''' right edge. All margins come from the measured size of "A". The form is finally sized to
    ''' hold the grid and NextTop, and GridBottomSpace is recorded for later resizing.
    ''' </summary>
    Private Sub MxInit()
        'Mx設定（変更・登録）初期設定
        '
        Dim i As Integer
        Dim s1, s2, DataLine As Integer                 '  文字の大きさ
        Dim w1, w2 As Integer
        Dim NextTop As Integer
        Dim marX As Integer
        Dim marY As Integer
        Dim lw As Integer
        Dim SelBtnGap As Short
        Dim RawBtnBtm As Short
        Dim tbBorder As Short
        Dim EscMsg As String
        Dim ChkF, EditF As Boolean
        Dim BdStyle As Border3DStyle
        Dim BdSide As Border3DSide
        With frmMX
            If MxType = MxAddressNm Then
                SelBtnQ = 5
            Else
                SelBtnQ = 2
            End If
            Call cmdMxSelInit()                                     'CommandButton動的設定
            Call SetCtrlFont()                                      'ﾌｫﾝﾄの設定
            '
            '    文字の大きさを求める
            '
            GetStringSize(frmMX, "A", .Font.Name, .Font.Size, s1, s2, FontStyle.Regular)
            ' s1 is used as the character height and s2 as its width, so the margins are one line
            ' high and two characters wide.
            marY = s1 * 1                                       '余白
            marX = s2 * 2
            tbBorder = 0
            NextTop = marY

            '           Mxデータ入力動的作成
            '
            'ラベル表示
            '
            With .lblMsg
                EscMsg = "（ 作業中止＝[ESC] ）"
                If MxWorkF = 1 Then
                    .Text = "該当ﾃﾞｰﾀを選択して下さい。" & vbCrLf & _
                        "（ Ｗクリックするか、↓↑で選択して[Enter]を押す )" & EscMsg
                Else
                    .Text = "データを入力・訂正して［登録］ボタンを押す"
                    ' The delete hint is shown only when both a key column and a mark exist, the
                    ' same condition GetMxData uses to drop rows.
                    If (MX.MainKey > 0) And (MX.DelChr <> "") Then '削除表示
                        .Text = .Text & "（ 削除＝[" & Trim(MX.ItName(MX.MainKey)) & "]に [" & MX.DelChr & "]を入力 ）"
                    End If
                End If
                If MxType = MxAddressNm Then
                    .Text = .Text & " (フォームの位置・サイズおよび各項目の巾はマウスのドラグで変更可)"       '2005.3.27
                End If
                .Left = marX
                .Top = NextTop
                NextTop = .Top + .Height
                lw = .Width

            End With

            'Hｪｯﾌﾟ用帯板
            With .picHelpFrame
                If MxType = MxAddressNm Then
                    ' The 2 passed is the inset, in pixels, of the help button and label inside
                    ' the frame.
                    Call OnePtHelpSet(2)               ' Mxｽﾋﾟｰﾄﾞﾎﾞﾀﾝ初期設定
                    .Left = marX
                    .Top = NextTop + s1
                    NextTop = .Top + .Height
                    .Visible = True
                Else
                    .Visible = False
                End If
            End With


            'DataGrid
            With frmMX.Dgrid
                ' Selection mode gives a check-box column and read-only cells; register mode gives
                ' editable cells.
                If MxWorkF = 1 Then
                    ChkF = True
                    EditF = False
                Else
                    ChkF = False
                    EditF = True
                End If
                Call .InitialSet(MX.ItemQ, MX.DataQ, 1, ChkF)        '2004.1.5 CheckBox設定
                Call .MatrixSet(MX.ItemQ, MX.DataQ, 1, 4, EditF)
                Call .FontSet(Font205.FontM, Font205.FontS, Nothing)
                Dim musec(.ColumnCount - 1) As Integer                              'x方向
                Dim itnams(.ColumnCount - 1) As String
                Dim aln(.ColumnCount - 1) As System.Windows.Forms.DataGridViewContentAlignment

                For i = 0 To .ColumnCount - 1
                    ' A stored column width is reused only for address tables and only when it is
                    ' positive. Otherwise the width comes from measuring the header text.
                    If MxType = MxAddressNm And IT.AdrsGridItemWidth(i) > 0 Then          '住所録のときの各項目の巾
                        musec(i) = IT.AdrsGridItemWidth(i)
                    Else
                        GetStringSize(frmMX.Dgrid, MX.ItName(i), .Font.Name, .Font.Size, w1, w2, FontStyle.Regular)
                        musec(i) = .GetOffsetCellWidth(w2)
                    End If
                    itnams(i) = MX.ItName(i)
                    If i < .FixedColCount Then
                        aln(i) = DataGridViewContentAlignment.MiddleCenter
                    Else
                        aln(i) = DataGridViewContentAlignment.MiddleLeft
                    End If
                Next i

                '幅
                .SizeSet(musec, s1 * 1.5, MX.DspLinQ, s1 * 2.5, -1, -1)
                If MxType = MxAddressNm Then
                    If IT.AdrsGridHeight > 0 Then .Height = IT.AdrsGridHeight
                    ' A stored width is used when there is one. Otherwise the grid is narrowed to
                    ' fit inside frmMain with the side margins.
                    If IT.AdrsGridWidth > 0 Then .Width = IT.AdrsGridWidth Else If .Width > frmMain.Width - (marX * 2) Then .Width = frmMain.Width - (marX * 2) '2005.1.27
                End If
                '項目名
                Call .HdTitleSet(itnams, Nothing, Nothing)
                '行番号
                For DataLine = 0 To .DataCount - 1
                    .Item(0, DataLine).Value = MX.LineName(DataLine)
                Next
                '
                'データフォーム　左詰め
                Call .AlignSet(aln, DataGridViewContentAlignment.MiddleCenter)                             '行№項目名の中央合わせ

                .Top = NextTop + s1
                NextTop = .Top + .Height
                .Left = marX
                If .Width > lw Then lw = .Width
                .TabIndex = tbBorder : tbBorder += 1

                Call .SetData(data, Nothing)                                         'Itemデータの表示
            End With

            .fraSort.Visible = False                                        'SortOptionは見せない。

            SelBtnGap = 0
            ' Buttons are 60×26 and sit side by side 2 px apart. SelBtnGap holds the right edge of
            ' the previous button, so button 0 spans 2–62 and button 1 starts at 64.
            For i = 0 To SelBtnQ - 1
                SetDefaultButton(.cmdMxSel(i), 0, -2, -2)

                With .cmdMxSel(i)
                    .Height = 26
                    .Width = 60
                    .Top = 0
                    .Left = SelBtnGap + 2
                    .TabIndex = tbBorder : tbBorder += 1
                    RawBtnBtm = .Bottom
                    SelBtnGap = .Right
                    ' Case SelBtnQ - 1 is tested before Case 1, so with two buttons index 1
                    ' becomes the cancel button, not the move button.
                    Select Case i
                        Case 0
                            If MxWorkF = 1 Then
                                .Text = "選択確定"
                            Else
                                .Text = "登　録"
                            End If
                        Case SelBtnQ - 1
                            .Text = "中　止"
                        Case 1
                            .Text = "移　動"
                        Case 2
                            .Text = "削　除"
                        Case 3
                            .Text = "別ﾌｧｲﾙ"
                    End Select
                End With
            Next

            With .fraTool
                .BorderStyle = BorderStyle.None                '2006.12.6
                .BackColor = System.Drawing.Color.Transparent
                ' Placed half a line below the grid, and sized to the bottom and right edges of
                ' the button row.
                .Top = NextTop + (s1 / 2)
                .Left = marX
                .Height = RawBtnBtm
                .Width = SelBtnGap
                NextTop = .Bottom
                If .Right > lw Then lw = .Right
            End With
            '
            '   SBr の表示
            '
            BdStyle = Border3DStyle.Flat
            BdSide = Border3DSide.Right
            With .SS_DataQ
                .BorderStyle = BdStyle
                .BorderSides = CType(BdSide, ToolStripStatusLabelBorderSides)
            End With
            With .SS_MaxDataQ
                .BorderStyle = BdStyle
                .BorderSides = CType(BdSide, ToolStripStatusLabelBorderSides)
            End With
            With .SS_FileName
                .BorderStyle = BdStyle
                .BorderSides = CType(BdSide, ToolStripStatusLabelBorderSides)
            End With
            With .sbrMX
                .AutoSize = False
                .Dock = DockStyle.Bottom
                .Height = CInt(s1 * 1.6)
                frmMX.DspDataQ(MX.DataQ)
                .Items("SS_MaxDataQ").Text = "  登録可能数 : " & CStr(MX.MaxDataQ) & "  "   '2005.8.5 MAX数を表示
                Dim a2 As String
                Dim a1 As Short
                a2 = MX.FileName
                ' Cuts the path down to its last part. "C:\a\b.csv" becomes "b.csv"; once no "\"
                ' is left, InStr gives 0 and Mid(a2, 1) leaves the name as it is.
                Do
                    a1 = InStr(a2, "\")
                    a2 = Mid(a2, a1 + 1)
                Loop Until a1 = 0
                .Items("SS_FileName").Text = a2

            End With
            '
            '   Mxﾃﾞｰﾀ入力（選択）画面の大きさ
            '
            Call SetCtrlColor()                                                    'Color設定
            .Icon = MainIcon
            If MxWorkF = 1 Then
                .Text = MX.DataName & "選択"
            Else
                .Text = MX.DataName & "登録"
            End If

            ' The form is sized from the grid width and the stacked heights, plus the frame, title
            ' bar and status bar.
            .Width = (frmMX.Dgrid.Width) + (marX * 2) + (WinFrameWidth * 2)
            .Height = NextTop + marY + WinTitleHeight + (WinFrameWidth * 2) + frmMX.sbrMX.Height
            ' The space under the grid at this size, which SetMxGridSize keeps when the form is
            ' resized.
            GridBottomSpace = frmMX.Height - frmMX.Dgrid.Bottom
        End With
    End Sub
    ''' <summary>
    ''' Falls back to Font205Default, and failing that to Initialize("", ""), when no font set was
    ''' given. It must run after cmdMxSelInit because it sets fonts on the new buttons.
    ''' </summary>
    Private Sub SetCtrlFont()
        'Sub Form, Control の設定
        Dim i As Short

        With frmMX
            If Font205.InitializedFlag = False Then Font205 = Font205Default
            If Font205.InitializedFlag = False Then Font205.Initialize("", "")
            .Font = Font205.FontM

            .lblMsg.Font = Font205.FontSp
            .lblOnePtHelp.Font = Font205.FontSSp
            .cmdSubHelp.Font = Font205.FontSS

            For i = 0 To SelBtnQ - 1
                .cmdMxSel(i).Font = Font205.FontS
            Next

        End With
    End Sub
    Private Sub SetCtrlColor()
        'Sub Form, Control の設定
        Dim i As Short
        Dim Gra1, Gra2, grb0, graR As Gradient
        Dim bkc, bkc2 As Integer
        With frmMX
            If Not Color205.InitializedFlag Then Color205 = Color205Default
            If Not Color205.InitializedFlag Then Call Color205.Initialize()
            'Form Backcolor 設定
            bkc = Color205.LightBack
            ' Subtracts 24 from each of the three bytes of the OLE colour value to get a darker
            ' end colour for the gradient. For example, &HF0F0F0 becomes &HD8D8D8.
            bkc2 = bkc - (24 * &H10000 + 24 * &H100 + 24)
            Gra1 = New Gradient(bkc, bkc2, 1, True)
            graR = New Gradient(Color205.ButtonGradBegin, Color205.ButtonGradEnd, 1, True)           'Sp Button gradient

            Call SetColorFromOle(frmMX, -2, Color205.LightBack)

            Call SetColorFromOle(.lblMsg, Color205.Msg2, -2)
            Call SetColorFromOle(.lblOnePtHelp, CollblOnePtHelp, ColfraOnePtHelp)
            .lblOnePtHelp.BackColor = System.Drawing.Color.Transparent
            Call SetColorFromOle(.cmdSubHelp, Color205.ButtonFore, Color205.ButtonBack)
            SetGradientButton(.cmdSubHelp, graR)        '2005.5.10
            'Mx 説明用 Frame
            Call SetColorFromOle(.picHelpFrame, -2, ColOnePtHelpFrame)
            Call SetGradientControl(.picHelpFrame, Gra1)
            'DataGrid205
            frmMX.Dgrid.ColorSet(Color205.GridFore, _
                                 Color205.GridBack, _
                                 Color205.GridHdFore, _
                                 Color205.GridHdBack, _
                                 Color205.GridEditBack, _
                                 -2, _
                                 -2, _
                                 Color205.GridSelFore, _
                                 Color205.GridSelBack)
            Gra2 = New Gradient(bkc, bkc2, 0, True)
            ' Uses the form gradient for one part of the grid and a second gradient in the other
            ' direction (0 rather than 1) for another.
            SetGradientGrid(.Dgrid, 1, Gra1, 1, Gra2, 0, Nothing, 0)
            'Ｍｘ設定ボタン
            For i = 0 To SelBtnQ - 1
                Call SetColorFromOle(.cmdMxSel(i), Color205.ButtonFore, Color205.ButtonBack)
                SetGradientButton(.cmdMxSel(i), graR)        '2005.5.10

            Next

            'StatusBar
            With frmMX
                Dim SbrFC As System.Drawing.Color
                Dim SbrBC As System.Drawing.Color
                SbrFC = System.Drawing.ColorTranslator.FromOle(Color205.SbrFore)
                SbrBC = System.Drawing.ColorTranslator.FromOle(Color205.SbrBack)

                .SS_DataQ.ForeColor = SbrFC
                .SS_DataQ.BackColor = System.Drawing.Color.Transparent

                .SS_MaxDataQ.ForeColor = SbrFC
                .SS_MaxDataQ.BackColor = System.Drawing.Color.Transparent

                .SS_FileName.ForeColor = SbrFC
                .SS_FileName.BackColor = System.Drawing.Color.Transparent

                SetColorFromOle(.sbrMX, -2, Color205.SbrBack)
                'StatusBar Backcolor 設定
                bkc = Color205.DarkBack
                ' Same scheme as above with 48 per byte, giving a stronger darkening for the
                ' status bar gradient.
                bkc2 = bkc - (48 * &H10000 + 48 * &H100 + 48)
                grb0 = New Gradient(bkc, bkc2, 1, True)
                SetGradientControl(.sbrMX, grb0)

            End With


        End With
    End Sub

    ''' <summary>
    ''' Lays out the address-table help strip. The label sits to the right of the help button, and
    ''' the frame is sized around both. Picint is the inset; with 2 the button is placed at (2, 2)
    ''' and the label top at 8.
    ''' </summary>
    Private Sub OnePtHelpSet(ByRef Picint As Integer)
        'Mx設定での１行Help
        Dim s1, s2 As Integer
        Dim HelpStr As String
        With frmMX

            With .lblOnePtHelp                                      'Ｍｘ 設定 説明用 Label
                .AutoSize = True
                HelpStr = "[様１][様２]は 1=様:2=殿:3=御中:4=君:5=ちゃん:に置き換わり、それ以外ならそのまま印刷されます。"
                HelpStr = HelpStr & vbCrLf & "各項目はﾌｧｲﾙ印刷時には[外部変数]CSV1,CSV2,～と置き換わります。"
                HelpStr = HelpStr & "　「宛名１」+「様１」と印刷したい項目は、[外部変数]CSV1+2 と指定します。"
                .Text = HelpStr

                GetStringSize(frmMX.lblOnePtHelp, "漢", .Font.Name, .Font.Size, s1, s2, FontStyle.Regular)
                .Width = s2
                .Height = s1
                .Top = 6 + Picint
                .Left = 71

            End With

            With .cmdSubHelp
                .Top = Picint
                .Width = 65
                .Left = Picint
                ' The button height follows the label height, and the frame height below follows
                ' the button height, so the two stay in step.
                .Height = frmMX.lblOnePtHelp.Height + 12 - (Picint * 2)
                .Image = My.Resources.F1
                .Text = "ヘルプ"
                SetDefaultButton(frmMX.cmdSubHelp, 2, -2, -2)
            End With
            With .picHelpFrame
                .BorderStyle = BorderStyle.FixedSingle
                .Width = frmMX.lblOnePtHelp.Right + 6 + Picint
                .Height = frmMX.cmdSubHelp.Height + (Picint * 2) + 2
            End With
        End With
    End Sub

    ''' <summary>
    ''' Checks one edited cell. Result holds the kind of error (an index into Msg); what is returned
    ''' is 0 when the value passes, 1 when the user picks Retry and 2 when the user picks Cancel. In
    ''' selection mode every value passes.
    ''' </summary>
    Function CheckMxData(ByVal dt As String, ByVal x As Integer, ByVal y As Integer) As Short
        '
        ' MxData入力内容チェック
        '    x:列
        '    y:行
        '   0:ＯＫ
        '   1:内容 Error
        '   2:同じ登録有り
        Dim Buff As String
        Dim Msg(2) As String
        Dim Result As Short
        Dim r2 As Short
        If MxWorkF = 1 Then
            CheckMxData = 0
            Exit Function
        End If
        Msg(1) = "入力内容が異常です。"
        Msg(2) = "同じ登録名があります。"
        Result = 0
        ' A key cell starting with the delete mark passes with no further check. In the
        ' variable-name table, column 1 gets the blank and duplicate checks. Every other column
        ' gets only the numeric range check from ItCheck.
        If x = MX.MainKey And (MX.DelChr <> "") AndAlso Left(dt, Len(MX.DelChr)) = MX.DelChr Then                    '削除マークチェック
        ElseIf MxType = 2 And x = 1 Then    '変数名称の途中にブランクがある
            ' A blank name is an error only when the next row still holds a name, so blanks may
            ' appear only at the end of the list.
            If RTrim(dt) = "" Then          'ブランクの時ブランク以前にItemがあったらエラー
                If CheckSpace(x, y) = 2 Then
                    Result = 1
                Else
                    Result = 0
                End If
            ElseIf CheckSameName(dt, x, y) Then
                Result = 2
            Else
                Result = 0
            End If
        Else
            ' Val of non-numeric text is 0. With bounds "1" and "12", the value "13" or "abc" sets
            ' Result to 1.
            If MX.ItCheck(x, 0) <> "" Then
                If Val(dt) < Val(MX.ItCheck(x, 0)) Then
                    Result = 1
                End If
            End If
            If MX.ItCheck(x, 1) <> "" Then
                If Val(dt) > Val(MX.ItCheck(x, 1)) Then
                    Result = 1
                End If
            End If
        End If
        If Result Then
            Beep()
            Buff = Msg(Result) & vbCrLf & "([ｷｬﾝｾﾙ]なら登録処理を中止)"
            ' The message text is picked by Result: 1 for bad content, 2 for a duplicate name.
            If MsgBox(Buff, MsgBoxStyle.RetryCancel) = MsgBoxResult.Retry Then
                r2 = 1
            Else
                r2 = 2
            End If
            CheckMxData = r2
        Else
            CheckMxData = 0
        End If
    End Function

    ''' <summary>
    ''' Looks only at the cell below in the same column. Returns 1 when it is blank, 2 when it
    ''' holds data (a gap inside the list), and 0 when y is the last data row or past it.
    ''' </summary>
    Private Function CheckSpace(ByVal x As Integer, ByVal y As Integer) As Short
        ' 項目の途中にブランクがある場合（ブランクを押したとき）、
        ' それ以前の行が全てブランクなら OK
        With frmMX.Dgrid
            ' The last data row, or any row past it, has nothing below it to check, so it returns
            ' 0.
            If y < .DataCount Then
                If RTrim(CStr(.Item(.GetColNm(x), .GetRowNm(y + 1)).Value)) = "" Then
                    CheckSpace = 1
                    Exit Function
                End If
                CheckSpace = 2
            Else
                CheckSpace = 0
            End If
        End With

    End Function

    ''' <summary>
    ''' True when any other row holds the same trimmed text in column x. For example, "A" entered in
    ''' row 3 when row 1 already holds "A".
    ''' </summary>
    Private Function CheckSameName(ByVal argDt As String, ByVal x As Short, ByVal y As Short) As Boolean
        ' 外部変数名称の重複をチェック
        Dim nm As String
        Dim Dt As String
        Dt = RTrim(argDt)
        With frmMX
            Dim l As Integer
            Dim ElNm As Integer
            With frmMX.Dgrid
                ElNm = .GetColNm(x)
                ' The row being edited (y) is skipped so the cell does not match itself.
                For l = 1 To .DataCount
                    If l <> y Then
                        nm = RTrim(CStr(.Item(ElNm, .GetRowNm(l)).Value))
                        If Dt = nm Then Exit For
                    End If
                Next
                ' The For loop leaves l at DataCount + 1 only when it ran to the end without Exit
                ' For, which means no match was found.
                If l > .DataCount Then
                    CheckSameName = False
                Else
                    CheckSameName = True
                End If
            End With
        End With
    End Function
    ''' <summary>
    ''' Returns the item's ItKflg. The address definition sets 4 for its text fields, and every
    ''' other item keeps the 0 given by ReDim.
    ''' </summary>
    Public Function GetIME(ByVal ItNm As Short) As Short
        'IMEの設定(0:change 1:on 2:off)
        GetIME = MX.ItKflg(ItNm)
    End Function

    ''' <summary>
    ''' Reads a file written by MxWrite: a header of row count and item count, then each item value
    ''' in turn, trimmed of trailing spaces. The row count in the header is ignored, and rows are
    ''' counted as they are read. Returns 0 on success and 1 on any file error.
    ''' </summary>
    Function MxRead(ByRef FileName As String, ByRef ItemQ As Short, ByRef DataQ As Short, ByRef data(,) As String) As Short
        '
        'ＭＸﾃﾞｰﾀの読込処理
        '出力: ItemQ   項目数
        '      DataQ  データ行数
        '  戻り値: 0 : ＯＫ
        '          1 : ファイルERR
        '
        Dim r As Short
        Dim Item2 As String = ""
        Dim FileNm As Short                   ' File No.
        Dim i As Short

        On Error GoTo FileError
        FileNm = FreeFile()
        ' A missing file is not an error. It gives an empty table that keeps the ItemQ passed in.
        If Dir(FileName, FileAttribute.Normal) <> "" Then       'ファイルあり、空もあり得る
            FileOpen(FileNm, FileName, OpenMode.Input)
            If Not EOF(FileNm) Then
                Input(FileNm, r)
                Input(FileNm, ItemQ)                    '項目数
            End If
            ' If the file is empty, ItemQ keeps its incoming value.
            ReDim data(ItemQ - 1, 0)
            DataQ = 0
            Do
                ReDim Preserve data(ItemQ - 1, DataQ)
                For i = 1 To ItemQ
                    ' Stops at end of file, even in the middle of a row. With ItemQ 2 and five
                    ' values, two rows count and the fifth value is dropped, because DataQ is not
                    ' increased for that row.
                    If EOF(FileNm) Then Exit Do
                    Input(FileNm, Item2)
                    data(i - 1, DataQ) = RTrim(Item2)              'データに変換
                Next
                DataQ = DataQ + 1
            Loop Until EOF(FileNm)
            FileClose(FileNm)               'データファイルクローズ
            MxRead = 0
            Exit Function
            '
        Else                                    'ファイルなし
            ReDim data(ItemQ - 1, 0)
            DataQ = 0
            MxRead = 0
            Exit Function
        End If
' Resume clears the error and continues at the close, so the function returns 1 rather than
' raising.
FileError:
        Resume FileClose1
FileClose1:
        FileClose(FileNm)               'データファイルクローズ
        MxRead = 1 'Error
    End Function

    ''' <summary>
    ''' Writes the table in the layout MxRead expects. Returns 0 on success and 1 on any file error.
    ''' </summary>
    Function MxWrite(ByRef FileName As String, ByRef ItemQ As Short, ByRef DataQ As Short, ByRef data(,) As String) As Short
        '
        'ＭＸデータの書込処理
        '
        Dim FileNm As Short                   'File No.
        Dim i, j As Short

        On Error GoTo FileError
        FileNm = FreeFile()
        FileOpen(FileNm, FileName, OpenMode.Output)          'データファイルオープン
        ' Header order is DataQ then ItemQ, matching MxRead's reads of r and then ItemQ. WriteLine
        ' quotes strings, and Input removes those quotes.
        WriteLine(FileNm, DataQ, ItemQ)                              '項目数
        For j = 1 To DataQ
            For i = 1 To ItemQ
                ' One value per line, item by item within each row, in the order MxRead fills
                ' data.
                WriteLine(FileNm, data(i - 1, j - 1))                    'データに変換
            Next
        Next
        FileClose(FileNm)               'データファイルクローズ
        ' An empty table is written and then deleted, so the next MxRead takes the missing-file
        ' path and returns an empty table.
        If DataQ = 0 Then Kill(FileName)
        MxWrite = 0
        Exit Function
FileError:
        Resume FileClose1
FileClose1:
        FileClose(FileNm)               'データファイルクローズ
        MxWrite = 1
    End Function
    '#                       宛名ファイル読み込み住所入力用
    '#######################################################################################

    Function MxReadAdrs(ByVal FileName As String, ByVal MaxItemQ As Short, ByRef data(,) As String, ByRef DataQ As Short, ByRef ItemQ As Short) As Short
        '
        '             ＣＳＶファイルを配列に読み込む
        '   入力：    FileName       :  CSVファイル名
        '   入出力    data()         ： 文字配列
        '   出力：    DataQ          ： 行数
        '             ItemQ          ： 項目数
        '  --- バージョンアップ(Unicodeでの運用)
        ' 返値:   0   OK
        '        -1   エラー
        '
        Dim l As Integer
        Dim p, lx As Integer
        Dim ChrBuf As String
        Dim sp() As String
        Dim item As String
        Dim LnBuff As String
        Dim si As Short
        Dim Wline As System.IO.FileInfo

        ' Always starts with one empty row of MaxItemQ slots and zero counts, so every early
        ' return leaves a usable empty table.
        ReDim data(MaxItemQ - 1, 0)
        DataQ = 0
        ItemQ = 0
        ' An empty name means no file, as MxRgst sets it when the file check returns 1.
        If FileName = "" Then
            MxReadAdrs = 0
            Exit Function
        End If

        Try
            'ファイル有り
            Wline = My.Computer.FileSystem.GetFileInfo(FileName)
            If Wline.Exists = False Then
                MxReadAdrs = 0
                Exit Function
            End If
            ' A zero-length file is treated as an error, goes to the Catch, and returns -1.
            If Wline.Length < 1 Then Throw New System.Exception("ファイル内容が異常です")
            ' Shift-JIS (the ANSI code page of Japanese Windows), not UTF-8. A file saved in
            ' another encoding reads as garbled text.
            ChrBuf = My.Computer.FileSystem.ReadAllText(FileName, System.Text.Encoding.GetEncoding(932))   '2005.4.22
            ' Leading and trailing CR and LF are removed so that a final line break does not add
            ' an empty row.
            ChrBuf = ChrBuf.Trim(ControlChars.Cr, ControlChars.Lf)
            Do While Len(ChrBuf) > 0
                ' Lines are split only at CR+LF. A file using LF alone is read as one long line.
                p = InStr(ChrBuf, ControlChars.CrLf)         '１行ごとの処理
                If p > 0 Then
                    LnBuff = Left(ChrBuf, p - 1)
                    ChrBuf = Mid(ChrBuf, p + 2)
                Else
                    LnBuff = ChrBuf
                    ChrBuf = ""
                End If
                ' Plain comma split. Surrounding quote characters are removed per field, but a
                ' comma inside quotes still splits the field.
                sp = Split(LnBuff, ",")                      ' , 単位で配列化
                lx = UBound(sp) + 1                           '項目数
                ' ItemQ reports the result of IsMax over the field counts seen so far. Fields
                ' beyond MaxItemQ are not stored.
                ItemQ = CType(IsMax(ItemQ, lx), Short)
                DataQ = DataQ + 1 '行数
                ReDim Preserve data(MaxItemQ - 1, DataQ - 1)
                ' Missing fields become "". With MaxItemQ 12 and the line "A,様,B", item 2 becomes
                ' the code "1" and items 4–12 are empty.
                For si = 1 To MaxItemQ
                    If si > lx Then                          'CSVの項目数が規定より少なかった時は　''で置き換え届出データがﾌﾞﾗﾝｸなら無視　又はｴﾗｰ
                        data(si - 1, DataQ - 1) = ""
                    Else                                            '25.5.13ﾍﾞｰﾀから
                        item = sp(si - 1).Trim(ControlChars.Quote)
                        ' Mark text in items 2 and 5 becomes a digit code, and the first hyphen in
                        ' item 6 is removed, so "123-4567" becomes "1234567".
                        item = ConvAdrsMark(item, si, CRtoXY)
                        data(si - 1, DataQ - 1) = item
                    End If
                Next
            Loop
            MxReadAdrs = 0
        Catch ex As System.Exception
            FileClose(l)
            Beep()
            ErrDisp("住所録ファイル読み込み", ex.Message)
            MxReadAdrs = -1
        End Try


    End Function

    ''' <summary>
    ''' Builds the whole CSV text in memory and writes it once in code page 932. Each row ends with
    ''' CR+LF, fields are joined by commas, and nothing is quoted. Returns the number of rows
    ''' written, or -1 on error. DtQ and ItemQ default to the array bounds. ApndFlag False replaces
    ''' the file.
    ''' </summary>
    Function MxWriteAdrs(ByVal FileName As String, ByRef dt(,) As String, Optional ByVal DtQ As Integer = -1, Optional ByVal ItemQ As Integer = -1, Optional ByVal ApndFlag As Boolean = False) As Integer
        '
        '             配列データをＣＳＶファイルへ書き込む
        '   入力：    FileName       :  CSVファイル名
        '             ApndFlag       ： 追加(override のとき False)
        '   入力：    dt(,)          ： データ
        '             ItemQ          ： 項目数
        '             DtQ            :  データ行数
        '
        '   出力：    line       :     データ行数（error のとき -1）
        '  --- バージョンアップ(Unicodeでの運用)
        '
        Dim x, y As Integer
        Dim item As String
        Dim LineData As String

        If DtQ < 0 Then DtQ = UBound(dt, 2) + 1
        If ItemQ < 0 Then ItemQ = UBound(dt, 1) + 1
        Try
            LineData = ""
            For y = 1 To DtQ 'Incriment All
                For x = 1 To ItemQ 'Incriment All
                    item = CStr(dt(x - 1, y - 1))
                    ' Only non-empty values are converted. Codes in items 2 and 5 go back to mark
                    ' text, so "1" is written as "様" and "0" as "".
                    If item <> "" Then
                        item = item.Trim(ControlChars.Lf)
                        item = ConvAdrsMark(item, x, XYtoCR)
                    End If
                    LineData = LineData & item
                    If x = ItemQ Then
                        LineData = LineData & vbCrLf
                    Else
                        LineData = LineData & ","
                    End If
                Next
            Next
            ' Uses the same code page as MxReadAdrs, so the written file reads back with the same
            ' text.
            My.Computer.FileSystem.WriteAllText(FileName, LineData, ApndFlag, System.Text.Encoding.GetEncoding(932))
            MxWriteAdrs = DtQ
        Catch ex As System.Exception
            Beep()
            ErrDisp("住所録ファイル書き込み", ex.Message)
            MxWriteAdrs = -1
        End Try

    End Function

    ''' <summary>
    ''' Maps between mark text and digit codes for address items 2 and 5, and removes the first
    ''' hyphen from item 6 in either direction. On reading, only an exact match (after trimming)
    ''' becomes a code, so "様" gives "1" while "様方" stays unchanged.
    ''' </summary>
    Private Function ConvAdrsMark(ByVal dt As String, ByVal ItNm As Short, ByVal flag As Short) As Object
        '
        'ｺｰﾄﾞ←→ マーク文字列
        '
        Dim i As Short
        Dim Atype(5) As String

        Atype(0) = ""
        Atype(1) = "様"
        Atype(2) = "殿"
        Atype(3) = "御中"
        Atype(4) = "君"
        Atype(5) = "ちゃん"

        ' Items 2 and 5 are the two honorific columns in MxDefineAddress.
        If ItNm = 2 Or ItNm = 5 Then                               '住所録項目2,5の変換
            Dim Dt2 As String
            Dt2 = Trim(dt)
            If flag = CRtoXY Then
                For i = 1 To 5
                    If Dt2 = Atype(i) Then dt = Format(i, "") 'Change text to Code
                Next
            Else
                ' Only one digit from "0" to "5" is a code; Val turns it into the mark index.
                If Len(Dt2) = 1 AndAlso Dt2 >= "0" And Dt2 <= Format(5, "") Then dt = Atype(Val(Dt2))
            End If
        ElseIf ItNm = 6 Then                                    'default
            Dim r As Short
            ' Only the first hyphen is removed; "1-2-3" becomes "12-3".
            r = InStr(dt, "-")
            If r > 0 Then dt = Left(dt, r - 1) & Mid(dt, r + 1)
        End If
        ConvAdrsMark = dt
    End Function
    ''' <summary>
    ''' The table has two columns (1 and 2), so ItemQ is set to 2 even when no file was read.
    ''' Column 0 is the row-number column.
    ''' </summary>
    Private Sub MxDefineVarName(ByRef file As String)
        '
        ' 外部変数ファイルの場合
        '
        MxBoxOnlyF = True
        MX.DataName = "外部変数名表"
        MX.MaxDataQ = 100               '          Max  Mxデータ数
        MX.DspLinQ = 10                 '           DataGrid で表示する行数
        Dim ik As Short
        Dim i As Short

        MX.ItemQ = 2
        ik = MX.ItemQ + 1

        ' With MainKey 1 and DelChr "***", a name starting with "***" removes that row on save,
        ' and SortF 1 sorts the rows by name first.
        MX.MainKey = 1                  '          Mxを検索するキーNo  0:MX-No
        MX.SortF = 1                    '            Mx一覧表表示でのソート項目指定
        MX.DelChr = "***"                           '削除拡張文字

        ReDim MX.ItSpc(ik - 1)
        ReDim MX.ItName(ik - 1)
        ReDim MX.ItKflg(ik - 1)                        'IME制御ﾌﾗｸﾞ（0:chg 1:on 2:off)
        ReDim MX.ItCheck(ik - 1, 1)
        ' One row label for each allowed row, "1" to "100", placed in column 0 by MxInit.
        ReDim MX.LineName(MX.MaxDataQ - 1)                 'データNoﾌｨｰﾙﾄﾞ作成

        MX.ItName(0) = "  No. "            'データ　No ﾌｨｰﾙﾄﾞ
        i = 1

        MX.ItName(i) = "　 外部変数名 　　 "
        MX.ItSpc(i) = 20
        MX.ItCheck(i, 0) = "" : MX.ItCheck(i, 1) = ""
        i += 1
        MX.ItName(i) = "  　　 　　印 字 内 容  　　 　　    "
        MX.ItSpc(i) = 50
        MX.ItCheck(i, 0) = "" : MX.ItCheck(i, 1) = ""
        For i = 1 To MX.MaxDataQ
            MX.LineName(i - 1) = Format(i, "")                  'データ　No ﾌｨｰﾙﾄﾞ
        Next

    End Sub

    ''' <summary>
    ''' Sizes its arrays from the current MX.ItemQ and fills entries 0 to 12. MX.ItemQ must
    ''' therefore be 12 or more before this runs; MxRgst sets it from AdrsItemQ just before.
    ''' </summary>
    Private Sub MxDefineAddress()
        '
        ' 住所録の場合
        '
        frmMX.MxHelpFile = HelpFile
        frmMX.MxHelpID = 106                                        '結合と面分割本
        MxBoxOnlyF = True
        MX.DataName = "住所録"
        MX.MaxDataQ = MaxAdrsQ                  '          Max  Mxデータ数
        MX.DspLinQ = 12                         '           DataGrid で表示する行数
        Dim ik As Short
        Dim i As Short
        ik = MX.ItemQ + 1
        MX.MainKey = 1                         '          Mxを検索するキーNo  0:MX-No
        ' No sort and no delete mark, so GetMxData keeps every row up to the last non-blank one,
        ' in grid order.
        MX.SortF = 0                           '            Mx一覧表表示でのソート項目指定
        MX.DelChr = ""                         '削除拡張文字

        ReDim MX.ItSpc(ik - 1)
        ReDim MX.ItName(ik - 1)
        ReDim MX.ItKflg(ik - 1)                        'IME制御ﾌﾗｸﾞ（0:chg 1:on 2:off)
        ReDim MX.ItCheck(ik - 1, 1)
        ReDim MX.LineName(MX.MaxDataQ - 1)                 'データNoﾌｨｰﾙﾄﾞ作成

        i = 0
        MX.ItName(0) = " No."               'データ　No ﾌｨｰﾙﾄﾞ
        i += 1
        MX.ItSpc(i) = MaxAdrsNameSp
        MX.ItName(i) = "宛名１"
        MX.ItCheck(i, 0) = "" : MX.ItCheck(i, 1) = ""
        ' ItKflg 4 is set only on the name, title and address fields; the other items keep 0.
        MX.ItKflg(i) = 4                                    'IME制御ﾌﾗｸﾞで、ON 変換
        i += 1
        MX.ItSpc(i) = 1
        MX.ItName(i) = "様１"
        MX.ItCheck(i, 0) = "" : MX.ItCheck(i, 1) = ""
        i += 1
        MX.ItSpc(i) = MaxAdrsNameSp
        MX.ItName(i) = "肩書き"
        MX.ItCheck(i, 0) = "" : MX.ItCheck(i, 1) = ""
        MX.ItKflg(i) = 4
        i += 1
        MX.ItSpc(i) = MaxAdrsNameSp
        MX.ItName(i) = "宛名２"
        MX.ItCheck(i, 0) = "" : MX.ItCheck(i, 1) = ""
        MX.ItKflg(i) = 4
        i += 1
        MX.ItSpc(i) = 1
        MX.ItName(i) = "様２"
        MX.ItCheck(i, 0) = "" : MX.ItCheck(i, 1) = ""
        i += 1
        MX.ItSpc(i) = 7
        MX.ItName(i) = "〒"
        MX.ItCheck(i, 0) = "" : MX.ItCheck(i, 1) = ""
        i += 1
        MX.ItSpc(i) = MaxAdrsNameSp
        MX.ItName(i) = "住所１"
        MX.ItCheck(i, 0) = "" : MX.ItCheck(i, 1) = ""
        MX.ItKflg(i) = 4
        i += 1
        MX.ItSpc(i) = MaxAdrsNameSp
        MX.ItName(i) = "住所２"
        MX.ItCheck(i, 0) = "" : MX.ItCheck(i, 1) = ""
        MX.ItKflg(i) = 4
        i += 1
        MX.ItSpc(i) = 13
        MX.ItName(i) = "TEL 1"
        MX.ItCheck(i, 0) = "" : MX.ItCheck(i, 1) = ""
        i += 1
        MX.ItSpc(i) = 13
        MX.ItName(i) = "TEL 2"
        MX.ItCheck(i, 0) = "" : MX.ItCheck(i, 1) = ""
        i += 1
        MX.ItSpc(i) = 40
        MX.ItName(i) = "Mail"
        MX.ItCheck(i, 0) = "" : MX.ItCheck(i, 1) = ""
        i += 1
        ' Entry 12 is given an empty name and a width of 0.
        MX.ItSpc(i) = 0
        MX.ItName(i) = ""
        MX.ItCheck(i, 0) = "" : MX.ItCheck(i, 1) = ""
        ' Row labels "1" to MaxAdrsQ, used by MxInit for column 0.
        For i = 1 To MX.MaxDataQ
            MX.LineName(i - 1) = Format(i, "")                  'データ　No ﾌｨｰﾙﾄﾞ
        Next

    End Sub

    Private Sub MxDefineFmGrp(ByRef file As String)

    End Sub

    Private Sub MxDefineRsv()

    End Sub

    ''' <summary>
    ''' Loads the definition for MxType into MX. For any other type code, MX keeps whatever the
    ''' previous call left there.
    ''' </summary>
    Private Sub MxDefine(ByRef MxFile As String)
        '
        '   Mxファイルごとの定義
        '
        Select Case MxType
            Case MxVarNameNm
                MxDefineVarName(MxFile)
            Case MxAddressNm
                MxDefineAddress()

        End Select

    End Sub
End Module
