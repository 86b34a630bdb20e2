' Runs a settings dialog and loads and saves a positional record file of program settings.
' InitRgst drives the flow. InitRead fills an InitStrct record by record through InitReadSet, or
' InitDefault fills it when the file has no data. InitDefine2 then describes five editable rows in
' the shared MX and a dt string array, MxInit2 builds frmINI's controls from MX, and SetIniData
' copies dt into them. After the form closes with OK, GetIniData and InitSet copy the control
' states back into the structure, and InitWrite rebuilds every record through InitWriteSet. MX,
' MxType, Font205 and Color205 are module state shared by these routines. SetFont and SetColor
' must run before InitRgst for their values to be used, or defaults are substituted.
Option Strict Off
Option Explicit On 
Imports FlatCombo
Module mdlIni

    '初期設定型の定義
    Public Structure InitStrct
        ''' <summary>
        ''' Each field has a fixed record number in InitWriteSet and InitReadSet; nam is record 1
        ''' and, like the other String fields, is stored as text without Val.
        ''' </summary>
        Dim nam As String '名称
        Dim KeyType As Short '
        Dim Wstat As Short '
        Dim FormColorType As Short '
        Dim PageLayOutF As Short
        Dim ZoomModeF As Short
        Dim FormWidth As Short
        Dim FormHeight As Short
        Dim TextWdwUseF As Short
        Dim TextWdwFontSize As Short
        Dim FmGrpF As Short
        Dim FmGrpQ As Short
        Dim FmGrpNm As Short
        Dim FmFldExF As Short
        Dim FmSortF As Short
        Dim PrdtNm As Short
        Dim PrdtSortF As Short
        Dim BcPr As Short
        Dim UnderPosF As Short
        Dim FmDataType As Short
        Dim FmDataName As String
        '
        Dim PRport As Short
        Dim PrPar As String
        Dim PRsimF As Short
        Dim PrType As Short
        Dim PrPulse As Single
        Dim PrWait As Single '印字処理ウェイト
        Dim PrAjst As Single '位置
        Dim PrBaseX As Single '印刷位置補正
        Dim PrBaseY As Single '
        Dim Pr1F As Short
        Dim RsvStrtF As Short
        Dim ImgDpiOfst As Single
        Dim ImgIntplt As Integer
        Dim TotalF As Short
        Dim TotalPath As String
        Dim AllPrintQ As Single
        Dim FilePrPathName As String
        Dim FilePrSheetName As String '印刷条件 : シート選択指定
        Dim FilePrStartRowNm As Short
        Dim FilePrPrintRowQ As Short
        Dim FilePrStPerRow As Short
        Dim FilePrRepeat As Short
        Dim FilePrSelMode As Short  'ファイル印刷の [印刷ボタン]からの選択可否

        Dim PrinterName As String
        '
        Dim FormPosX() As Integer
        Dim FormPosY() As Integer
        Dim FormWidth2() As Integer
        Dim FormHeight2() As Integer

        Dim AdrsPathName As String '住所録画面
        Dim AdrsPosX As Integer
        Dim AdrsPosY As Integer
        Dim AdrsGridWidth As Integer
        Dim AdrsGridHeight As Integer
        ''' <summary>
        ''' InitDefault writes indices 0 to 12, so it needs MaxAdrsItemQ to be at least 13.
        ''' </summary>
        Dim AdrsGridItemWidth() As Integer

        '************************************************
        '   機能 : 配列の初期化
        '************************************************
        Public Sub Initialize()

            ' Upper bound 19 gives 20 slots (0 to 19), matching the 20-record blocks 161-180,
            ' 181-200, 201-220 and 221-240. Because this is a structure, calling Initialize on a
            ' copy leaves the caller's instance unsized.
            ReDim FormPosX(19)
            ReDim FormPosY(19)
            ReDim FormWidth2(19)
            ReDim FormHeight2(19)
            '
            ReDim AdrsGridItemWidth(mdlMain.MaxAdrsItemQ - 1)

        End Sub
    End Structure

    ''' <summary>
    ''' Describes the rows of the settings dialog: labels, tooltips and bounds per row, plus which
    ''' rows become combo boxes.
    ''' </summary>
    Public Structure MxIniStrct
        Dim FileName As String
        Dim DataName As String
        '
        Dim MaxDataQ As Short '最大データ数(40)
        Dim DataQ As Short  '項目数
        Dim DspLinQ As Short '一画面の行数
        '
        Dim ItemQ As Short '項目数
        ''' <summary>
        ''' Indexed 1 to ItemQ by AddNewData as the space-filled width of each item.
        ''' </summary>
        Dim ItSpc() As Short  '項目長
        Dim ItName() As String '項目名称
        Dim ItKflg() As Short  'キー投入コントロール
        ''' <summary>
        ''' Column 0 holds the lower bound and column 1 the upper bound, both as text; an empty
        ''' string means no bound on that side in CheckIniData and CheckIniData2.
        ''' </summary>
        Dim ItCheck(,) As String ' データチェック用
        '
        Dim MainKey As Short  '主キー項目番号
        Dim SortF As Short  'ソートフラグ
        Dim DelChr As String  '削除時書込文字
        '
        Dim ImgIntpltNm As Short '項目番号
        Dim FormColorNm As Short '項目番号
        '
        Dim LineName() As String
        Dim ToolTip() As String
    End Structure

    ''' <summary>
    ''' InitRgst sets this to True just before showing the form.
    ''' </summary>
    Public IniCancelF As Boolean
    Public IniWorkF As Short 'ウィンドウ画面を使うかどうか Flag
    Public IniBoxOnlyF As Boolean

    Public Const CDLpathEXE As Short = 1
    Public Const CDLpathTXT As Short = 2
    Public Const CDLpathALL As Short = 3
    Public Const CDLpathDIR As Short = 10
    Public Const CDLpathDRV As Short = 20

    ''' <summary>
    ''' Filled by InitDefine2 and then read by every dialog routine in this module, so InitDefine2
    ''' must run first.
    ''' </summary>
    Private MX As MxIniStrct
    ''' <summary>
    ''' Item-by-data grid of padded strings, grown by AddNewData.
    ''' </summary>
    Private data(,) As String
    ''' <summary>
    ''' InitRgst sets this to XYtoCR; CheckIniData and CheckIniData2 exit with their default result
    ''' 0 unless it has that value.
    ''' </summary>
    Private MxType As Short


    ''' <summary>
    ''' Flag values for ConvCX and ConvRY; XYtoCR also serves as the MxType marker.
    ''' </summary>
    Private Const CRtoXY As Short = 0
    Private Const XYtoCR As Short = 1

    ''' <summary>
    ''' Copies stored by SetFont and SetColor; SetCtrlFont and SetCtrlColor fall back to the
    ''' BaseLib205 defaults when the stored copy is not initialized.
    ''' </summary>
    Private Font205 As BaseLib205.FontStrct
    Private Color205 As BaseLib205.ColorStrct

    ''' <summary>
    ''' The structure is passed ByVal, so later changes the caller makes to its own copy are not
    ''' seen here.
    ''' </summary>
    Public Sub SetFont(ByVal FT As BaseLib205.FontStrct)
        Font205 = FT
    End Sub

    Public Sub SetColor(ByVal CS As BaseLib205.ColorStrct)
        Color205 = CS
    End Sub

    '************************************************
    '   機能 : 初期設定登録画面
    '   備考 : 0=OK, 1=NG
    '   更新 : 
    '************************************************
    Public Function InitRgst(ByRef InitFile As String, ByRef IT As InitStrct) As Short
        '
        Dim dt() As String
        ' Results: -1 when the file read fails, 1 when the dialog is not confirmed, -2 when the
        ' write fails, and 0 when the settings were saved.
        Dim RetV, Rtn As Short
        Dim fIni As frmINI 'フォームの参照用
        '
        fIni = frmINI
        '
        MxType = mdlIni.XYtoCR
        '
        IniWorkF = 0 '一覧選択画面を使わないモード
        '
        RetV = InitRead(InitFile, IT)
        '
        If (RetV < 0) Then
            ' A read error returns before any dialog is built or shown.
            InitRgst = -1
            Exit Function
        ElseIf (RetV = 1) Then
            '初期化
            InitDefault(IT)
        End If
        '
        Call mdlIni.InitDefine2(InitFile, IT, dt)
        ' InitDefine2 above must already have filled MX and dt. MxInit2 creates and places
        ' controls from MX, and only then can SetIniData set their states from dt, so these three
        ' calls must stay in this order.
        Call mdlIni.MxInit2()
        Call mdlIni.SetIniData(MX.DataQ, dt)
        '
        IniCancelF = True
        '
        Call BaseLib205.CenterForm2(fIni, frmMain)
        '
        Call Beep()
        '
        RetV = fIni.MxRgst
        '
        If (RetV <> 0) Then
            ' Any nonzero result from the form leaves IT as it was read and writes nothing.
            InitRgst = 1
        Else
            ' dt is reused, so after this it holds the control states rather than the values read
            ' from the file.
            Call mdlIni.GetIniData(MX.DataQ, dt)
            '
            Call mdlIni.InitSet(IT, dt)
            ' The whole structure is written, not only the five edited fields. Every other value
            ' read or defaulted above goes back to the file unchanged.
            Rtn = InitWrite(InitFile, IT)
            '
            Call frmMSG.MsgOff() '（書込開始通知を消す）
            '
            If (Rtn < 0) Then
                InitRgst = -2
            Else
                InitRgst = 0
            End If
        End If

        ' Reached on the 0, 1 and -2 paths, after the result is decided.
        Call fIni.Close()
        Call fIni.Dispose()

    End Function
    '
    '************************************************
    '   機能 : フォント設定処理
    '   備考 : 
    '   更新 : 
    '************************************************
    Private Sub SetCtrlFont(ByVal itemQ As Integer)
        ' Applies Font205 to the form, message label, grid, check-box frame and buttons; the
        ' message label gets the larger FontSp and the buttons get FontSS.
        Dim FX, FXA As Short
        '
        Dim fIni As frmINI
        fIni = frmINI
        '
        If Font205.InitializedFlag = False Then Font205 = BaseLib205.Font205Default
        If (Font205.InitializedFlag = False) Then Call Font205.Initialize("", "")
        '
        With fIni
            .Font = Font205.FontM
            '
            .lblMsg.Font = Font205.FontSp 'MSGはサイズを大きく
            '
            Call .Dgrid.FontSet(Font205.FontM, Nothing, Nothing)
            '
            .fraChkBox.Font = Font205.FontS
            For FX = 1 To itemQ
                'コントロール配列の場合、何らかのアクセスをしておかないと
                'Load時にfontが最初の設定値に強制的に戻されてしまう
                '
                '文字の大きさよりコントロールサイズを決めています
            Next FX
            .cmdCancel.Font = Font205.FontSS
            .cmdOK.Font = Font205.FontSS
        End With
    End Sub
    '
    '************************************************
    '   機能 : 色設定
    '   備考 : 
    '   更新 : 
    '************************************************
    Private Sub SetCtrlColor(ByVal itemQ As Integer)
        ' Colors the dialog from Color205 using the same combo-or-check-box split as MxInit2, then
        ' applies gradients to the frame and to both buttons.
        Dim BackG As Integer
        Dim GradientBack As Gradient205.Gradient
        Dim GradientButton As Gradient205.Gradient
        Dim FX, FXA As Short
        '
        If Color205.InitializedFlag = False Then Color205 = BaseLib205.Color205Default
        '
        Dim fIni As frmINI
        fIni = frmINI
        '
        If (Color205.InitializedFlag = False) Then Call Color205.Initialize() 'ノーマルカラーで初期化
        '
        With fIni
            BackG = Color205.LightBack
            '-------------------------------------------
            BaseLib205.SetColorFromOle(fIni, -2, BackG)
            '
            For FX = 0 To itemQ - 1
                ' FX is copied to FXA for the comparison with the two combo row numbers.
                FXA = FX
                '
                If ((FXA = MX.FormColorNm) Or (FXA = MX.ImgIntpltNm)) Then
                    ' In a combo row the label uses Msg2 text on BackG, and the combo box uses
                    ' Msg1 on WhiteBack.
                    BaseLib205.SetColorFromOle(fIni.lblData(FX), Color205.Msg2, BackG)
                    '
                    fIni.lblData(FX).BackColor = Color.Transparent ''ラベルに対しては．．．
                    '
                    BaseLib205.SetColorFromOle(fIni.cboData(FX), Color205.Msg1, Color205.WhiteBack)
                    '
                Else
                    ' Other rows hold a check box, which also ends up with a transparent
                    ' background.
                    BaseLib205.SetColorFromOle(fIni.ChkData(FX), Color205.Msg2, BackG)
                    '
                    fIni.ChkData(FX).BackColor = Color.Transparent ''ラベルに対しては．．．
                    '
                End If
            Next FX
            '-------------------------------------------
            'グラディエーション処理
            fIni.fraChkBox.BackColor = fIni.BackColor
            '一番下にグラデーションを付ける
            GradientBack = New Gradient205.Gradient(BackG, BaseLib205.ColorOffset(BackG, -&H101010), 1, True)
            'コントロールに対してグラデーション効果を付加する（重要）
            Call Gradient205.SetGradientControl(fIni.fraChkBox, GradientBack)
            '-------------------------------------------
            '
            BaseLib205.SetColorFromOle(fIni.cmdOK, Color205.ButtonFore, Color205.ButtonBack)
            ' Both buttons share one foreground and background and one gradient object.
            BaseLib205.SetColorFromOle(fIni.cmdCancel, Color205.ButtonFore, Color205.ButtonBack)
            '
            GradientButton = New Gradient205.Gradient(Color205.ButtonGradBegin, Color205.ButtonGradEnd, 1, True)
            ' The gradient runs from ButtonGradBegin to ButtonGradEnd.
            Call Gradient205.SetGradientButton(fIni.cmdOK, GradientButton)
            Call Gradient205.SetGradientButton(fIni.cmdCancel, GradientButton)
            '--------------------------------------------------
            'メッセージ表示のカラー設定
            BaseLib205.SetColorFromOle(fIni.lblMsg, Color205.Msg1, -2)
            '--------------------------------------------------
        End With
    End Sub
    '
    '************************************************
    '   機能 : チェックボックス内のコンボボックスへのデータセット
    '   備考 : 
    '   更新 : 
    '************************************************
    Private Sub SetIniCboBox(ByRef CboBox As ComboBox, ByVal ItemNm As Short)
        ' Fills the list only when it is empty, so repeated calls add no duplicates. The insertion
        ' position is the stored value, because SetIniData sets SelectedIndex to the number from
        ' dt. For example, FormColorType 1 selects the second color, which matches the ItCheck
        ' range 0 to 4 (five colors) and 0 to 2 for ImgIntplt (three levels).
        Dim C As ComboBox
        '
        C = CboBox
        '一度だけ処理する（複数のカウントが発生しないため）
        If (C.Items.Count = 0) Then
            '
            Select Case ItemNm
                ' Case values are module fields, compared in order against ItemNm.
                Case MX.FormColorNm
                    C.Width = 80
                    C.Items.Insert(0, "グレー")
                    C.Items.Insert(1, "イエロー")
                    C.Items.Insert(2, "ブルー")
                    C.Items.Insert(3, "グリーン")
                    C.Items.Insert(4, "パープル")
                Case MX.ImgIntpltNm
                    C.Width = 40
                    C.Items.Insert(0, "無")
                    C.Items.Insert(1, "弱")
                    C.Items.Insert(2, "強")
            End Select
        End If
        '
        C = Nothing
    End Sub
    '
    '************************************************
    '   機能 : 初期化処理
    '   備考 : 
    '   更新 : 
    '************************************************
    Private Sub MxInit2()
        Dim fIni As frmINI
        '
        fIni = frmINI
        '
        Dim w, h, spc, TY, TX, cc As Integer
        ' h and spc come from GetStringSize for the single character "A" in the form's font. h is
        ' then used as a vertical margin and spc as the horizontal gap between controls.
        Dim ax, A, i, i9, FX, FXA, FXB, ccx, ccy As Short
        '
        With fIni
            ' This dialog uses only the check-box frame, so the grid and the list button are
            ' hidden.
            .Dgrid.Visible = False
            .cmdList.Visible = False
            '
            '初期化(データ表示より先に行う必要あり)
            '
            Call mdlIni.SetCtrlFont(MX.DataQ)
            '
            BaseLib205.GetStringSize(fIni, "A", fIni.Font.Name, fIni.Font.Size, h, spc, FontStyle.Regular)
            '
            'メッセージ表示枠
            TY = 13
            ' TY is the vertical cursor on the form, and each block moves it below what it placed.
            With .lblMsg
                .Text = "該当項目をクリックして、[登録]ボタンを押して下さい。"
                .Top = TY
                TY = .Top + .Height
            End With
            '
            TX = 27
            '
            ReDim .ChkData(MX.DataQ - 1)
            ' All four arrays have DataQ slots, but each row fills only the label and combo slots
            ' or only the check-box slot. The other slots stay Nothing, so callers must test the
            ' row kind as SetIniData does.
            ReDim .lblData(MX.DataQ - 1)
            ReDim .txtData(MX.DataQ - 1)
            ReDim .cboData(MX.DataQ - 1)
            '
            '項目の表示
            cc = 0
            ' TX is the vertical cursor inside the frame: rows start at 27 and step by 27. With
            ' DataQ = 5 the rows sit at 27, 54, 81, 108 and 135, and TX ends at 162.
            For FX = 0 To MX.DataQ - 1
                FXA = FX
                '
                If ((FXA = MX.FormColorNm) Or (FXA = MX.ImgIntpltNm)) Then
                    .lblData(FX) = New Label
                    With .lblData(FX)
                        .Parent = fIni.fraChkBox
                        ' Tag holds the row index, so handlers can map a control back to its item.
                        .Tag = FX
                        .AutoSize = True
                        .Font = Font205.FontS
                        .Text = MX.LineName(FX)
                        .Top = TX
                        .Left = 30
                        .Visible = True
                    End With
                    ' The label and the combo box share the same row tooltip.
                    Call mdlIni.SetToolTip(FX, .lblData(FX))
                    '
                    .cboData(FX) = New FlatComboBox
                    '
                    Call BaseLib205.SetDefaultComboBox(.cboData(FX), 0, 0, -2, -2)
                    '
                    Call BaseLib205.SetInBoxHandler(.cboData(FX), True, False, True)
                    '
                    Call mdlIni.SetIniCboBox(.cboData(FX), FX)
                    '
                    With .cboData(FX)
                        .Parent = fIni.fraChkBox
                        .Tag = FX
                        .AutoSize = True
                        .Font = Font205.FontS
                        ' Raised by 3 pixels so the combo text lines up with the label beside it.
                        .Top = TX - 3
                        ' Depends on the label having auto-sized when its Text was set earlier in
                        ' this block, so the combo starts spc pixels after the label's real width.
                        .Left = fIni.lblData(FX).Left + fIni.lblData(FX).Width + spc
                        .Visible = True
                    End With
                    Call mdlIni.SetToolTip(FX, .cboData(FX))
                Else
                    .ChkData(FX) = New CheckBox
                    With .ChkData(FX)
                        .Parent = fIni.fraChkBox
                        .Tag = FX
                        .AutoSize = True
                        .Font = Font205.FontS
                        .Text = MX.LineName(FX)
                        .Top = TX
                        .Left = 30
                        .Visible = True
                        ' cc keeps the widest check box; combo rows don't count toward it.
                        cc = BaseLib205.IsMax(cc, .Width)
                    End With
                    Call mdlIni.SetToolTip(FX, .ChkData(FX))
                End If
                TX = TX + 27
            Next FX
            '
            With fIni.fraChkBox
                ' The frame starts half a character height below the message label. Its width is
                ' cc + 60; for example, a widest check box of 250 gives 310.
                .Top = CInt(TY + h / 2)
                .Left = 33
                .Width = cc + 60
                ' The height is the row cursor after the last row plus one character height of
                ' margin.
                .Height = TX + h
                TY = .Top + .Height
            End With
            '
            .AcceptButton = .cmdOK
            .CancelButton = .cmdCancel
            'ボタンの表示
            With .cmdOK
                .Height = 25
                .Width = 65
                .Top = TY + h
                ' 132 is two 65-pixel buttons plus a 2-pixel gap, and the pair is centered under
                ' the frame. For example, frame Left 33 and Width 310 give OK a Left of 33 + (310
                ' - 132) \ 2 = 122.
                .Left = fIni.fraChkBox.Left + (fIni.fraChkBox.Width - 132) \ 2
                Call BaseLib205.SetDefaultButton(fIni.cmdOK, 2, -2, -2)
                .Text = "登録"
                .Image = My.Resources.Enter
                TY = .Top + .Height
            End With
            '
            With .cmdCancel
                'ESCボタン
                .Height = 25
                .Width = 65
                ' The cancel button shares OK's top and sits spc pixels to its right.
                .Top = fIni.cmdOK.Top
                .Left = fIni.cmdOK.Right + spc
                Call BaseLib205.SetDefaultButton(fIni.cmdCancel, 2, -2, -2)
                .Image = My.Resources.ESC
                .Text = "中止"
            End With
            '
            Call mdlIni.SetCtrlColor(MX.DataQ)
            '
            .Icon = mdlMain.MainIcon
            ' The title shows MX.DataName, which InitDefine2 sets.
            .Text = MX.DataName
            ' The form height adds the title bar and two frame borders to the content bottom TY
            ' plus one character margin.
            .Height = TY + h + BaseLib205.WinTitleHeight + BaseLib205.WinFrameWidth * 2
            ' 66 is the 33-pixel left margin used for the frame, mirrored on the right.
            .Width = BaseLib205.IsMax(.fraChkBox.Width, .lblMsg.Width) + 66 + BaseLib205.WinFrameWidth * 2
            ' Centering runs last because it needs the final form width.
            Call BaseLib205.CenteringCtrl(.lblMsg, 0)
        End With
    End Sub
    '
    '************************************************
    '   機能 : ツールチップ設定
    '   備考 :
    '   更新 :
    '************************************************
    Private Sub SetToolTip(ByVal nm As Short, ByRef ct As Control)
        ' nm must fall within ToolTip's bounds, 0 to 40 as sized in InitDefine2.
        Dim s As String

        s = MX.ToolTip(nm)
        frmINI.ToolTip1.SetToolTip(ct, s)
    End Sub
    '
    '************************************************
    '   機能 : メモリ関数の初期化関数
    '   備考 : 
    '   更新 : 
    '************************************************
    Private Sub MxInit()
        Dim kj As Short
    End Sub
    '
    '************************************************
    '   機能 : データ表示関数
    '   備考 : 
    '   更新 : 
    '************************************************
    Private Sub SetIniData(ByRef dtQ As Short, ByRef dt() As String)
        ' Only reads dtQ, even though it is passed ByRef. On a combo row the Val result must be a
        ' valid list position, or -1 for no selection. Any other value makes the ComboBox
        ' SelectedIndex setter throw ArgumentOutOfRangeException.
        Dim FX, FXA, FXB As Short
        '
        With frmINI
            For FX = 0 To dtQ - 1
                FXA = FX
                '
                If ((FXA = MX.FormColorNm) Or (FXA = MX.ImgIntpltNm)) Then
                    .cboData(FX).SelectedIndex = Val(dt(FXA))
                Else
                    With .ChkData(FX)
                        ' Any nonzero value, including negatives or 2, checks the box. GetIniData
                        ' writes back only "1", so a stored 2 becomes 1 after a save.
                        If (Val(dt(FXA)) = 0) Then
                            .CheckState = CheckState.Unchecked
                        Else
                            .CheckState = CheckState.Checked
                        End If
                    End With
                End If
            Next FX
        End With
    End Sub
    '
    '************************************************
    '   機能 : データ読み込み関数
    '   備考 : 
    '   更新 : 
    '************************************************
    Private Sub GetIniData(ByRef dtQ As Short, ByRef dt() As String)
        ' Mirror of SetIniData. Combo rows store SelectedIndex as text, which is "-1" when nothing
        ' is selected, so InitSet would then store -1.
        Dim FX, FXA, FXB As Short
        '
        With frmINI
            For FX = 0 To dtQ - 1
                FXA = FX
                '
                If ((FXA = MX.FormColorNm) Or (FXA = MX.ImgIntpltNm)) Then
                    dt(FXA) = Format(.cboData(FX).SelectedIndex, "")
                Else
                    With .ChkData(FX)
                        If (.CheckState = CheckState.Unchecked) Then
                            dt(FXA) = "0"
                        Else
                            dt(FXA) = "1"
                        End If
                    End With
                End If
            Next FX
        End With
    End Sub
    '
    '************************************************
    '   機能 : データチェック関数（単独でチェック出来る場合）
    '   備考 : 0=OK, 1=NG
    '   更新 : 
    '************************************************
    Public Function CheckIniData(ByVal ArgDt As String, ByVal x As Short, ByVal y As Short) As Short
        ' Returns 0 when the value passes and 1 after beeping and showing a message when it fails.
        ' Row 100 compares upper-cased text lexically against both bounds. Other rows compare
        ' numerically through Val; for example, bounds "0" and "4" with input "5" fail because 5 >
        ' 4.
        Dim Rtn As Short
        Dim wDt As String
        Dim wNG As Boolean
        Dim wWk, wCk As Double

        If (MxType <> mdlIni.XYtoCR) Then Exit Function

        wNG = False
        ' Only trailing spaces are removed, so leading spaces still reach the comparisons.
        wDt = RTrim(ArgDt)

        ' Text comparison, so "10" sorts before "9" in this branch.
        If (y = 100) Then
            If (UCase(wDt) < MX.ItCheck(y, 0) Or _
                UCase(wDt) > MX.ItCheck(y, 1)) Then wNG = True
        Else
            '
            'データチェックはここで行っています。
            'データチェックの上限、下限についての指定は
            '　各項目名の定数の初期化（mdlMainのInitItemData()）で行います
            'データチェックの上限、下限が異なる場合はここで行うか、または、
            'ItemCheckの中で行ってください。
            '
            If (MX.ItCheck(y, 0) <> "") Then
                ' Val reads non-numeric text as 0, so such input passes whenever 0 lies within the
                ' bounds.
                If (Val(wDt) < Val(MX.ItCheck(y, 0))) Then wNG = True
            End If
            '
            If (MX.ItCheck(y, 1) <> "") Then
                If (Val(wDt) > Val(MX.ItCheck(y, 1))) Then wNG = True
            End If
            '
        End If
        '
        If (wNG = True) Then
            Call Beep()
            Call frmMSG.MsgOK("入力内容が異常です。", MX.DataName, frmINI, 0, 0)
            CheckIniData = 1
        Else
            CheckIniData = 0
        End If
    End Function
    '
    '************************************************
    '   機能 : データチェック関数（複数の項目からなる場合）
    '   備考 : 0=OK, 1=NG
    '   更新 :
    '************************************************
    Public Function CheckIniData2(ByVal ArgDt As String, ByVal nm As Short) As Short
        ' Same numeric bound test as CheckIniData, but it gives no beep or message and returns -1
        ' on failure, leaving the reporting to the caller.
        Dim Rtn As Short
        Dim wDt As String
        Dim wx As Double
        Dim wNG As Boolean

        If (MxType <> mdlIni.XYtoCR) Then Exit Function

        wNG = False
        wDt = RTrim(ArgDt)
        '
        'データの上下限がある場合
        If (MX.ItCheck(nm, 0) <> "") Then
            If (Val(wDt) < Val(MX.ItCheck(nm, 0))) Then wNG = True
        End If
        '
        If (MX.ItCheck(nm, 1) <> "") Then
            If (Val(wDt) > Val(MX.ItCheck(nm, 1))) Then wNG = True
        End If
        '
        If (wNG = True) Then
            CheckIniData2 = -1
        Else
            CheckIniData2 = 0
        End If
    End Function
    '
    '************************************************
    '   機能 : データチェック関数（全ての確定に対してチェック）
    '   備考 : 
    '   更新 :
    '************************************************
    Public Function CheckIniDataAll(ByRef nm As Short) As Short
        ' When Rtn is negative, it builds the message from the row label's text, shows it, and
        ' moves focus to txtData(nm) before returning Rtn.
        Dim msg As String
        Dim Rtn As Short

        If (Rtn < 0) Then
            msg = "[" & frmINI.lblData(nm).Text & "] の入力内容が異常です。"
            Call Beep()
            Call frmMSG.MsgOK(msg, MX.DataName, frmINI, 0, 0)
            Call frmINI.txtData(nm).Focus()
        End If
        CheckIniDataAll = Rtn
    End Function
    '
    '************************************************
    '   機能 : IME設定関数(IME方式 or 英字方式)
    '   備考 :
    '   更新 :
    '************************************************
    Public Function GetIMEini(ByRef col As Short, ByRef row As Short) As Short
        ' ConvCX with flag 0 (CRtoXY) turns the grid column into an item number, which indexes
        ' ItKflg; row is not used.
        Dim X, Y As Short
        Dim Rtn As Short

        X = ConvCX(col, 0)
        Rtn = MX.ItKflg(X) 'IME方式 or 英字方式
        GetIMEini = Rtn
    End Function
    '
    '************************************************
    '   機能 : データセット関数
    '   備考 : 
    '   更新 : 
    '************************************************
    Private Sub AddNewData(ByRef DtNm As Short)
        ' DataQ grows by one, then only the second dimension of data is enlarged, which is the
        ' only one ReDim Preserve may change. For example, DataQ 5 becomes 6 and data becomes
        ' (ItemQ, 6). Items 1 to ItemQ of column DtNm are then filled with ItSpc spaces, and index
        ' 0 is left untouched.
        Dim DX As Short
        '
        mdlIni.MX.DataQ = mdlIni.MX.DataQ + 1
        '
        '
        ReDim Preserve mdlIni.data(mdlIni.MX.ItemQ, mdlIni.MX.DataQ)
        For DX = 1 To mdlIni.MX.ItemQ
            mdlIni.data(DX, DtNm) = Space(mdlIni.MX.ItSpc(DX))
        Next DX
        '
    End Sub
    '
    '************************************************
    '   機能 : データの表示処理
    '   備考 : 
    '   更新 : 
    '************************************************
    Private Sub DspDataQ()
        Dim wk As Short
    End Sub
    '
    '************************************************
    '   機能 : 座標変換関数
    '   備考 : 
    '   更新 : 
    '************************************************
    Private Function ConvCX(ByRef nm As Short, ByRef flag As Short) As Short
        ' CRtoXY turns a grid column into an item number, XYtoCR an item number into a column.
        If flag = mdlIni.CRtoXY Then
            ConvCX = frmINI.Dgrid.GetDataX(nm)
        Else
            ConvCX = frmINI.Dgrid.GetColNm(nm)
        End If
    End Function
    '
    '************************************************
    '   機能 : 座標変換関数
    '   備考 : 
    '   更新 : 
    '************************************************
    Private Function ConvRY(ByRef nm As Short, ByRef flag As Short) As Short
        ' Same mapping as ConvCX, for rows and data numbers.
        If flag = mdlIni.CRtoXY Then
            ConvRY = frmINI.Dgrid.GetDataY(nm)
        Else
            ConvRY = frmINI.Dgrid.GetRowNm(nm)
        End If
    End Function
    '
    '************************************************
    '   機能 : 初期設定書込
    '   備考 : エラー(-1)/0(OK)
    '   更新 : 
    '************************************************
    Public Function InitWrite(ByRef FileName As String, ByRef IT As InitStrct) As Short
        ' Asks InitWriteSet for record 1, 2, 3 and so on until it returns True. That last number
        ' is not stored, so dtQ = nam - 1. For example, with MaxAdrsItemQ 13 the last record is
        ' 298, the call for 299 ends the loop, and dtQ is 298.
        Dim dt(), wkar() As String
        Dim Rtn, dtQ As Integer
        Dim nam As Short
        Dim Ban As String
        '
        nam = 0
        Do '終了まで
            nam = nam + 1
            If (mdlIni.InitWriteSet(IT, nam, Ban) = True) Then
                dtQ = nam - 1
                Exit Do
            End If
            ' The array grows by one slot per record; gap records are stored as Nothing, so
            ' positions stay fixed.
            ReDim Preserve dt(nam - 1)
            dt(nam - 1) = Ban
        Loop
        '
        Rtn = BaseLib205.CsvWrite(FileName, dt, "初期設定データ", dtQ, False)
        '
        If (Rtn = dtQ) Then
            ' Success only when CsvWrite returns exactly dtQ.
            Return 0 '正常終了
        Else
            Return -1 '異常終了
        End If
    End Function
    '
    '************************************************
    '   機能 : 初期設定の読込
    '   備考 : -1:読込エラー, 0:読込OK, 1:データ無し
    '   更新 : 
    '************************************************
    Public Function InitRead(ByVal FileName As String, ByRef IT As InitStrct) As Short
        ' Returns 1 when CsvRead gives 0, so the caller fills defaults instead of failing. Any
        ' count below 10, negatives included, returns -1. Otherwise each record goes to
        ' InitReadSet by position. IT's arrays must already be sized by Initialize.
        Dim wkar() As String
        Dim Rtn As Integer
        Dim Rtc As Integer
        Dim nam As Short
        Dim wdQ As Short
        Dim DX As Integer
        '
        Dim Ban As String
        '
        wdQ = 0
        '
        Rtn = BaseLib205.CsvRead(FileName, wkar, "初期設定データ", 0)
        '
        If (Rtn = 0) Then
            ' IT is left untouched here; InitRgst then calls InitDefault.
            InitRead = 1 'データが無い場合はエラーとせず、初期状態にしておく
            Exit Function
        ElseIf (Rtn < 10) Then
            InitRead = -1 '異常データがある場合
            Exit Function
        End If
        '
        For Rtc = 1 To Rtn
            ' wkar is zero-based, so record Rtc is wkar(Rtc - 1). Record numbers with no Case in
            ' InitReadSet are ignored.
            mdlIni.InitReadSet(IT, Rtc, wkar(Rtc - 1)) '読込データの処理
        Next Rtc
        '
        Return 0
    End Function
    '
    '************************************************
    '   機能 : 初期設定書込データ作成
    '   備考 : nm番目のデータ (終了時はTrueを返す)
    '   更新 : 
    '************************************************
    Private Function InitWriteSet(ByVal IT As InitStrct, ByVal nm As Short, ByRef dt As String) As Boolean
        ' Gives record nm of the file as text in dt and returns True only from Case Else, which is
        ' the first number past 286 + MaxAdrsItemQ - 1. Numeric fields become strings through
        ' implicit conversion under Option Strict Off. Gap ranges give Nothing so that every later
        ' field keeps the record number InitReadSet expects.
        Dim rtnF As Boolean
        '
        Dim ix As Short
        '
        rtnF = False 'ダミー，この行を変更すれば終了を制御出来る
        Select Case nm
            Case 1 : dt = IT.nam
            Case 2 : dt = IT.KeyType
            Case 3 : dt = IT.Wstat
            Case 4 : dt = IT.FormColorType
            Case 5 To 9 : dt = Nothing
            '
            Case 10 : dt = IT.PageLayOutF
            Case 11 : dt = IT.ZoomModeF
            Case 12 : dt = IT.FormWidth
            Case 13 : dt = IT.FormHeight
            Case 14 : dt = IT.TextWdwUseF
            Case 15 : dt = IT.TextWdwFontSize
            Case 16 To 20 : dt = Nothing
            '
            Case 21 : dt = IT.FmGrpF
            Case 22 : dt = IT.FmGrpQ
            Case 23 : dt = IT.FmGrpNm
            Case 24 : dt = IT.FmFldExF
            Case 25 : dt = IT.FmSortF
            Case 26 : dt = IT.PrdtNm
            Case 27 : dt = IT.PrdtSortF
            Case 28 : dt = IT.BcPr
            Case 29 : dt = IT.UnderPosF
            Case 30 : dt = IT.FmDataType
            Case 31 : dt = IT.FmDataName
            Case 32 To 40 : dt = Nothing
            '
            Case 41 : dt = IT.PRport
            Case 42 : dt = IT.PrPar
            Case 43 : dt = IT.PRsimF
            Case 44 : dt = IT.PrType
            Case 45 : dt = IT.PrPulse
            Case 46 : dt = IT.PrWait
            Case 47 : dt = IT.PrAjst
            Case 48 : dt = IT.PrBaseX
            Case 49 : dt = IT.PrBaseY
            Case 50 : dt = IT.Pr1F
            Case 51 : dt = IT.RsvStrtF
            Case 52 To 70 : dt = Nothing
            '
            Case 71 : dt = IT.ImgDpiOfst
            Case 72 : dt = IT.ImgIntplt
            Case 73 To 90 : dt = Nothing
            '
            Case 91 : dt = IT.TotalF
            Case 92 : dt = IT.TotalPath
            Case 93 : dt = IT.AllPrintQ
            Case 94 To 110 : dt = Nothing
            '
            Case 111 : dt = IT.FilePrPathName
            Case 112 : dt = IT.FilePrSheetName
            Case 113 : dt = IT.FilePrStartRowNm
            Case 114 : dt = IT.FilePrPrintRowQ
            Case 115 : dt = IT.FilePrStPerRow
            Case 116 : dt = IT.FilePrRepeat
            Case 117 To 130 : dt = Nothing
            '
            Case 131 : dt = IT.FilePrSelMode
            Case 132 To 150 : dt = Nothing
            '
            Case 151 : dt = IT.PrinterName
            Case 152 To 160 : dt = Nothing
            ' Each 20-record block maps to indices 0 to 19; for example, nm = 165 gives
            ' FormWidth2(4).
            Case 161 To 180 : dt = IT.FormWidth2(nm - 161)
            Case 181 To 200 : dt = IT.FormHeight2(nm - 181)
            Case 201 To 220 : dt = IT.FormPosX(nm - 201)
            Case 221 To 240 : dt = IT.FormPosY(nm - 221)

            Case 241 To 280 : dt = Nothing
                '
            Case 281 : dt = IT.AdrsPathName
            Case 282 : dt = IT.AdrsPosX
            Case 283 : dt = IT.AdrsPosY
            Case 284 : dt = IT.AdrsGridWidth
            Case 285 : dt = IT.AdrsGridHeight
            ' The upper bound depends on MaxAdrsItemQ, so the total record count follows it.
            Case 286 To 286 + mdlMain.MaxAdrsItemQ - 1 : dt = IT.AdrsGridItemWidth(nm - 286)
                '
            Case Else
                ' Ends InitWrite's loop; dt is left unchanged on this call.
                rtnF = True
        End Select
        '
        Return rtnF
    End Function
    '
    '************************************************
    '   機能 : 初期設定読込データの処理
    '   備考 : データは一度に読み込まれる
    '   更新 : 
    '************************************************
    Private Sub InitReadSet(ByRef IT As InitStrct, ByVal nm As Short, ByVal dt As String)
        ' Mirror of InitWriteSet and must be changed together with it. Numeric fields go through
        ' Val, which reads empty text as 0, and the Double result is converted implicitly. A value
        ' outside a Short field's range raises OverflowException.
        Select Case nm
            Case 1 : IT.nam = dt
            Case 2 : IT.KeyType = Val(dt)
            Case 3 : IT.Wstat = Val(dt)
            Case 4 : IT.FormColorType = Val(dt)
            Case 5 To 9 'ダミー
                '
            Case 10 : IT.PageLayOutF = Val(dt)
            Case 11 : IT.ZoomModeF = Val(dt)
            Case 12 : IT.FormWidth = Val(dt)
            Case 13 : IT.FormHeight = Val(dt)
            Case 14 : IT.TextWdwUseF = Val(dt)
            Case 15 : IT.TextWdwFontSize = Val(dt)
            Case 16 To 20 'ダミー
                '
            Case 21 : IT.FmGrpF = Val(dt)
            Case 22 : IT.FmGrpQ = Val(dt)
            Case 23 : IT.FmGrpNm = Val(dt)
            Case 24 : IT.FmFldExF = Val(dt)
            Case 25 : IT.FmSortF = Val(dt)
            Case 26 : IT.PrdtNm = Val(dt)
            Case 27 : IT.PrdtSortF = Val(dt)
            Case 28 : IT.BcPr = Val(dt)
            Case 29 : IT.UnderPosF = Val(dt)
            Case 30 : IT.FmDataType = Val(dt)
            Case 31 : IT.FmDataName = dt
            Case 32 To 40 'ダミー
                '
            Case 41 : IT.PRport = Val(dt)
            Case 42 : IT.PrPar = dt
            Case 43 : IT.PRsimF = Val(dt)
            Case 44 : IT.PrType = Val(dt)
            Case 45 : IT.PrPulse = Val(dt)
            Case 46 : IT.PrWait = Val(dt)
            Case 47 : IT.PrAjst = Val(dt)
            Case 48 : IT.PrBaseX = Val(dt)
            Case 49 : IT.PrBaseY = Val(dt)
            Case 50 : IT.Pr1F = Val(dt)
            Case 51 : IT.RsvStrtF = Val(dt)
            Case 52 To 70 'ダミー
                '
            Case 71 : IT.ImgDpiOfst = Val(dt)
            Case 72 : IT.ImgIntplt = Val(dt)
            Case 73 To 90 'ダミー
                '
            Case 91 : IT.TotalF = Val(dt)
            Case 92 : IT.TotalPath = dt
            Case 93 : IT.AllPrintQ = Val(dt)
            Case 94 To 110 'ダミー
                '
            Case 111 : IT.FilePrPathName = dt
            Case 112 : IT.FilePrSheetName = dt
            Case 113 : IT.FilePrStartRowNm = Val(dt)
            Case 114 : IT.FilePrPrintRowQ = Val(dt)
            Case 115 : IT.FilePrStPerRow = Val(dt)
            Case 116 : IT.FilePrRepeat = Val(dt)
            Case 117 To 130 'ダミー
                '
            Case 131 : IT.FilePrSelMode = Val(dt)
            Case 132 To 150 'ダミー
                '
            Case 151 : IT.PrinterName = dt
            Case 152 To 160 'ダミー
                '
            Case 161 To 180 : IT.FormWidth2(nm - 161) = Val(dt)
            Case 181 To 200 : IT.FormHeight2(nm - 181) = Val(dt)
            ' These fields also go through Val, so empty or non-numeric text gives 0.
            Case 201 To 220 : IT.FormPosX(nm - 201) = Val(dt)
            Case 221 To 240 : IT.FormPosY(nm - 221) = Val(dt)

            Case 241 To 280 'ダミー
                '
            Case 281 : IT.AdrsPathName = dt
            Case 282 : IT.AdrsPosX = Val(dt)
            Case 283 : IT.AdrsPosY = Val(dt)
            Case 284 : IT.AdrsGridWidth = Val(dt)
            Case 285 : IT.AdrsGridHeight = Val(dt)
            ' Uses the same upper bound as InitWriteSet, so files written with a larger
            ' MaxAdrsItemQ lose the extra widths on read.
            Case 286 To 286 + mdlMain.MaxAdrsItemQ - 1 : IT.AdrsGridItemWidth(nm - 286) = Val(dt)
            Case 310 'ダミー
                '
        End Select
    End Sub
    '
    '************************************************
    '   機能 : ファイル名入力(パス付)
    '   備考 : 入力キャンセルは1で返る
    '   更新 : 
    '************************************************
    Public Function IniFileNameIn(ByRef f As Form, _
                                   ByRef msg As String, _
                                   ByRef Prm As String, _
                                   ByRef file As String, _
                                   ByRef retPath As String, _
                                   ByRef retFnam As String _
                               ) As Short
        ' Shows an open-file dialog and repeats it while the chosen file doesn't exist. Returns 1
        ' on cancel or an empty name. Otherwise it returns 0 and splits the full name at its last
        ' backslash into retPath and retFnam.
        Dim FNM, FLN, L, LY As Short
        Dim Fx As Boolean
        Dim FFL As String
        Dim rtn As String
        '
        On Error GoTo ErrHandler
Start:
        Fx = False
        '
        Call Beep()
        '
        If (Prm = "") Then
            ' With an empty Prm, only the all-files filter is offered.
            rtn = "すべてのファイル(*.*)|*.*"
        Else
            ' For example, msg "CSV" and Prm "*.csv" give "CSV(*.csv)|*.csv" followed by the
            ' all-files entry.
            rtn = msg & "(" & Prm & ")|" & Prm & "|すべてのファイル(*.*)|*.*"
        End If
        '
        Dim cdlFILE As New OpenFileDialog
        cdlFILE.Filter = rtn
        ' Cancel sets Fx, as does any run-time error in this function (the handler sets Fx and
        ' Resume Next continues), so the Fx test below sees it.
        '
        cdlFILE.Title = msg & "の名称を入力してください。"
        If cdlFILE.ShowDialog(f) <> DialogResult.OK Then Fx = True
        '
        If (Fx = True) Then
        Else
            file = CStr(cdlFILE.FileName)
            '
            'ファイルの存在チェック
            If (Dir(file) = "") Then
                ' Dir returns an empty string when nothing matches, so a missing file shows this
                ' message and jumps back to Start for a new choice.
                Call MsgBox("ファイルが存在しません。", MsgBoxStyle.Exclamation)
                GoTo Start
            End If
        End If
        '
        If (Fx = True) Or (file = "") Then
            Return 1 '(キャンセルや条件の変更の場合)
        End If

        'パス名とファイル名を分ける
        LY = Len(file)
        'ファイル名左端からパス名を分ける
        For L = LY To 1 Step -1
            ' The scan runs from the end, so L stops at the last backslash. With no backslash the
            ' loop ends with L = 0.
            If (Mid(file, L, 1) = "\") Then Exit For
        Next L
        ' "C:\data\a.csv" gives retPath "C:\data\" (with its trailing backslash) and retFnam
        ' "a.csv". With L = 0, retPath is empty and retFnam is the whole name.
        retPath = Left(file, L)
        retFnam = Mid(file, L + 1)
        '
        Return 0
        '
ErrHandler:
        '"Cancel"ボタン押下
        Fx = True
        ' Execution continues at the statement after the failing one, with Fx already True.
        Resume Next
    End Function
    '
    '************************************************
    '   機能 : 初期設定画面の項目定義
    '   備考 : 初期設定時にのみ使う
    '   更新 : 
    '************************************************
    Private Sub InitDefine2( _
                                ByRef InitFile As String, _
                                ByRef IT As InitStrct, _
                                ByRef dt() As String)
        ' Defines five rows in a fixed order: Pr1F, FilePrSelMode, FormColorType, ImgIntplt and
        ' KeyType. InitSet reads dt back in the same order, stepping LX from -1, so any row added,
        ' removed or moved here must change there too. The arrays allow up to 41 rows.
        Dim LX As Short
        ' At most 12 rows are shown on one screen.
        Dim LR As Short = 12
        '
        mdlIni.IniBoxOnlyF = True 'ウィンドウリミットによるマルチコラムは行わない
        '
        mdlIni.MX.FileName = InitFile
        mdlIni.MX.DataName = "初期設定"
        '
        '
        mdlIni.MX.ItemQ = 1 '項目数
        '
        mdlIni.MX.MainKey = 0  '主キー項目番号
        mdlIni.MX.SortF = 0  'ソートフラグ
        mdlIni.MX.DelChr = ""  '削除時書込文字
        '
        ReDim mdlIni.MX.ItSpc(mdlIni.MX.ItemQ)
        ReDim mdlIni.MX.ItName(mdlIni.MX.ItemQ)
        ' Only the two combo rows get bounds; the other rows keep empty strings and are unbounded
        ' in the checks.
        ReDim mdlIni.MX.ItCheck(40, 1)
        ReDim mdlIni.MX.ItKflg(mdlIni.MX.ItemQ)
        '
        ReDim mdlIni.MX.LineName(40)
        ReDim mdlIni.MX.ToolTip(40)
        '
        ReDim dt(40)
        '
        LX = -1

        LX = LX + 1
        mdlIni.MX.LineName(LX) = "印刷１枚毎にﾌﾟﾘﾝﾀへ出力する"
        ' Format with an empty pattern gives the plain number text that SetIniData passes to Val.
        dt(LX) = Format(IT.Pr1F, "")
        mdlIni.MX.ToolTip(LX) = "枚数管理がしやすくなります"
        '
        LX = LX + 1
        mdlIni.MX.LineName(LX) = "ﾌｧｲﾙ印刷を [印刷]ﾎﾞﾀﾝからも選択可能とする"
        dt(LX) = Format(IT.FilePrSelMode, "")
        mdlIni.MX.ToolTip(LX) = "ﾌｧｲﾙ印刷をよく使う場合に便利です"
        '
        LX = LX + 1
        mdlIni.MX.LineName(LX) = "フォームの基本色"
        dt(LX) = Format(IT.FormColorType, "")
        mdlIni.MX.ToolTip(LX) = "フォーム全体の色を変更します"
        mdlIni.MX.ItCheck(LX, 0) = "0"
        mdlIni.MX.ItCheck(LX, 1) = "4"
        ' Recording this row index is what makes MxInit2, SetCtrlColor, SetIniData and GetIniData
        ' treat the row as a combo box.
        mdlIni.MX.FormColorNm = LX
        '
        LX = LX + 1
        mdlIni.MX.LineName(LX) = "イメージ描画の補間処理"
        dt(LX) = Format(IT.ImgIntplt, "")
        mdlIni.MX.ToolTip(LX) = "イメージの輪郭を滑らかにします"
        mdlIni.MX.ItCheck(LX, 0) = "0"
        mdlIni.MX.ItCheck(LX, 1) = "2"
        ' Bounds 0 to 2 match the three list entries SetIniCboBox adds for this row.
        mdlIni.MX.ImgIntpltNm = LX
        '
        LX = LX + 1
        mdlIni.MX.LineName(LX) = "DOSﾀｲﾌﾟ キー入力方式選択 "
        dt(LX) = Format(IT.KeyType, "")
        mdlIni.MX.ToolTip(LX) = "上書きﾓｰﾄﾞ、[Enter]での項目移動"
        '
        '
        mdlIni.MX.DataQ = LX + 1
        ' With five rows, DataQ and MaxDataQ are 5 and DspLinQ is min(12, 5) = 5.
        mdlIni.MX.MaxDataQ = mdlIni.MX.DataQ
        mdlIni.MX.DspLinQ = BaseLib205.IsMin(LR, mdlIni.MX.DataQ)
        '
    End Sub
    '
    '************************************************
    '   機能 : 項目名称設定
    '   備考 : ********************************
    '   更新 : 
    '************************************************
    Private Sub InitSet(ByRef IT As InitStrct, ByRef dt() As String)
        ' Uses the row order of InitDefine2; Val turns the "0", "1" or index strings from
        ' GetIniData back into numbers.
        Dim LX As Short '項目番号
        '
        LX = -1

        LX = LX + 1
        IT.Pr1F = Val(dt(LX))
        '
        LX = LX + 1
        IT.FilePrSelMode = Val(dt(LX))
        '
        LX = LX + 1
        IT.FormColorType = Val(dt(LX))
        '
        LX = LX + 1
        IT.ImgIntplt = Val(dt(LX))
        '
        LX = LX + 1
        IT.KeyType = Val(dt(LX))
        '
    End Sub
    '
    '************************************************
    '   機能 : 初期設定(デフォルト)
    '   備考 : ********************************
    '   更新 : 
    '************************************************
    Public Sub InitDefault(ByRef IT As InitStrct)
        ' Sets only the fields listed here, and the rest keep their current values.
        ' AdrsGridItemWidth must already be sized by Initialize for indices 0 to 12.
        IT.FmGrpF = 0 'ラベル表示：使用No
        IT.FmGrpNm = 1 '
        '
        IT.AllPrintQ = 0 '累積印刷枚数
        '
        IT.PrBaseX = 0 '印刷位置補正 X mm
        IT.PrBaseY = 0 '印刷位置補正 Y mm
        '
        IT.Pr1F = 0 '印刷1枚毎プリンタ出力
        '
        IT.RsvStrtF = 0 '予約印刷時の開始確認(0=無し)
        '
        IT.FilePrSelMode = 0 '[印刷]ボタンからのﾌｧｲﾙ印刷可否
        '
        IT.PRsimF = 0 'プリンタ通信シミュレーション(1=有効)
        '
        IT.PrType = 0 'プリンタの種類
        IT.UnderPosF = 0 '座標位置(0=文字左上;1=文字左下)
        '
        IT.FmDataType = 1 'データ表示横方向(0)縦方向(1)
        IT.FormColorType = 1 'フォーム色タイプ
        IT.FmDataName = "" '管理データ名称
        IT.FmFldExF = 0 'ﾌｨｰﾙﾄﾞ数拡張指定
        '
        IT.FormWidth = 767
        IT.FormHeight = 600
        IT.PageLayOutF = 1
        IT.ZoomModeF = 0
        '
        IT.ImgDpiOfst = 1.04 'イメージ描画の微調整値
        IT.ImgIntplt = 1 'イメージ描画の補間処理
        '
        IT.KeyType = 0
        '
        '
        '
        IT.AdrsPathName = "" '住所録画面：データ格納パス名称(フルパス)
        IT.AdrsPosX = 0
        IT.AdrsPosY = 0
        IT.AdrsGridWidth = 0
        IT.AdrsGridHeight = 0 '0=フルサイズ
        '
        IT.AdrsGridItemWidth(0) = 35 '郵便番号縮小
        IT.AdrsGridItemWidth(1) = 200 '住所
        IT.AdrsGridItemWidth(2) = 25 '会社名
        IT.AdrsGridItemWidth(3) = 105 '部課名
        IT.AdrsGridItemWidth(4) = 92 '名前
        IT.AdrsGridItemWidth(5) = 29 '〒あり
        IT.AdrsGridItemWidth(6) = 58 '住所一致
        IT.AdrsGridItemWidth(7) = 272 '会社・住所
        IT.AdrsGridItemWidth(8) = 170 '名前・住所
        IT.AdrsGridItemWidth(9) = 38 '状態
        IT.AdrsGridItemWidth(10) = 36 '更新日
        IT.AdrsGridItemWidth(11) = 31 '更新時
        IT.AdrsGridItemWidth(12) = 5 '追加空白
    End Sub
    '
    '************************************************
    '   機能 : 登録時のデータチェック(正常印刷の場合0.登録できない場合:1)
    '   備考 : *********************************************
    '   更新 : 0.OK, 1.NG
    '************************************************
    Public Function CheckItem(ByRef col As Short, ByRef row As Short) As Short
        Dim lRet, i As Short
        Dim fX As Double
    End Function
    '
    '************************************************
    '   機能 : フォルダー指定
    '   備考 : ********************************************
    '   更新 : 
    '************************************************
    Public Function GetDirName(ByRef Spath As String) As Short
        ' Returns GetDirName2's result unchanged; Spath is passed through ByRef.
        Dim retRtn As Short
        '
        retRtn = BaseLib205.GetDirName2(frmINI, "フォルダー指定", "該当するフォルダ(ドライブ)を指定してください。", Spath, 0)
        '
        Return retRtn
    End Function
    '
    '************************************************
    '   機能 : タイトル名と項目名の取得
    '   備考 : ********************************************
    '   更新 : *****************************************
    Private Sub GetItem(ByRef nm As Short, _
                        ByRef IT As InitStrct, _
                        ByRef ttl As String, _
                        ByRef a As String, _
                        ByRef c0 As String, _
                        ByRef c1 As String)
        ' b = 1 lowers the later case labels by one; for example, Case 12 - b matches nm = 11.
        Dim b As Short = 1
        '
        Select Case nm
            ' ttl is the prompt, a is the current value as text, and c0 and c1 are the lower and
            ' upper bounds in the same text form as ItCheck.
            Case 1 : ttl = "累積印刷枚数の変更   （ 0 ～ " & Format(1000000, "") & " ) "
                     a = Format(IT.AllPrintQ, "#####0")
                     c0 = "0"
                     c1 = Format(1000000, "")
            Case 2 : ttl = "印刷位置 の 横方向補正       ( 0 ～ ±20mm )"
                     a = LTrim(BaseLib205.DEC205(IT.PrBaseX, 5, 1))
                     c0 = "-20"
                     c1 = "20"
            Case 3 : ttl = "印刷位置 の 縦方向補正       ( 0 ～ ±20mm )"
                     a = LTrim(BaseLib205.DEC205(IT.PrBaseY, 5, 1))
                     c0 = "-20"
                     c1 = "20"
            Case 4 : ttl = "印刷１枚毎出力の指定　　　　 ( 0=無 : 1=有 )"
                     a = Format(IT.Pr1F, "")
                     c0 = "0"
                     c1 = "1"
            '
            Case 5 : ttl = "予約印刷時の開始確認の有無　 ( 0=無 : 1=有 )"
                     a = Format(IT.RsvStrtF, "")
                     c0 = "0"
                     c1 = "1"
            '
            Case 6 : ttl = "ﾌｧｲﾙ印刷 選択方式 ( 1=[印刷ﾎﾞﾀﾝ]からも選択 )"
                     a = Format(IT.FilePrSelMode, "")
                     c0 = "0"
                     c1 = "1"
            Case 7 : ttl = "プリンタ通信シミュレーション ( 0=無 : 1=有 )"
                     a = Format(IT.PRsimF, "")
                     c0 = "0"
                     c1 = "1"
            '
            Case 8 - b : ttl = "ラベルﾌｨｰﾙﾄﾞ数の拡張( 0=無(40) : 1=有(100) )"
                     a = Format(IT.FmFldExF, "")
                     c0 = "0"
                     c1 = "1"
            Case 9 - b : ttl = "プリンタの種類   ( 0=汎用ﾌﾟﾘﾝﾀ:1=BLP:2=OPT )"
                     a = Format(IT.PrType, "")
                     c0 = "0"
                     c1 = "1"
            '
            Case 10 - b : ttl = "印字座標の指定位置 ( 0=文字列の左上:1=左下 )"
                     a = Format(IT.UnderPosF, "")
                     c0 = "0"
                     c1 = "1"
            Case 11 - b : ttl = "ラベル表示ズーム方式 ( 0=ﾎﾞﾀﾝ : 1=ｽﾗｲﾀﾞﾊﾞｰ )"
                     a = Format(IT.ZoomModeF, "")
                     c0 = "0"
                     c1 = "1"
            Case 12 - b : ttl = "キー入力方式選択 ( 0=Windowsﾀｲﾌﾟ: 1=Dosﾀｲﾌﾟ)"
                     a = Format(IT.KeyType, "")
                     '
                     c0 = "0"
                     c1 = "1"
                    '------------------------------------------
        End Select
    End Sub
    '
End Module
