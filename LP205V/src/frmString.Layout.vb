' Builds the registration dialog for one field and lays out its controls according to the field
' type passed to FormSet. Type 0 gets a multi-line text box with font settings, types 2 and 3 get
' the line or image panel, and any other type gets a single-line entry box with barcode panels.
' FormSet creates the button arrays and wires their handlers only on its first call, guarded by
' InitializedFlag. Every call then places controls with running top and left cursors, sets
' tooltips, restores the window position and sizes the form from the lowest, rightmost panel. The
' bottom toolbar buttons report the pressed index through SelNm and close the dialog, with
' EscOnFlag marking a cancel.
Partial Class frmString
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must run before the dialog is shown, because it fills the cmdSel, cmdPathName and cmdTextWdw
    ''' arrays and sets the WorkSel indexes that the click handlers compare against. FldTp picks the
    ''' layout (0 text, 2 line, 3 image, anything else barcode). FldNm only appears in the window
    ''' title. Neither argument is changed, even though both are passed ByRef.
    ''' </summary>
    Public Sub FormSet(ByRef FldTp As Short, ByRef FldNm As Short)

        Dim i As Short
        ' Bottom edge of the tallest block laid out so far. It starts at the bottom of the toolbar
        ' buttons, is raised to the bottom of the type's lower panel near the end, and then gives
        ' the form height.
        Dim R2Top As Integer
        Dim ToolTipMsg As String
        ' Running layout cursors: STop is where the next block starts vertically, and SLeft is the
        ' left edge for the next control placed to the right.
        Dim [STop], SLeft As Integer
        Dim WinBttm As Integer
        Dim WinRight As Integer

        ToolTipMsg = ""
        NowToolTip = ToolTip1
        ToolTipOffFlag = False

        ToolTipMsg = ""

        ' InitializedFlag is only set at the end of FormSet, so this wiring block runs on the
        ' first call only. RemoveHandler before AddHandler keeps each button subscribed once, even
        ' if the block ever runs again.
        If InitializedFlag = False Then
            ReDim cmdPathName(1)
            cmdPathName(0) = _cmdPathName_0
            cmdPathName(1) = _cmdPathName_1
            For i = 0 To 1
                With cmdPathName(i)
                    Call SetDefaultButton(cmdPathName(i), 0, -2, -2)
                    ' The index goes into Tag so that one shared handler can tell which button
                    ' raised the event.
                    .Tag = i
                    RemoveHandler .Click, AddressOf cmdPathName_Click
                    AddHandler .Click, AddressOf cmdPathName_Click
                End With
            Next i

            ' The array length comes from SelBtnQ, while indexes 0 to 2 are filled from the three
            ' designer buttons.
            ReDim cmdSel(SelBtnQ - 1)
            cmdSel(0) = _cmdSel_0
            cmdSel(1) = _cmdSel_1
            cmdSel(2) = _cmdSel_2

            For i = 0 To SelBtnQ - 1
                With cmdSel(i)

                    Call SetDefaultButton(cmdSel(i), 2, -2, -2)

                    .Tag = i
                    RemoveHandler .Click, AddressOf cmdSel_Click
                    RemoveHandler .MouseDown, AddressOf cmdSel_MouseDown
                    AddHandler .Click, AddressOf cmdSel_Click
                    AddHandler .MouseDown, AddressOf cmdSel_MouseDown
                End With
            Next i

            ' These two buttons are created in code, not in the designer. Making fraString their
            ' parent means their coordinates are relative to that panel and they move with it.
            ReDim cmdTextWdw(StrWdwBtnQ - 1)
            For i = 0 To StrWdwBtnQ - 1
                cmdTextWdw(i) = New System.Windows.Forms.Button()

                Call SetDefaultButton(cmdTextWdw(i), 1, -2, -2)

                With cmdTextWdw(i)
                    .Tag = i
                    RemoveHandler .Click, AddressOf cmdTextWdw_Click
                    AddHandler .Click, AddressOf cmdTextWdw_Click

                    ' Index 0 gets the image and tooltip for detaching the string input box; index
                    ' 1 gets those for returning it to its fixed place.
                    .Parent = fraString
                    Select Case i
                        Case 0
                            .Image = My.Resources.ViewSeparate
                            ToolTipMsg = "文字列入力ＢＯＸを分離します"

                        Case 1
                            .Image = My.Resources.ViewRevert
                            ToolTipMsg = "文字列入力ＢＯＸを固定に戻します"

                    End Select
                    Call ToolTipSetting(cmdTextWdw(i), ToolTipMsg)
                End With
            Next i
        End If

        ' TextWdwSetF is True only for text fields; every other type clears it.
        If FldTp = 0 Then
            TextWdwSetF = True
        Else
            TextWdwSetF = False
        End If

        'デフォルトのフォントをセット
        SetCtrlFont()

        'フォーム下部のツールバー
        WorkSelEnd = 0
        WorkSelDelete = 1
        WorkSelCancel = 2

        ' Pressing Enter on the form acts as the end button.
        AcceptButton = cmdSel(WorkSelEnd)

        ' The toolbar stacks down from (10,10). Each button is 23 high with a 1 pixel gap, so the
        ' tops are 10, 34 and 58.
        [STop] = 10
        SLeft = 10
        For i = 0 To SelBtnQ - 1
            With cmdSel(i)
                Select Case i
                    Case WorkSelEnd
                        .Text = "終　了"
                        .Image = My.Resources.Enter
                        ToolTipMsg = "作業を終了します"

                    Case WorkSelDelete
                        .Text = "削　除"
                        .Image = My.Resources.F5
                        ToolTipMsg = "このﾌｨｰﾙﾄﾞを削除します"

                    Case WorkSelCancel
                        .Text = "ｷｬﾝｾﾙ"
                        .Image = My.Resources.ESC
                        ToolTipMsg = "登録をｷｬﾝｾﾙして作業を終了します"

                End Select
                .Height = 23
                .Width = 65
                .Left = SLeft
                .Top = [STop]
                [STop] = [STop] + .Height + 1
                Call ToolTipSetting(cmdSel(i), ToolTipMsg)
            End With

        Next i

        ' The last toolbar button fixes both the left column's bottom and the right column's left
        ' edge. With the sizes above, WinBttm = 58 + 23 = 81 and SLeft = 10 + 65 + 10 = 85.
        With cmdSel(2)
            WinBttm = .Top + .Height
            R2Top = WinBttm
            SLeft = .Left + .Width + 10
        End With

        ' The title shows the field number and the type name looked up through FldTypeName with
        ' FldTp as the index.
        Text = "フォーマット登録( ﾌｨｰﾙﾄﾞNo.=" & Format(FldNm, "") & ":" & FldTypeName(FldTp) & " )"

        With cboAtrbt
            .FlatStyle = FlatStyle.Popup
            .DropDownStyle = ComboBoxStyle.DropDownList

            .Items.Clear()
            Call .Items.Add("通常ﾓｰﾄﾞ")
            Call .Items.Add("固定ﾓｰﾄﾞ")
            Call .Items.Add("背景ﾓｰﾄﾞ")
            ' Every call resets the attribute mode to the first item (normal mode). Any stored
            ' attribute has to be applied after FormSet returns.
            .SelectedIndex = 0
            ' The combo sits 10 pixels under the toolbar. WinBttm then grows only by the combo's
            ' height, so the +20 used for chkNoPrint below leaves about 10 pixels under the combo.
            .Top = WinBttm + 10
            WinBttm = WinBttm + .Height
            .Left = 10
            .Width = 70
            .Visible = True
        End With

        ToolTipMsg = "ﾌｨｰﾙﾄﾞ属性([固定ﾓｰﾄﾞ][背景ﾓｰﾄﾞ])を設定します"
        Call ToolTipSetting(cboAtrbt, ToolTipMsg)

        With chkNoPrint
            .Top = WinBttm + 20
            .Left = 15
            .Visible = True
        End With

        ToolTipMsg = "このﾌｨｰﾙﾄﾞの印字の有無を設定します"
        Call ToolTipSetting(chkNoPrint, ToolTipMsg)

        ' The right-hand column restarts at the same top as the toolbar.
        [STop] = 10
        ' Line and image fields have no string input, so the string, font and both barcode panels
        ' are hidden.
        If FldTp = 2 Or FldTp = 3 Then
            fraString.Visible = False
            fraFont.Visible = False

            fraBC.Visible = False
            fraBC2.Visible = False

            If FldTp = 2 Then

                SetDefaultComboBox(cboLineType, 0, 0, -2, -2)

                Call SetColorBtn(cmdColBox2)

                picColBoxHead2.BorderStyle = BorderStyle.FixedSingle
                ToolTipMsg = "ラインの種類(タイプ)を選択します"
                Call ToolTipSetting(lblLineType, ToolTipMsg)
                Call ToolTipSetting(cboLineType, ToolTipMsg)

                ToolTipMsg = "ラインの色(カラー)を選択します"
                Call ToolTipSetting(cmdColBox2, ToolTipMsg)
                Call ToolTipSetting(lblColBox2, ToolTipMsg)

                ' The line panel goes at the top of the right-hand column, at (85,10) with the
                ' toolbar sizes above.
                With fraLine
                    .Visible = True
                    .Top = [STop]
                    .Left = SLeft
                End With

                fraImage.Visible = False

                ' Line lengths are in millimetres, 0 to 300 in 0.1 steps. Per the tooltip they can
                ' also be changed by dragging the frame on screen.
                With udLineX2
                    .Minimum = 0
                    .Maximum = 300
                    .Increment = 0.1D
                    .DecimalPlaces = 1
                End With

                ToolTipMsg = "ラインの横の長さ(四角形の横)をmm単位で指定します" & vbCrLf & "(画面上で枠をﾄﾞﾗｸﾞして変更も可能)"
                Call ToolTipSetting(lblLineX, ToolTipMsg)
                Call ToolTipSetting(udLineX2, ToolTipMsg)

                With udLineY2
                    .Minimum = 0
                    .Maximum = 300
                    .Increment = 0.1D
                    .DecimalPlaces = 1
                End With

                ToolTipMsg = "ラインの縦の長さ(四角形の縦)をmm単位で指定します" & vbCrLf & "(画面上で枠をﾄﾞﾗｸﾞして変更も可能)"
                Call ToolTipSetting(lblLineY, ToolTipMsg)
                Call ToolTipSetting(udLineY2, ToolTipMsg)

                ' Line width is 0 to 100 mm. The tooltip explains that 0 means the printer's
                ' thinnest line.
                With udLineWidth2
                    .Minimum = 0
                    .Maximum = 100
                    .Increment = 0.1D
                    .DecimalPlaces = 1
                End With

                ToolTipMsg = "ラインの巾(罫線の太さ)をmm単位で指定します" & vbCrLf & "0を指定すると使用しているプリンタの最細線になります"
                Call ToolTipSetting(lblLineWidth, ToolTipMsg)
                Call ToolTipSetting(udLineWidth2, ToolTipMsg)

                ' The hint label starts at x = 0 and auto-sizes; the leading full-width spaces
                ' indent its text.
                With lblLineMsg
                    .AutoSize = True
                    .Left = 0
                    .Text = "　　　　（ [ﾗｲﾝ横長・縦長]は画面上で枠をﾄﾞﾗｸﾞして変更も可能　：　[ﾗｲﾝ巾]=0で最細線 ）"
                End With
            Else
                ' Image branch: path button 0 reads from an ordinary folder and button 1 reads
                ' from the gallery folder named after ProgramName.
                ToolTipMsg = "イメージ(画像)のデータを" & vbCrLf & _
                             "外部ファイル(一般的なフォルダ)から読込みます"

                Call ToolTipSetting(cmdPathName(0), ToolTipMsg)

                ToolTipMsg = "イメージ(画像)のデータを" & vbCrLf & _
                             "ｲﾒｰｼﾞｷﾞｬﾗﾘｰ(" & ProgramName & "専用フォルダ)から読込みます"

                Call ToolTipSetting(cmdPathName(1), ToolTipMsg)

                Call SetDefaultComboBox(cboImageRot, 0, 0, -2, -2)

                ToolTipMsg = "イメージ(画像)の回転角度を選択します"
                Call ToolTipSetting(lblImageRot, ToolTipMsg)
                Call ToolTipSetting(cboImageRot, ToolTipMsg)

                With fraImage
                    .Visible = True
                    .Top = [STop]
                    .Left = SLeft
                End With

                fraLine.Visible = False

                ' The image name label is cleared on each call, so a name from an earlier field is
                ' not left on screen.
                lblImageName.Text = ""

                ' Image sizes are in millimetres, 0 to 300. The hint label notes that 0 means the
                ' image's original size, ignoring aspect ratio.
                With udImageX2
                    .Minimum = 0
                    .Maximum = 300
                    .Increment = 0.1D
                    .DecimalPlaces = 1
                End With

                ToolTipMsg = "イメージ(画像)の横の長さをmm単位で指定します"
                Call ToolTipSetting(lblImageX, ToolTipMsg)
                Call ToolTipSetting(udImageX2, ToolTipMsg)

                With udImageY2
                    .Minimum = 0
                    .Maximum = 300
                    .Increment = 0.1D
                    .DecimalPlaces = 1
                End With

                ToolTipMsg = "イメージ(画像)の縦の長さをmm単位で指定します"
                Call ToolTipSetting(lblImageY, ToolTipMsg)
                Call ToolTipSetting(udImageY2, ToolTipMsg)

                ToolTipMsg = "横または縦のサイズを変更した時、" & vbCrLf & _
                             "イメージ(画像)の縦/横の比率を変更前と同じにします"
                Call ToolTipSetting(chkKpRatio, ToolTipMsg)

                With lblImageMsg
                    .AutoSize = True
                    .Left = 0
                    .Text = "　　　　（ [横ｻｲｽﾞ][縦ｻｲｽﾞ]は画面上で枠をﾄﾞﾗｸﾞして変更も可能 ）" & vbCrLf & "　　　　（ ｻｲｽﾞ=0でｲﾒｰｼﾞ(画像)の元のｻｲｽﾞとなる. 但し縦横比は無視されます ）"
                End With
            End If
        Else
            ' Text and barcode fields share the string panel; only its inner layout differs.
            fraString.Visible = True
            fraLine.Visible = False
            fraImage.Visible = False

            With fraString
                .Top = [STop]
                .Left = SLeft

                Call SetDefaultTextBox(txtString, 0, 0, -2, -2)

                ' txtString and txtStrLen get the same SetInBoxHandler call except for the first
                ' flag, False here and True for txtStrLen.
                Call SetInBoxHandler(txtString, False, True, True)
                chkVar.FlatStyle = CheckBoxStyle
                Call ToolTipSetting(chkVar, "このﾌｨｰﾙﾄﾞを[変数](連番,ｺﾋﾟｰ,日付...)に設定します")

                Call SetDefaultButton(cmdVar, 0, -2, -2)

                With cmdVar
                    .Height = 23
                    .Width = 55
                End With
                Call ToolTipSetting(cmdVar, "変数設定を開始します")
                ' The panel height comes from ColBoxQ. Coordinates inside this branch are relative
                ' to fraString, so SLeft restarts at 8.
                If FldTp = 0 Then 'テキスト型のフォーマット設定

                    lblString.Visible = False

                    'ボタン/テキストの位置設定
                    .Height = ColBoxQ '文字列入力窓の高さ
                    SLeft = 8  '左余白

                    With txtString
                        ' The 24 pixel offset leaves room for the 23-wide detach/revert buttons at
                        ' x = 8. The text box therefore spans x 32 to 390 and, with STop at 10, y
                        ' 15 to 64.
                        .Left = SLeft + 24 '文字列入力窓の左部の位置
                        .Top = [STop] + 5
                        .Height = 49
                        .Width = 358
                        .TextAlign = HorizontalAlignment.Left
                        .Multiline = True
                        .ScrollBars = ScrollBars.Vertical
                        .WordWrap = False   'テキストボックスの最後の表示文字が必ず１文字以上見える
                    End With

                    '上下２個のボタンの配置
                    For i = 0 To 1
                        With cmdTextWdw(i)
                            ' The two buttons split the 49 pixel box height. 49 \ 2 = 24, so the
                            ' tops are 15 and 15 + 24 + 1 = 40, and the pair ends at 64, level
                            ' with the box.
                            .Height = txtString.Height \ 2
                            .Width = 23
                            .Left = SLeft
                            .Top = txtString.Top + (.Height * i) + (1 * i)
                            .Visible = True
                        End With
                    Next i

                    ' From here on each control is placed at SLeft, and SLeft then moves to its
                    ' Right plus 8. The next column starts at 390 + 8 = 398.
                    SLeft = txtString.Right + 8

                    ' The revert button can only be clicked when IT.TextWdwUseF is non-zero.
                    If IT.TextWdwUseF = 0 Then
                        cmdTextWdw(1).Enabled = False
                    Else
                        cmdTextWdw(1).Enabled = True
                    End If

                    ' chkVar and cmdVar share a left edge; their vertical positions come from the
                    ' designer.
                    chkVar.Left = SLeft

                    cmdVar.Left = SLeft

                    SLeft = cmdVar.Right + 8
                    With lblStrPos
                        .Left = SLeft + 10
                        .Visible = True

                    End With
                    ToolTipMsg = "このﾌｨｰﾙﾄﾞの文字列の位置揃え(左寄せ,中央,右寄せ,均等割付)を指定します"
                    Call ToolTipSetting(lblStrPos, ToolTipMsg)

                    Call SetDefaultComboBox(cboStrPos, 0, 0, -2, -2)

                    With cboStrPos
                        .Left = SLeft
                        .Width = 86
                        .Visible = True

                    End With
                    SLeft = cboStrPos.Right + 8

                    Call ToolTipSetting(cboStrPos, ToolTipMsg)

                    With lblStrLen
                        ' The label is shifted 6 pixels left of the text box it describes, while
                        ' lblStrPos and lblLfWidth sit to the right of their controls' left edges.
                        .Left = SLeft - 6
                        .Visible = True
                    End With

                    ToolTipMsg = "「左寄せ」以外は、このﾌｨｰﾙﾄﾞの文字列巾を(半角の桁数で)設定します" & vbCrLf & _
                                 "(半角「ABC」は3桁,全角「ＡＢＣ」は6桁)"
                    Call ToolTipSetting(lblStrLen, ToolTipMsg)

                    Call SetDefaultTextBox(txtStrLen, 0, 0, -2, -2)
                    Call SetInBoxHandler(txtStrLen, True, True, True)

                    With txtStrLen
                        .Left = SLeft
                        .Height = 21
                        .Visible = True
                    End With
                    SLeft = txtStrLen.Right + 8

                    Call ToolTipSetting(txtStrLen, ToolTipMsg)

                    '改行のフォームを設定
                    With lblLfWidth
                        .Text = "行間隔"
                        .Left = SLeft + 6
                        .Visible = True
                    End With

                    ToolTipMsg = "このﾌｨｰﾙﾄﾞの文字列の改行間隔を(mm単位で)指定します" & vbCrLf & _
                 "このﾌｨｰﾙﾄﾞの文字列が1行であれば設定は不要です"
                    Call ToolTipSetting(lblLfWidth, ToolTipMsg)

                    With udLfWidth
                        .Width = 60
                        .Left = SLeft

                        ' Line spacing is limited to MinLfInt to MaxLfInt, stepping 0.2 mm with
                        ' one decimal shown.
                        .Minimum = MinLfInt
                        .Maximum = MaxLfInt
                        .Increment = 0.2D
                        .DecimalPlaces = 1
                        .Visible = True
                    End With

                    Call ToolTipSetting(udLfWidth, ToolTipMsg)
                Else
                    ' Barcode layout: a single-line box with a caption label, and no detach
                    ' buttons.
                    lblString.Visible = True

                    For i = 0 To 1
                        cmdTextWdw(i).Visible = False
                    Next i

                    ' The barcode layout uses a fixed panel height of 70 instead of ColBoxQ.
                    .Height = 70

                    With txtString
                        .Left = 14
                        .Top = 35
                        .Height = 21
                        .Width = 382
                        .TextAlign = HorizontalAlignment.Left
                        .Multiline = False
                        .ScrollBars = ScrollBars.None
                    End With
                    ' The variable check box and button go 40 pixels right of the box: 14 + 382 +
                    ' 40 = 436.
                    chkVar.Left = txtString.Right + 40
                    cmdVar.Left = txtString.Right + 40

                    ' The text-only controls are hidden explicitly because they stay on the form
                    ' between calls, and a type 0 call may have shown them.
                    lblStrPos.Visible = False
                    lblStrLen.Visible = False
                    lblLfWidth.Visible = False
                    cboStrPos.Visible = False
                    txtStrLen.Visible = False
                    udLfWidth.Visible = False
                End If
            End With

            ' The next panel starts 10 pixels under the string panel.
            [STop] = [STop] + fraString.Height + 10

            If FldTp = 0 Then
                fraFont.Visible = True
                fraBC.Visible = False
                fraBC2.Visible = False
                ' The lower panel lines up with the string panel's left edge.
                SLeft = fraString.Left

                With fraFont
                    ' The font panel has a fixed height of 70 and sits directly below the string
                    ' panel.
                    .Height = 70
                    .Top = [STop]
                    .Left = SLeft

                    SetDefaultComboBox(cboFontRot, 0, 0, -2, -2)

                    Call SetColorBtn(cmdColBox)

                    chkVtFont.FlatStyle = CheckBoxStyle
                    chkFontST.FlatStyle = CheckBoxStyle
                    chkFontUL.FlatStyle = CheckBoxStyle

                    SetDefaultComboBox(cboFontName, 0, 0, -2, -2)

                    SetDefaultComboBox(cboFontSize, 0, 0, -2, -2)

                    SetDefaultComboBox(cboFontStyle, 0, 0, -2, -2)

                    SetDefaultComboBox(cboFontWdRatio, 0, 0, -2, -2)

                    With udFontPitch
                        .Minimum = MinFontPitch
                        .Maximum = MaxFontPitch
                        .Increment = 0.1D
                        .DecimalPlaces = 1
                    End With

                    ToolTipMsg = "文字間隔を(mm単位で)指定します"
                    Call ToolTipSetting(udFontPitch, ToolTipMsg)
                    Call ToolTipSetting(lblFontPitch, ToolTipMsg)

                    ToolTipMsg = "文字色を選択します"
                    Call ToolTipSetting(cmdColBox, ToolTipMsg)
                    Call ToolTipSetting(lblColBox, ToolTipMsg)

                    ToolTipMsg = "文字フォント名(種類)を選択します"
                    Call ToolTipSetting(lblFontName, ToolTipMsg)
                    Call ToolTipSetting(cboFontName, ToolTipMsg)

                    ToolTipMsg = "文字フォントのサイズ(ﾎﾟｲﾝﾄ単位)を選択します" & vbCrLf & _
                                 "(カッコ内はﾌｫﾝﾄの縦ｻｲｽﾞをmm単位で表示)"
                    Call ToolTipSetting(lblFontSize, ToolTipMsg)
                    Call ToolTipSetting(cboFontSize, ToolTipMsg)

                    ToolTipMsg = "文字フォントのスタイル(標準,太字,斜体)を選択します"
                    Call ToolTipSetting(lblFontStyle, ToolTipMsg)
                    Call ToolTipSetting(cboFontStyle, ToolTipMsg)

                    ToolTipMsg = "このﾌｨｰﾙﾄﾞが縦書きならチェックをいれます"
                    Call ToolTipSetting(chkVtFont, ToolTipMsg)

                    ToolTipMsg = "文字フォントの縦ｻｲｽﾞに対する横サイズの比を選択します" & vbCrLf & _
                                 "数値を大きくするほど横長の文字になる(通常は[自動](約1.0倍)にする)"
                    Call ToolTipSetting(lblFontWdRatio, ToolTipMsg)
                    Call ToolTipSetting(cboFontWdRatio, ToolTipMsg)

                    ToolTipMsg = "ﾌｨｰﾙﾄﾞの回転角度を選択します" & vbCrLf & _
                                 "(このﾌｨｰﾙﾄﾞが縦書きなら通常は 270°か 90°にします)"
                    Call ToolTipSetting(lblFontRot, ToolTipMsg)
                    Call ToolTipSetting(cboFontRot, ToolTipMsg)

                    ToolTipMsg = "このﾌｨｰﾙﾄﾞが縦書きならチェックをいれます"
                    Call ToolTipSetting(chkVtFont, ToolTipMsg)

                    ToolTipMsg = "文字列にアンダーラインを引く時にチェックをいれます"
                    Call ToolTipSetting(chkFontUL, ToolTipMsg)

                    ToolTipMsg = "文字列に取り消し線引く時にチェックをいれます"
                    Call ToolTipSetting(chkFontST, ToolTipMsg)

                End With

            Else
                fraFont.Visible = False
                fraBC.Visible = True
                fraBC2.Visible = False
                SLeft = fraString.Left

                ' The barcode panel has a fixed height of 74 and takes the same spot the font
                ' panel would.
                With fraBC
                    .Height = 74                    'バーコードの文字入力窓下の高さ
                    .Top = [STop]                     'バーコードの文字入力窓下の上部の位置
                    .Left = SLeft                   'フォント選択部の左部の位置

                    SetDefaultComboBox(cboBcRot, 0, 0, -2, -2)

                    Call SetColorBtn(cmdColBoxBC)

                    chkBcOcr.FlatStyle = CheckBoxStyle
                    chkBcCd.FlatStyle = CheckBoxStyle

                    ToolTipMsg = "バーコードの回転角度を選択します"
                    Call ToolTipSetting(cboBcRot, ToolTipMsg)
                    Call ToolTipSetting(lblBcRot, ToolTipMsg)

                    ToolTipMsg = "バーコードの色を選択します"
                    Call ToolTipSetting(cmdColBoxBC, ToolTipMsg)
                    Call ToolTipSetting(lblColBoxBC, ToolTipMsg)

                    ToolTipMsg = "バーコードのOCRフォント有りならチェックを入れます"
                    Call ToolTipSetting(chkBcOcr, ToolTipMsg)

                    ToolTipMsg = "バーコードのチェックデジット有りならチェックを入れます"
                    Call ToolTipSetting(chkBcCd, ToolTipMsg)

                    SetDefaultComboBox(cboBcName, 0, 0, -2, -2)

                    SetDefaultComboBox(cboBarWidth, 0, 0, -2, -2)

                    SetDefaultComboBox(cboBarHeight, 0, 0, -2, -2)

                    SetDefaultComboBox(cboBarRatio, 0, 0, -2, -2)

                    ToolTipMsg = "バーコード名(種類)を選択します"
                    Call ToolTipSetting(lblBcName, ToolTipMsg)
                    Call ToolTipSetting(cboBcName, ToolTipMsg)
                    Call SetDefaultButton(cmdBcXtra, 1, -2, -2)

                    With cmdBcXtra
                        ' The detail button is set up but left hidden here.
                        .Visible = False
                        .Text = "詳 細"
                        ToolTipMsg = "バーコードの詳細を登録します"
                        .Height = 23
                        .Width = 43
                        Call ToolTipSetting(cmdBcXtra, ToolTipMsg)
                    End With

                End With

                ' fraBC2 covers exactly the same rectangle as fraBC but stays hidden here, so the
                ' two can be swapped in place. cmdBcRet on it leaves the detail view.
                With fraBC2
                    .Height = fraBC.Height
                    .Top = fraBC.Top
                    .Left = fraBC.Left

                    ' The OCR width and height share the MinOcrSize to MaxOcrSize range with 0.1
                    ' steps.
                    With udOcrWidth
                        .Minimum = MinOcrSize
                        .Maximum = MaxOcrSize
                        .Increment = 0.1D
                        .DecimalPlaces = 1
                    End With

                    With udOcrHeight
                        .Minimum = MinOcrSize
                        .Maximum = MaxOcrSize
                        .Increment = 0.1D
                        .DecimalPlaces = 1
                    End With

                    SetDefaultComboBox(cboCdType, 0, 0, -2, -2)

                    SetDefaultComboBox(cboStartChar, 0, 0, -2, -2)

                    SetDefaultComboBox(cboStopChar, 0, 0, -2, -2)

                    Call SetDefaultButton(cmdBcRet, 2, -2, -2)

                    With cmdBcRet
                        .Text = "戻る"
                        .Image = My.Resources.F12
                        ToolTipMsg = "バーコードの詳細登録を終了します"
                        .Height = 23
                        .Width = 65
                        Call ToolTipSetting(cmdBcRet, ToolTipMsg)
                    End With
                End With
            End If

        End If

        ' The saved position is applied only when the window is in normal state. A stored 0, or a
        ' value past the primary screen's width or height, falls back to frmMain's position.
        If WindowState = FormWindowState.Normal Then
            Left = IT.FormPosX(3)
            If Left = 0 Or Left > Screen.PrimaryScreen.Bounds.Width Then
                Left = frmMain.Left
            End If

            Top = IT.FormPosY(3)
            If Top = 0 Or Top > Screen.PrimaryScreen.Bounds.Height Then
                Top = frmMain.Top
            End If
        End If


        ' Each type measures its own lower panel: line, image, font, or the barcode panel for any
        ' other type. The form height follows whichever is lower, that panel or the toolbar block,
        ' and the width comes from that panel's right edge.
        If FldTp = 2 Then
            With fraLine
                If .Top + .Height > R2Top Then
                    R2Top = .Top + .Height
                End If
                WinRight = .Left + .Width
            End With
        ElseIf FldTp = 3 Then
            With fraImage
                If .Top + .Height > R2Top Then
                    R2Top = .Top + .Height
                End If
                WinRight = .Left + .Width

            End With
        ElseIf FldTp = 0 Then
            With fraFont
                If .Top + .Height > R2Top Then
                    R2Top = .Top + .Height
                End If
                WinRight = .Left + .Width
            End With
        Else
            With fraBC
                If .Top + .Height > R2Top Then
                    R2Top = .Top + .Height
                End If
                WinRight = .Left + .Width
            End With
        End If

        ' For example, if the font panel ends at 190, the height is 190 + WinTitleHeight +
        ' WinFrameWidth + 20. The width adds a 10 pixel margin plus a frame width on each side.
        Height = R2Top + WinTitleHeight + WinFrameWidth + 20
        Width = WinRight + 10 + WinFrameWidth * 2

        ' AutoScroll keeps controls reachable if the computed size is larger than the form can
        ' actually show.
        AutoScroll = True

        Call SetCtrlColor()
        ' Setting the flag last means the wiring block at the top is skipped from the next call
        ' on.
        InitializedFlag = True

    End Sub

    ''' <summary>
    ''' Styles a small colour-picker button and right-aligns it inside its parent with a 2 pixel
    ''' margin. Btn must already have a Parent, because its width is read. The Static font is
    ''' created on the first call and shared by every colour button afterwards.
    ''' </summary>
    Private Sub SetColorBtn(ByRef Btn As System.Windows.Forms.Button)

        Call SetDefaultButton(Btn, 0, -2, -2)

        With Btn
            Static MarlettFont As Font
            If MarlettFont Is Nothing Then
                MarlettFont = New Font("Marlett", 6, FontStyle.Regular)
            End If
            .Font = MarlettFont
            .Text = "6" '► ▼
            .TextAlign = ContentAlignment.MiddleCenter
            .Width = 17
            .Left = .Parent.Width - .Width - 2
            .FlatAppearance.MouseOverBackColor = Color.AliceBlue
        End With
    End Sub

    ''' <summary>
    ''' Shows or hides the font name, style, size, width-ratio and pitch controls as a group. The
    ''' vertical, underline and strike-through check boxes and the colour button are left untouched.
    ''' </summary>
    Private Sub FontObjOnOff(ByRef OnOff As Boolean)
        lblFontName.Visible = OnOff
        lblFontStyle.Visible = OnOff
        lblFontSize.Visible = OnOff
        lblFontWdRatio.Visible = OnOff
        cboFontName.Visible = OnOff
        cboFontStyle.Visible = OnOff
        cboFontSize.Visible = OnOff
        cboFontWdRatio.Visible = OnOff
        lblFontPitch.Visible = OnOff
        udFontPitch.Visible = OnOff
    End Sub

    ''' <summary>
    ''' Shows or hides the barcode name, bar width, bar height and bar ratio labels and combos
    ''' together. The rotation, colour and check boxes are left untouched.
    ''' </summary>
    Private Sub BcObjOnOff(ByRef OnOff As Boolean)
        lblBcName.Visible = OnOff
        lblBarWidth.Visible = OnOff
        lblBarHeight.Visible = OnOff
        lblBarRatio.Visible = OnOff
        cboBcName.Visible = OnOff
        cboBarWidth.Visible = OnOff
        cboBarHeight.Visible = OnOff
        cboBarRatio.Visible = OnOff
    End Sub

    ''' <summary>
    ''' Shared Click handler for the toolbar. Delete asks for confirmation with Cancel as the
    ''' default. Cancel asks only when ValueChangeF is set. The end button closes without asking.
    ''' Declining a prompt exits early, leaving SelNm unchanged and the dialog open.
    ''' </summary>
    Private Sub cmdSel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        'フォーム下部のツールバー
        Dim SelNmA As Short
        ' Tag holds the index stored by FormSet; it is read late-bound from the sender.
        SelNmA = CShort(eventSender.tag)

        If SelNmA = WorkSelDelete Then
            Beep()
            If MsgBox("この項目を削除してよろしいですか？", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "削除") = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        ElseIf SelNmA = WorkSelCancel Then
            If ValueChangeF Then
                Beep()

                If MsgBox("作業をキャンセルすると、設定値は変更前の値に戻ります" & vbCrLf & _
                      "よろしいですか？", MsgBoxStyle.YesNo, "設定のキャンセル") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' This is reached only if there was nothing to confirm or the user agreed to discard
            ' the changes.
            EscOnFlag = True

        End If
        ' SelNm is stored before the dialog ends so the caller can read which button ended it.
        ' DialogResult, not Hide: Mono enables the other forms again only then.
        SelNm = SelNmA
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Runs on mouse press, before Click. For the cancel button it sets EscOnFlag straight away,
    ''' whatever answer is later given to the confirmation in cmdSel_Click.
    ''' </summary>
    Private Sub cmdSel_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        'フォーム下部のツールバー
        Dim SelNmA As Short
        SelNmA = CShort(eventSender.tag)
        If SelNmA = WorkSelCancel Then
            EscOnFlag = True
        End If

    End Sub
End Class
