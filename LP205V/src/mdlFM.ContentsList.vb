' Builds, fills and reads back the two-grid entry form frmFM, using the module-level MX
' description and the three-dimensional data array, where index 0 is the header grid FmGridSub and
' index 1 is the main grid FmGrid. MxDefinePR sets MX's counts, titles and widths and sizes data;
' MxInit then reads those values to build each grid. MxInit stacks the message label, both grids,
' the help labels and a button row from top to bottom, carrying a running VertPoint and the widest
' width seen, and sizes the form from them. SetMxData copies data into the grids, and GetMxData
' copies edits back. Fm1ptHelpOn and GetIMEfm turn a grid cell into an item index for help text
' and input-mode flags.
Option Strict Off
Option Explicit On
Partial Module mdlFM

    ''' <summary>
    ''' Lays out frmFM from top to bottom. Each control is placed at VertPoint, and VertPoint then
    ''' moves to that control's bottom edge. flag 2 leaves BtnQ at 0, so every cmdFmSel2 button is
    ''' hidden. Any other flag shows five buttons, and a nonzero flag also disables the header grid.
    ''' </summary>
    Private Sub MxInit(ByRef flag As Short)
        Dim xp As Integer
        Dim i, j, BtnQ As Short
        Dim wdtl, MaxWidth, htL As Integer
        Dim Font80, FontB, FontS As System.Drawing.Font
        Dim HorzPoint, VertPoint, twpL As Integer
        Dim itwid() As Integer
        Dim itnam() As String
        Dim itali() As DataGridViewContentAlignment
        With frmFM
            ' Must come before the measurement below, because it assigns frmFM.Font, whose name
            ' and size are measured.
            SetCtrlFont()

            Dim twpS, thtS As Integer
            ' The size of one character in the form font becomes the layout unit: twpS for
            ' horizontal margins and widths, thtS for vertical gaps and heights.
            GetStringSize(frmFM, "A", frmFM.Font.Name, frmFM.Font.Size, thtS, twpS, FontStyle.Regular)      '半角英数標準フォントサイズ取得
            Font80 = Font205.FontSS
            FontB = Font205.FontM
            FontS = Font205.FontS
            '4ポイント起こし位置
            HorzPoint = twpS * 4

            Rem == MESSAGE =========================
            With frmFM.lblMsg
                .Text = "データを入力・訂正して、［登録］ボタンを押して下さい。"
                ' MaxWidth starts at the label width and grows to the widest grid or button row,
                ' which then sets the form width.
                MaxWidth = .Width
                VertPoint = .Top + .Height
                .Left = HorzPoint
            End With

            Rem == FLEX BOX ========================
            .FmGridInit()

            ' i is a running TabIndex, so the header grid, the main grid and the visible buttons
            ' get tab stops in that order.
            i = 0
            With .FmGridSub
                ' Index 0 of MX's arrays describes the header grid: its item count, data count and
                ' column titles.
                .InitialSet(MX.ItemQ(0), MX.DataQ(0), 0, False)
                .FontSet(FontB, FontS, Nothing)                       'フォント
                ReDim itwid(.ColumnCount - 1)
                ReDim itnam(.ColumnCount - 1)
                ReDim itali(.ColumnCount - 1)
                For j = 0 To .ColumnCount - 1
                    ' Each column's width comes from measuring its title text. The last
                    ' measurement left in wdtl is reused after the loop.
                    GetStringSize(frmFM, MX.ItName(0, j), FontB.Name, FontB.Size, wdtl, htL, FontStyle.Regular)
                    itwid(j) = .GetOffsetCellWidth(htL)
                    itnam(j) = MX.ItName(0, j)
                    itali(j) = DataGridViewContentAlignment.MiddleLeft
                Next
                ' The row size is 1.2 times the last measured wdtl. For example, a wdtl of 14
                ' gives CInt(16.8) = 17.
                .SizeSet(itwid, CInt(wdtl * 1.2), MX.DspLinQ(0), -1, -1, -1)
                .HdTitleSet(itnam, Nothing, Nothing)                           'レイアウト
                '::::::::::::ＫＥＹ User D ::::::::::::::::::::::::::::::::::::::::::::
                .AlignSet(itali, DataGridViewContentAlignment.MiddleCenter)
                ' The grid is pushed down by its own header height below the previous control.
                .Top = VertPoint + .ColumnHeadersHeight                                 'Gridの先頭位置
                VertPoint = .Top + .Height
                .Left = HorzPoint
                .Visible = True
                .TabIndex = i
                i = i + 1
                If .Width > MaxWidth Then
                    MaxWidth = .Width
                End If
            End With


            With frmFM.FmGrid
                .InitialSet(MX.ItemQ(1), MX.DataQ(1), 1, False)
                .FontSet(FontB, FontS, Nothing)                       'フォント
                ReDim itwid(.ColumnCount - 1)
                ReDim itnam(.ColumnCount - 1)
                ReDim itali(.ColumnCount - 1)
                For j = 0 To .ColumnCount - 1
                    GetStringSize(frmFM, MX.ItName(1, j), FontB.Name, FontB.Size, wdtl, htL, FontStyle.Regular)
                    itwid(j) = .GetOffsetCellWidth(htL)
                    itnam(j) = MX.ItName(1, j)
                    ' Fixed columns, such as the row-number column, are centered. Data columns are
                    ' left aligned.
                    If j < .FixedColCount Then
                        itali(j) = DataGridViewContentAlignment.MiddleCenter
                    Else
                        itali(j) = DataGridViewContentAlignment.MiddleLeft
                    End If
                Next
                .SizeSet(itwid, CInt(wdtl * 1.2), MX.DspLinQ(1), -1, -1, -1)
                .HdTitleSet(itnam, Nothing, Nothing)                           'レイアウト

                ' Column 0 holds the row labels from MX.LineName. MxDefinePR sets these to "1"
                ' through the field count.
                For j = 0 To .DataCount - 1
                    .Item(CShort(0), CShort(j)).Value = MX.LineName(1, CShort(j))
                Next

                '::::::::::::ＫＥＹ User D ::::::::::::::::::::::::::::::::::::::::::::
                .AlignSet(itali, DataGridViewContentAlignment.MiddleCenter)

                .Top = VertPoint + .ColumnHeadersHeight                                 'Gridの先頭位置
                VertPoint = .Top + .Height
                .Left = HorzPoint

                If .Width > MaxWidth Then
                    MaxWidth = .Width
                End If

                .TabIndex = i
                i = i + 1
                ' The grids are filled only after both are sized. SetGridReadOnly must run after
                ' this, because it decides from cell text that SetMxData has just written.
                SetMxData()
                SetGridReadOnly(frmFM.FmGrid)
            End With

            '###################################

            With frmFM.lblHelpT
                ' The help title starts one character height below the main grid.
                .Top = VertPoint + thtS
                .Height = thtS * 1.2
                .Width = twpS * 9
                .Padding = New Padding(2, 5, 2, 2)
                .Left = HorzPoint
                twpL = .Left + .Width
            End With

            With frmFM.lblHelp
                .Text = "説明表示"
                ' lblHelp sits to the right of lblHelpT and 0.3 of a character height lower. From
                ' here on, VertPoint follows lblHelp's bottom edge.
                .Top = frmFM.lblHelpT.Top + thtS * 0.3
                VertPoint = .Top + .Height
                .Left = twpL
            End With

            '##################################

            .cmdFmSelInit()

            If flag <> 2 Then
                frmFM.FmGrid.Enabled = True
                If flag <> 0 Then
                    BtnQ = 4
                    .FmGridSub.Enabled = False
                End If
                BtnQ = 5
                ' These indexes tie each action to a cmdFmSel2 slot for the rest of the module.
                ' FmSelPrRsv is placed outside the 0–4 range, so it matches no button here.
                FmSelEnd = 0
                FmSelPrint = 1
                FmSelMoveDown = 2
                FmSelMoveUp = 3
                FmSelCancel = 4
                FmSelPrRsv = -100

                .cmdFmSel2(FmSelEnd).Text = "登　録"
                .cmdFmSel2(FmSelPrint).Text = "印　刷"
                .cmdFmSel2(FmSelMoveDown).Text = "移動↓"
                .cmdFmSel2(FmSelMoveUp).Text = "移動↑"
                .cmdFmSel2(FmSelCancel).Text = "中  止"
                .ToolTip1.SetToolTip(.cmdFmSel2(FmSelMoveDown), "現在選択されているフィールドの登録順を変更します")
                .ToolTip1.SetToolTip(.cmdFmSel2(FmSelMoveUp), "現在選択されているフィールドの登録順を変更します")
            End If

            xp = 0
            VertPoint = VertPoint + thtS
            ' The first BtnQ buttons are placed left to right with a 1-pixel gap, and the rest are
            ' hidden. With five 65-wide buttons, xp ends at 5 × 66 = 330.
            For j = 1 To AllSelBtnQ
                If j <= BtnQ Then
                    SetDefaultButton(.cmdFmSel2(j - 1), 0, -2, -2)
                    With .cmdFmSel2(j - 1)
                        .Font = Font80
                        ' Tall enough for Mono to draw the caption (it leaves a text that does
                        ' not fit undrawn).
                        .Height = 24
                        .Width = 65
                        .Visible = True
                        .Top = VertPoint
                        .Left = HorzPoint + xp
                        xp += .Width + 1
                        .TabIndex = i
                        i = i + 1
                    End With
                Else
                    .cmdFmSel2(j - 1).Visible = False
                End If
            Next

            VertPoint = VertPoint + 20
            ' A button row wider than both grids widens the form.
            If xp > MaxWidth Then
                MaxWidth = xp
            End If

            Dim tBorderStyle As Border3DStyle = Border3DStyle.Flat
            Dim tBorderSides As Border3DSide = Border3DSide.Right
            With .SS_DataQ
                .BorderStyle = tBorderStyle
                .BorderSides = tBorderSides
            End With
            With .SS_MaxDataQ
                .BorderStyle = tBorderStyle
                .BorderSides = tBorderSides
            End With
            With .SS_ItSpace
                .BorderStyle = tBorderStyle
                .BorderSides = tBorderSides
            End With
            ' The status bar is docked to the form bottom. DspDataQ writes the registered field
            ' count, and the maximum comes from MX.MaxDataQ(1).
            With .SbrMx
                .AutoSize = False
                .Dock = DockStyle.Bottom
                .Height = thtS * 1.2
                DspDataQ()
                .Items("SS_MaxDataQ").Text = "  最大フィールド数 : " & CStr(MX.MaxDataQ(1)) & "  "
            End With

            .Icon = MainIcon

            ' The form width is the widest content plus the left margin on both sides. For
            ' example, MaxWidth 400 and HorzPoint 32 give 464.
            .Width = MaxWidth + (HorzPoint * 2)
            .Text = MX.DataName & "登録"

            .Height = VertPoint + (thtS * 4)
            ' Colors are applied after layout, and only to the BtnQ buttons that were made
            ' visible.
            SetCtrlColor(BtnQ)

        End With
    End Sub

    ''' <summary>
    ''' Sets which cells of a grid can be edited. The first item column is editable unless its text
    ''' starts with "(罫線)" or "(画像)". The last item column is always read-only, so a grid with one
    ''' item ends up with that column read-only.
    ''' </summary>
    Public Sub SetGridReadOnly(ByVal Grid As DataGrid205.DataGrid205)
        Dim m, n, j As Integer
        Dim i As Short
        Dim tx As String

        With Grid

            ' GetColNm and GetRowNm turn 1-based item and row numbers into grid cell positions.
            ' This module always reaches cells through them.
            m = .GetColNm(1)
            n = .GetColNm(.ItemCount)

            For i = 1 To .DataCount
                j = .GetRowNm(i)
                tx = RTrim(Grid.Item(m, j).Value)
                If Left(tx, Len("(罫線)")) = "(罫線)" Or _
                    Left(tx, Len("(画像)")) = "(画像)" Then
                    .Item(m, j).ReadOnly = True
                Else
                    .Item(m, j).ReadOnly = False
                End If
                .Item(n, j).ReadOnly = True

            Next
        End With


    End Sub

    ''' <summary>
    ''' Takes Font205 from Font205Default when it is not initialized, and initializes it if it still
    ''' is not, so the fonts assigned below are available.
    ''' </summary>
    Private Sub SetCtrlFont()
        With frmFM
            If Font205.InitializedFlag = False Then
                Font205 = Font205Default
            End If
            If Font205.InitializedFlag = False Then
                Font205.Initialize("", "")
            End If
            .Font = Font205.FontL
            .lblMsg.Font = Font205.FontSp
            .lblHelpT.Font = Font205.FontSS
            .lblHelp.Font = Font205.FontSp
            .SbrMx.Font = Font205.FontSp
        End With
    End Sub

    ''' <summary>
    ''' Uses the same fallback for Color205 as SetCtrlFont uses for fonts, then colors the form,
    ''' both grids, the first BtnQ buttons, the status bar and the help labels.
    ''' </summary>
    Private Sub SetCtrlColor(ByVal BtnQ As Short)
        Dim i As Short

        With frmFM
            If Color205.InitializedFlag = False Then
                Color205 = Color205Default
            End If
            If Color205.InitializedFlag = False Then
                Color205.Initialize()
            End If

            SetColorFromOle(frmFM, -2, Color205.LightBack)
            SetColorFromOle(.lblMsg, Color205.Msg1, -2)
            ' Made transparent after SetColorFromOle so the form background shows behind the
            ' message text.
            frmFM.lblMsg.BackColor = Color.Transparent

            Rem FLEX BOX =================================
            .FmGridSub.ColorSet(Color205.GridFore, Color205.GridBack, _
                                Color205.GridHdFore, Color205.GridHdBack, -2, -2, -2, -2, -2)
            .FmGrid.ColorSet(Color205.GridFore, Color205.GridBack, _
                             Color205.GridHdFore, Color205.GridHdBack, Color205.GridEditBack, -2, -2, _
                             Color205.GridSelFore, Color205.GridSelBack)

            ' Both gradients start at the light background and end at ColorOffset of it by
            ' -&H181818. They differ only in the direction argument, 1 or 0.
            Dim HdGradOb As New Gradient205.Gradient(Color205.LightBack, ColorOffset(Color205.LightBack, -&H181818), 1, True)   'グラデーション用オブジェクト
            Dim GblkGradOb As New Gradient205.Gradient(Color205.LightBack, ColorOffset(Color205.LightBack, -&H181818), 0, True)

            Gradient205.SetGradientGrid(.FmGridSub, Gradient205.GradDirection.Vertical2, HdGradOb, 0, Nothing, 0, Nothing, 0)
            ' Each grid's Tag is set to its grid index, 0 for the header grid and 1 for the main
            ' grid, matching MX and data.
            .FmGridSub.Tag = 0
            Gradient205.SetGradientGrid(.FmGrid, Gradient205.GradDirection.Vertical2, HdGradOb, Gradient205.GradDirection.Vertical2, GblkGradOb, 0, Nothing, 1)
            .FmGrid.Tag = 1

            Rem Button ===============================
            Dim obj As New Gradient205.Gradient(Color205.ButtonGradBegin, Color205.ButtonGradEnd, 1, True)   'グラデーション用オブジェクト

            For i = 0 To BtnQ - 1
                SetColorFromOle(frmFM.cmdFmSel2(i), Color205.ButtonFore, Color205.ButtonBack)
                Gradient205.SetGradientButton(frmFM.cmdFmSel2(i), obj)
            Next

            Rem Status Bar ===========================
            Dim Fore, Back As Color
            ' Color205 stores colors as OLE integers, so they are converted to Color before being
            ' assigned to the status labels.
            Fore = ColorTranslator.FromOle(Color205.SbrFore)
            Back = ColorTranslator.FromOle(Color205.SbrBack)
            .SS_DataQ.ForeColor = Fore
            .SS_DataQ.BackColor = Back
            .SS_MaxDataQ.ForeColor = Fore
            .SS_MaxDataQ.BackColor = Back
            .SS_ItSpace.ForeColor = Fore
            .SS_ItSpace.BackColor = Back
            SetColorFromOle(.SbrMx, -2, Color205.SbrBack)
            Dim ButtobK As New Gradient205.Gradient(Color205.ButtonBack, ColorOffset(Color205.ButtonBack, -&H181818), 1, True)   'グラデーション用オブジェクト
            Gradient205.SetGradientStatusLabel(.SS_DataQ, ButtobK)
            Gradient205.SetGradientStatusLabel(.SS_MaxDataQ, ButtobK)
            Gradient205.SetGradientStatusLabel(.SS_ItSpace, ButtobK)
            Gradient205.SetGradientControl(.SbrMx, ButtobK)


            Rem HELP =================================
            SetColorFromOle(.lblHelpT, Color205.ExtrFore, Color205.ExtrBack)
            SetColorFromOle(.lblHelp, Color205.Msg2, Color205.LightBack)
            .lblHelp.BackColor = Color.Transparent
        End With
    End Sub
    Private Sub SetCtrlFontVar()

    End Sub

    Private Sub SetCtrlColorVar(ByVal SnItQ As Short, ByVal VarItQ As Short)

    End Sub

    ''' <summary>
    ''' Copies data into both grids: data(1, item-1, row-1) goes to the main grid and data(0, ...)
    ''' to the header grid. data must be at least DataCount deep in its last dimension, and
    ''' MxDefinePR sizes it to MaxFldQ.
    ''' </summary>
    Private Sub SetMxData()
        Dim p, i As Integer


        With frmFM.FmGrid
            For p = 1 To .DataCount
                For i = 1 To .ItemCount
                    .Item(.GetColNm(i), .GetRowNm(p)).Value = data(1, i - 1, p - 1)
                Next
            Next
        End With
        With frmFM.FmGridSub
            For p = 1 To .DataCount
                For i = 1 To .ItemCount
                    .Item(.GetColNm(i), .GetRowNm(p)).Value = data(0, i - 1, p - 1)
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' Reads edits back into data. Only when PrRegF is set does it resize data to the current row
    ''' count and copy every main-grid cell. Otherwise the main-grid part of data keeps its earlier
    ''' values.
    ''' </summary>
    Private Sub GetMxData()
        Dim dt As String
        Dim i, j As Integer
        Dim sflag As Boolean

        With frmFM.FmGrid
            Dim k As Short                           'MAX項目
            k = 1
            If PrRegF = True Then
                sflag = True
                MX.DataQ(k) = CShort(.DataCount)      'フィールド数
                ' ReDim without Preserve clears the whole array, including the header-grid slots.
                ' That is why the header value is copied only after this point.
                ReDim data(k, .ItemCount - 1, MX.DataQ(k) - 1)
            Else
                sflag = False
            End If
            ' Rows are walked from last to first. Each row and item is written to its own slot, so
            ' the order does not change the result.
            For i = .DataCount To 1 Step -1
                If sflag = True Then
                    For j = 1 To .ItemCount
                        dt = CStr(.Item(.GetColNm(j), .GetRowNm(i)).Value)
                        data(k, j - 1, i - 1) = dt
                    Next
                End If
            Next
        End With

        With frmFM.FmGridSub
            ' Only the first item of the header grid's first row is copied back.
            data(0, 0, 0) = CStr(.Item(.GetColNm(1), .GetRowNm(1)).Value)
        End With
    End Sub

    Public Function CheckFmData(ByVal dt As String, ByVal x As Short, ByVal y As Short, ByVal Gnm As Short) As Short
        Dim flg As Boolean
        Dim msg(1) As String

        flg = False
        If flg = True Then
            msg(0) = "再 入 力"
            msg(1) = "登録中止"
            Beep()
            CheckFmData = frmMSG.Msg205(2, msg, "入力内容が異常です。", MX.DataName, frmFM, 0, 0)
        Else
            CheckFmData = 0
        End If

    End Function

    ''' <summary>
    ''' Returns 1 when the name is already taken, -1 when it cannot be used as a file name, and 0
    ''' otherwise. For FmDataType 0 it compares trimmed names against the first RegNamQ entries of
    ''' RegNam. A name with no match returns the default 0 and leaves ErMsg unchanged.
    ''' </summary>
    Private Function CheckRegName(ByRef dt As String, ByRef ErMsg As String) As Short             'データネームチェック
        Dim i As Short
        Dim wk As String

        If FmDataType = 0 Then
            For i = 1 To RegNamQ
                If RTrim(dt) = RTrim(RegNam(i - 1)) Then
                    ErMsg = "登録済みの名称です"
                    CheckRegName = 1
                    Exit Function
                End If
            Next
        Else
            ' For other data types, the name is free only if no file named name + ".lpv" exists in
            ' DataPath.
            wk = LinkPathFile(DataPath, dt) & ".lpv"
            If Dir(wk, FileAttribute.Normal) = "" Then
                ' Probes only when Dir found no file, so the probe's delete never removes an
                ' existing registration.
                If CheckFileName(wk, ErMsg) <> 0 Then
                    CheckRegName = -1
                Else
                    ErMsg = ""
                    CheckRegName = 0
                End If
            Else
                ErMsg = "登録済みの名称です"
                CheckRegName = 1
            End If
        End If

    End Function

    ''' <summary>
    ''' Checks that a name can be used by creating the file in random mode with record length 1000,
    ''' closing it and deleting it. Any exception along the way returns -1 with the exception
    ''' message.
    ''' </summary>
    Private Function CheckFileName(ByVal FileName As String, ByRef ErMsg As String) As Short    'ファイルネームチェック
        Dim FileNo As Integer
        Dim ex As Exception

        Try
            FileNo = FreeFile()
            FileOpen(FileNo, FileName, OpenMode.Random, , , 1000)
            FileClose(FileNo)
            Kill(FileName)
            ErMsg = ""
            CheckFileName = 0
        Catch ex
            ErMsg = ex.Message
            CheckFileName = -1
        End Try

    End Function
    ''' <summary>
    ''' Picks the input-mode flag from MX.ItKflg for a cell. In print registration on the main grid
    ''' it is chosen per row; otherwise it is chosen per item column.
    ''' </summary>
    Public Function GetIMEfm(ByRef col As Short, ByRef row As Short, ByRef Gnm As Short) As Short
        Dim rown As Short
        If PrRegF = True And Gnm = 1 Then
            rown = CShort(frmFM.FmGrid.GetRowNm(row))
        Else
            rown = CShort(frmFM.FmGrid.GetColNm(col))
        End If
        GetIMEfm = MX.ItKflg(Gnm, rown)
    End Function

    ''' <summary>
    ''' Shows MX.DataQ(1), the main grid's field count, in the status bar.
    ''' </summary>
    Private Sub DspDataQ()
        Dim disptextQ As String

        With frmFM
            disptextQ = "  登録済フィールド数 : " & CStr(MX.DataQ(1)) & "  "
            .SbrMx.Items("SS_DataQ").Text = disptextQ
        End With
    End Sub

    ''' <summary>
    ''' Sets the help text and the input-length status for the current cell. The item index comes
    ''' from the row in print registration on the main grid, and from the column otherwise.
    ''' </summary>
    Public Sub Fm1ptHelpOn(ByRef Gnm As Short, ByRef col As Short, ByRef row As Short)
        Dim i As Short
        Dim n As String
        Dim s As String
        Dim DispHelp As String = ""

        With frmFM
            If PrRegF = True And Gnm = 1 Then
                i = CShort(.FmGrid.GetRowNm(row))
                n = "不定"
                DispHelp = " [変数]欄をクリックすれば[変数]の設定ができます。 "
            Else
                i = CShort(.FmGrid.GetColNm(col))
                ' The allowed length from MX.ItSpc is shown in full-width digits. For example, 30
                ' appears as "３０".
                n = StrConv(CStr(MX.ItSpc(Gnm, i)), _
                        VbStrConv.Wide)
                If Gnm = 0 Then
                    Select Case i
                        Case 1
                            If PrRegF = True Then
                                s = "ラベル"
                            Else
                                s = "フォーマット"
                            End If
                            DispHelp = s & "名を変更し、内容が同一の新データを作成することができます。"
                        Case 2, 3
                            DispHelp = "ラベルのサイズをmm単位(小数可)で入力します。"
                    End Select
                    ' Header items 4 and up depend on PrType: type 1 has gap, adjust, cut and
                    ' count fields up to item 9, and other types have direction and count. An
                    ' index with no case leaves the help text empty.
                    If PrType = 1 Then
                        Select Case i
                            Case 4
                                DispHelp = "ギャップサイズ(ラベル間隔)をmm単位(oo.o)で入力します。"
                            Case 5
                                DispHelp = "ラベルアジャスト(停止位置微調整値)をmm単位(±oo.o)で入力します。"
                            Case 6
                                DispHelp = "カット(剥離)アジャスト(位置微調整値)をmm単位(±oo.o)で入力します。"
                            Case 7
                                DispHelp = "カット枚数(何枚ごとにカットするかの数値)を入力します。(0～99)"
                            Case 8
                                DispHelp = "カット補正(印字位置とカット位置のずれの枚数)を入力します。(0～99)"
                            Case 9
                                DispHelp = "このラベルに印字する項目数を入力します。（１～" & Format(MaxFldQ) & ")"
                        End Select
                    Else
                        Select Case i
                            Case 4
                                DispHelp = "印刷方向を入力します。（０＝通常：１＝横方向印刷)"
                            Case 5
                                DispHelp = "このラベルに印字する項目数を入力します。（１～" & Format(MaxFldQ) & ")"
                        End Select
                    End If
                Else
                    Select Case i
                        Case 1
                            DispHelp = "この項目のＸ座標(左端からの距離)をmm単位で入力します。"
                        Case 2
                            DispHelp = "この項目のＹ座標(上端からの距離)をmm単位で入力します。"
                        Case 3
                            DispHelp = "文字列の向きを入力します。( 0=0°：1=90°：2=180°：3=270°)"
                        Case 4
                            DispHelp = "文字種を指定します。( ０＝文字列 ：１＝バーコード )"
                    End Select
                End If
            End If
            .lblHelp.Text = " " & DispHelp & " "
            ' In print registration on the main grid, the length shows as "不定" because it is set
            ' per row rather than per column.
            .SbrMx.Items("SS_ItSpace").Text = "入力文字数 : " & n
        End With

    End Sub

    ''' <summary>
    ''' Builds a one-line summary of a field's settings. A text field (FldTp 0) gives font name and
    ''' point size. A barcode shows its type name with the bar height. Any BcType above 6 uses name
    ''' 6 with Element instead, so BcType 9 gives BcTypeName(6) &amp; ":" &amp; Element &amp; "mm".
    ''' </summary>
    Private Function GetSettingStat(ByRef FldDt As DrvPrStrct, ByRef FldTp As Short) As String
        Dim Ttext As String

        If FldTp = 0 Then
            Ttext = RTrim(FldDt.FontName) & ":" & FldDt.FontSize & "pt"
        Else
            If FldDt.BcType > 6 Then
                Ttext = BcTypeName(6) & ":" & FldDt.Element & "mm"
            Else
                Ttext = BcTypeName(FldDt.BcType) & ":" & FldDt.BarHeight & "mm"
            End If
        End If

        GetSettingStat = Ttext
    End Function

    Private Sub MxDefineFM(ByRef FM As FmDvStrct)

    End Sub

    ''' <summary>
    ''' Fills MX for print-content entry and sizes data to 2 grids × 3 items × MaxFldQ rows. The
    ''' main grid shows 10 lines, allows up to MaxFldQ fields and starts with FM.fldQ rows of
    ''' content and variable items.
    ''' </summary>
    Private Sub MxDefinePR(ByRef FM As FmDvStrct, ByRef RegName As String, ByRef AtypeF As Short)

        FmBoxOnlyF = True
        MX.Initialize()
        MX.RegName = RTrim(RegName)
        MX.DataName = "印字内容"
        MX.ItSpc = New Short(1, MaxFldQ - 1) {}
        ' ItName has three titles per grid, because the main grid also needs a title for its
        ' row-number column at index 0.
        MX.ItName = New String(1, 2) {}
        MX.ItKflg = New Short(1, MaxFldQ - 1) {}
        MX.ItCheck = New String(1, 2, 1) {}
        MX.LineName = New String(1, MaxFldQ - 1) {}
        ReDim data(1, 2, MaxFldQ - 1)

        Dim i, j As Short
        i = 1
        MX.DspLinQ(i) = 10
        MX.MaxDataQ(i) = MaxFldQ
        MX.DataQ(i) = FM.fldQ
        MX.ItemQ(i) = 2

        j = 0
        MX.ItName(i, j) = " ﾌｨｰﾙﾄﾞNo."
        j += 1
        MX.ItName(i, j) = "           印  字  内  容                  "
        MX.ItCheck(i, j, 0) = ""                  '個別入力キー設定
        MX.ItCheck(i, j, 1) = ""                  'Enter設定
        j += 1
        MX.ItName(i, j) = " 変 数 "
        MX.ItCheck(i, j, 0) = ""                 '個別入力キー設定
        MX.ItCheck(i, j, 1) = ""                  'Enter設定

        ' FM.fldQ must not exceed MaxFldQ, because LineName has only MaxFldQ slots per grid.
        For j = 1 To MX.DataQ(i)
            MX.LineName(i, j - 1) = CStr(j)
        Next

        i = 0
        MX.DspLinQ(i) = 1
        ' The header grid has one row. AtypeF 0 gives two name columns and AtypeF 1 gives one,
        ' since the extra column is added only when AtypeF is 0.
        MX.ItemQ(i) = 2 - AtypeF
        MX.MaxDataQ(i) = 1
        MX.DataQ(i) = 1

        j = 0
        If AtypeF = 0 Then
            j += 1
            MX.ItName(i, j - 1) = "    登録ラベル名     "
            ' Each name column allows 30 characters, and Fm1ptHelpOn shows this limit as the input
            ' length.
            MX.ItSpc(i, j - 1) = 30
        End If
        j += 1
        MX.ItName(i, j - 1) = "        登録ラベル名          "
        MX.ItSpc(i, j - 1) = 30
        MX.ItCheck(i, j - 1, 0) = ""    '個別入力キー設定
        MX.ItCheck(i, j - 1, 1) = ""    'Enter設定
    End Sub


End Module
