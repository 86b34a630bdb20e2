' Handles the label editor's mouse, key, menu and zoom events and draws its rulers and status bar.
' A press on picLabel either opens field settings through FldRgst or starts a drag, a resize or a
' new line. MouseMove then tracks it and MouseUp ends it. The shared state that links the three
' handlers is LineDrawF (0 idle, 1 waiting for a line start, 2 drawing a line, 3 resizing),
' HoldFldNm (the field being dragged) and NowFldX/NowFldY (the last accepted point). Menu handlers
' encode their choice in MenuSel and zoom handlers change LabelRatio, and both then hand control
' to WorkSelPrcs or ReZoom.
Option Strict Off
Option Explicit On

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Disable Warning BC42105 ' 関数から値がすべてのパスで返されるわけではありません
#Disable Warning BC42106



    ''' <summary>
    ''' Redraws the horizontal ruler when Hf is nonzero and the vertical ruler when Vf is nonzero.
    ''' Ticks are spaced to match the current LabelRatio, with labels at regular counts.
    ''' </summary>
    Public Sub LabelScaleOn(ByRef Hf As Short, ByRef Vf As Short)
        Dim SclFComp(1) As Single
        Dim MojiBack As System.Drawing.Color
        Dim MojiFore As System.Drawing.Color
        Dim sf As System.Drawing.SolidBrush


        Dim pn As System.Drawing.Pen
        Dim XX As Single
        Dim YY As Single
        Dim xi As Single
        Dim YI As Single
        Dim gp As Gradient205.Gradient
        Dim gpv As Gradient205.Gradient
        Dim CntPr As Single
        Dim sclI As Short
        Dim szPos As Short

        CsrLineOff()

        MojiBack = System.Drawing.ColorTranslator.FromOle(Color205.SclBoxBack)
        MojiFore = System.Drawing.ColorTranslator.FromOle(Color205.SclBoxFore)

        '----------------------------
        '
        '   一部処理の再設計　2002/10/5
        '
        '----------------------------

        Dim SclSize(1) As Single
        ' SclFComp is filled here but read nowhere else in this method.
        SclFComp(0) = picSclH.Width - picSclV.Width
        SclFComp(1) = picSclV.Height

        'UP(01/12/14)++++++++++++++++++++++++++++++++++++++++
        SclSize(0) = picSclH.Height
        ' Tick lengths are measured from the ruler's thickness: the height of the horizontal strip
        ' and the width of the vertical one.
        SclSize(1) = picSclV.Width

        ' Picks the count added per tick. At ratio 1 or more each tick is one unit. From 0.5 up to
        ' 1 a tick is five units, and below 0.5 a tick is TssLabelQ units.
        If LabelRatio >= 1 Then
            sclI = 1
        ElseIf LabelRatio >= 0.5 Then
            sclI = 5
        Else
            sclI = TssLabelQ
        End If

        'UP***********************************************
        YI = sclI * 3.78 * LabelRatio


        ' YI is the pixel gap between ticks. For example, LabelRatio 2 gives sclI 1 and YI =
        ' 1*3.78*2 = 7.56 px. LabelRatio 0.7 gives sclI 5 and YI = 13.23 px, with counts 0, 5, 10
        ' and so on.
        picSclDummy.BackColor = picSclH.BackColor

        ' The pen and the brush built from its color are disposed at the end of the method.
        pn = New System.Drawing.Pen(Color.Black, 1)
        With pn
            .DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            .Color = MojiFore
            .Width = 1
        End With
        sf = New System.Drawing.SolidBrush(pn.Color)

        'horizontal scale
        If Hf Then
            ' 表示面の変更を可視的にする
            With picSclH
                .BackColor = MojiBack

                ' Runs one pixel past the label width so that a tick falling on the right edge is
                ' still drawn.
                YY = picLabel.Width + 1
                gp = New Gradient205.Gradient(Color205.LightBack, &H777777, 1, True)
                ' Paints the gradient background into go_picSclH, and all later ticks and numbers
                ' draw on top of it.
                Gradient205.SetGradientBox(picSclH, gp, go_picSclH)

                szPos = 0
                For xi = 0 To YY Step YI
                    XX = picLabel.Left + xi + 0

                    ' A full-length tick with its number is drawn when the count is a multiple of
                    ' TssLabelQ. At the coarsest step it is drawn at multiples of 50 instead.
                    If (sclI <> TssLabelQ And szPos Mod TssLabelQ = 0) Or _
                        (sclI = TssLabelQ And szPos Mod 50 = 0) Then

                        go_picSclH.DrawString(CType(szPos, String), .Font, sf, XX, 0)
                        CntPr = SclSize(0)
                    ElseIf sclI = 1 And szPos Mod 5 = 0 Then
                        '中間点
                        CntPr = SclSize(0) / 1.7                  'カウント対象の0よりの高さ（piXel)
                    Else
                        ' Example with a 20 px ruler: numbered ticks are 20 px, five-unit ticks
                        ' (only when sclI is 1) are about 11.8 px, and the rest are 8 px.
                        CntPr = SclSize(0) / 2.5                  'カウント対象の0よりの高さ（piXel)
                    End If

                    ' Ticks grow up from the ruler's bottom edge, which lies next to the label.
                    go_picSclH.DrawLine(pn, XX, SclSize(0), _
                                               (XX + 0), (SclSize(0) - CntPr))
                    szPos += sclI
                Next xi

            End With
        End If

        'vertical scale
        If Vf Then

            With picSclV
                .BackColor = MojiBack

                ' VB evaluates the For limit once, so YY is reassigned inside the loop without
                ' moving the loop's end.
                YY = picLabel.Height + 1
                gpv = New Gradient205.Gradient(Color205.LightBack, &H777777, 0, True)
                Gradient205.SetGradientBox(picSclV, gpv, go_picSclV)
                CntPr = SclSize(1)

                szPos = 0

                For xi = 0 To YY Step YI
                    YY = picLabel.Top + xi + 0

                    ' 仕上がり７１かつ面長１２００以上では表示が乱れるため、表でなく
                    ' メモリの幅で表示するように変更

                    If ((sclI <> TssLabelQ) And (szPos Mod TssLabelQ = 0)) Or _
                        ((sclI = TssLabelQ) And (szPos Mod 50 = 0)) Then

                        ' Moves the origin to the tick and turns it 270 degrees so the number
                        ' reads bottom to top. ResetTransform restores the state before the next
                        ' tick.
                        go_picSclV.TranslateTransform(0, YY + 2)
                        go_picSclV.RotateTransform(270)
                        go_picSclV.DrawString(CType(szPos, String), .Font, sf, 0, 0)
                        go_picSclV.ResetTransform()
                        CntPr = SclSize(1)
                    ElseIf sclI = 1 And szPos Mod 5 = 0 Then
                        CntPr = SclSize(1) / 1.7 'UP(01/12/14) 長さ幅変更
                    Else
                        CntPr = SclSize(1) / 2.5 'UP(01/12/14) 長さ幅変更
                    End If

                    ' Ticks grow leftward from the ruler's right edge, which lies next to the
                    ' label.
                    go_picSclV.DrawLine(pn, SclSize(1), YY, _
                                               (SclSize(1) - CntPr), (YY + 0))
                    szPos += sclI
                Next xi
            End With

        End If

        pn.Dispose()
        sf.Dispose()

        ' Repaints the form so the new rulers appear at once.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Builds the status strip once and places the "変更" button at its right end. The strip holds
    ''' ten text slots filled by PrqOn and PrOfstOn, plus a cursor-position label.
    ''' </summary>
    Private Sub StatusBarSet()
        Dim LabelGradientpara As Gradient205.Gradient
        Dim ix As Integer
        Dim LabelBack As System.Drawing.Color
        Dim DispFld As System.Drawing.Font
        Dim DispFldkeisen As System.Drawing.Font
        Dim LeftBorder As System.Windows.Forms.Border3DSide
        Dim RightBorder As System.Windows.Forms.Border3DSide

        DispFld = Font205.FontSSp
        ' A bold font for the odd-numbered slots, which show values.
        DispFldkeisen = New System.Drawing.Font(Font205.FontMp.Name, Font205.FontMp.Size, System.Drawing.FontStyle.Bold)

        LeftBorder = Border3DSide.Right
        RightBorder = Border3DSide.Right
        LabelBack = System.Drawing.ColorTranslator.FromOle(Color205.SbrBack)

        '通信ステータス
        'status LabelのGradientパラメータ
        LabelGradientpara = New Gradient205.Gradient(Color205.DarkBack, BaseLib205.ColorOffset(Color205.DarkBack, -&H303030), 1, True)

        With Me

            ' Guards against adding the labels again once the strip already holds TssLabelQ or
            ' more items.
            If .stsPrintQ.Items.Count < TssLabelQ Then

                ' Slots alternate between caption and value: PrqOn and PrOfstOn write captions to
                ' even indexes and numbers to odd ones. Each parity therefore gets its own border,
                ' font and color.
                For ix = 0 To 9            'TssLabel表示ラベル数分　'UP(98/04/05)
                    .TssLabel(ix) = New System.Windows.Forms.ToolStripStatusLabel

                    With .TssLabel(ix)
                        'UP(98/03/18)LABEL BOX BORDER変更
                        If ix Mod 2 = 0 Then                          'LABEL BOXの表内部の場合

                            .BorderStyle = Border3DStyle.Adjust
                            .BorderSides = LeftBorder
                            .Font = DispFld
                            .ForeColor = System.Drawing.ColorTranslator.FromOle(Color205.ButtonFore + &H101010)
                        Else
                            .BorderStyle = Border3DStyle.Flat
                            .BorderSides = RightBorder
                            .Font = DispFldkeisen
                            .ForeColor = System.Drawing.ColorTranslator.FromOle(Color205.Msg2)
                        End If

                        'UP**************************************************
                        .BackColor = LabelBack
                        .Text = ""
                        .AutoSize = True
                        ' The Tag keeps the slot index on the label itself.
                        .Tag = ix
                    End With
                    Gradient205.SetGradientStatusLabel(.TssLabel(ix), LabelGradientpara)

                Next ix

                '--------- ｶｰｿﾙ位置表示用Label生成-------------------------------------------
                .TssLabelCsrPos = New System.Windows.Forms.ToolStripStatusLabel

                With .TssLabelCsrPos
                    'UP(98/03/18)LABEL BOX BORDER変更
                    .BorderStyle = Border3DStyle.Adjust
                    .BorderSides = LeftBorder
                    .Font = DispFld
                    .ForeColor = System.Drawing.ColorTranslator.FromOle(Color205.ButtonFore + &H101010)

                    'UP**************************************************
                    .BackColor = LabelBack
                    ' Starts the cursor readout at position 0,0 until the mouse moves over the
                    ' label.
                    .Text = GetCsrPosString(0, 0)
                    .AutoSize = True
                    .Visible = True
                End With
                Gradient205.SetGradientStatusLabel(.TssLabelCsrPos, LabelGradientpara)


                With .stsPrintQ
                    .AutoSize = False
                    .BackColor = LabelBack
                    .Dock = System.Windows.Forms.DockStyle.Bottom
                    .Height = SbarHeight
                    ' Slot order on the strip follows array order, and the cursor label is added
                    ' last so it sits at the far right.
                    .Items.AddRange(TssLabel)
                    .Items.Add(TssLabelCsrPos)
                End With
                Gradient205.SetGradientControl(.stsPrintQ, LabelGradientpara)

            End If
        End With

        With cmdSbr
            ' The toolbar mode adds an icon, so the button is made wider to hold it (50 instead of
            ' 40).
            If TlbSetFlag = True Then
                BaseLib205.SetDefaultButton(cmdSbr, 2, -2, -2)             'UP(99/01/27)
                .Image = My.Resources.Properties162
                .Width = 50
            Else
                BaseLib205.SetDefaultButton(cmdSbr, 0, -2, -2)
                .Width = 40
            End If
        End With

        Dim Gradientpara As Gradient205.Gradient
        Gradientpara = New Gradient205.Gradient(Color205.ButtonGradBegin, Color205.ButtonGradEnd, 1, True)
        Gradient205.SetGradientButton(cmdSbr, Gradientpara)
        With cmdSbr
            .BackColor = LabelBack
            .Font = Font205.FontSS
            .Height = SbarHeight
            .Text = "変更"
            .Top = stsPrintQ.Top
            ' Right-aligns the button inside the frame. For example, form width 800, frame width 4
            ' and button width 50 give Left = 800 - 50 - 8 = 742.
            .Left = Me.Width - .Width - BaseLib205.WinFrameWidth * 2
        End With
        ToolTip1.SetToolTip(cmdSbr, "累積数、位置補正値を変更します")

        '鉛筆ランプは消しておく
        With lblCsrPos
            .Visible = False
        End With
    End Sub

    Public Sub FlagClear()

    End Sub

    Public Sub RsvBtnOnOff(ByRef flag As Short)

    End Sub

    ''' <summary>
    ''' Removes the frame of the current field if one is selected; NowFldNm 0 means none. The
    ''' parentheses around picLabel pass a copy of the reference, so a ByRef parameter cannot
    ''' replace the control.
    ''' </summary>
    Private Sub NowFrameOff()


        If NowFldNm > 0 Then FldFrameOff((picLabel), NowFldNm, GetFldFrmColor(NowFldNm))

    End Sub

    Private Sub cmdFldALL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFldALL.Click

        NowFrameOff()

        ' FldAllOnFlag records whether all frames are showing, so the button shows or hides them
        ' all.
        If FldAllOnFlag <> 0 Then
            FldFrameOffAll()
        Else
            FldFrameOnAll()
        End If
        ' Returns focus to the label after the button takes it.
        picLabel.Focus()

    End Sub

    Private Sub cmdSel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short
        ' The button's Tag carries its index. That index becomes the work selection that
        ' WorkSelPrcs acts on.
        Index = eventSender.tag
        WorkSelF = Index
        WorkSelPrcs()
    End Sub

    Private Sub cmdSel_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Short
        Index = eventSender.tag
        ' Uses the same Tag index to find the button that receives kept focus.
        KeepFocus(cmdSel(Index))

    End Sub

    Private Sub cmdSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        WorkSelF = WorkSelSet
        WorkSelPrcs()

    End Sub


    Private Sub cmdStat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStat.Click
        WorkSelF = WorkSelLblStat
        WorkSelPrcs()
    End Sub


    ''' <summary>
    ''' Moves the current field one step for an arrow key. It returns -1 when nothing moved: while a
    ''' line is being drawn or resized (LineDrawF above 0), when no field is selected, for any other
    ''' key, or when DspFldMove refuses the move. On success no value is assigned, so it returns 0.
    ''' </summary>
    Private Function FldKeyMove(ByVal KeyCode As Short) As Short 'ﾄｯﾌﾟﾚﾍﾞﾙｷｰ入力
        Dim xi As Single
        Dim YI As Single

        If LineDrawF > 0 Or NowFldNm = 0 Then
            FldKeyMove = -1
            Exit Function
        End If

        Select Case KeyCode
            Case 37             '←
                xi = -1
            Case 38             '↑
                YI = -1
            Case 39             '→
                xi = +1
            Case 40             '↓
                YI = +1
            Case Else
                FldKeyMove = -1
                Exit Function
        End Select
        ' The step is scaled by PicZoom. With PicZoom 2, one press of the right arrow moves the
        ' field 2 units right.
        xi *= PicZoom
        YI *= PicZoom
        ' Saves undo state before the move is tried.
        UndoFM(1)
        If DspFldMove(picLabel, NowFldNm, xi, YI, FldCrsColor, 0) Then
            FldKeyMove = -1                 '移動できない
            Exit Function
        End If

        ' The stored position follows only after DspFldMove accepts the move.
        NowFldX += xi
        NowFldY += YI

        ' After the move the label is redrawn in full, its frame is restored and the change is
        ' flagged.
        LabelPreView()

        picLabel.Refresh()
        FldFrameOn((picLabel), NowFldNm, FldFrmColor)
        VarStrFrameOn()

        FmChangeF = True
    End Function

    'UP(01/06/21) 印刷準備メニュー関連追加++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub PrOfstOn(ByRef IT As InitStrct)
        ' Position offsets go in slots 6 to 9 as caption, X value, caption, Y value, after the
        ' three count pairs in slots 0 to 5.
        Dim xi As Integer
        '位置補正横
        xi = 6
        With Me
            .TssLabel(xi).Text = " 位置補正(横)"
            xi += 1
            .TssLabel(xi).Text = CType(IT.PrBaseX, String) & " "
            xi += 1
            '位置補正縦
            .TssLabel(xi).Text = " 位置補正(縦)"
            xi += 1
            .TssLabel(xi).Text = CType(IT.PrBaseY, String) & " "
        End With
    End Sub

    ''' <summary>
    ''' Each count defaults to -1, and a negative value leaves its pair of slots untouched, so
    ''' callers can update one count alone. Zero is shown. Values are written in full-width digits:
    ''' q = 120 shows as "１２０ ".
    ''' </summary>
    Public Sub PrqOn(Optional ByRef Sheet As Single = -1, Optional ByRef q As Single = -1, Optional ByRef totalQ As Single = -1)
        Dim lenSheet, lenq As Short
        ' lenSheet and lenq are computed but not used below.
        lenSheet = Len(Format(29999, ""))   'UP(01/10/11) 文字列幅を合わせる   スペースは1桁含む(数字３桁＝４桁）
        lenq = Len(Format(999999, ""))      'UP(01/10/11) 文字列幅を合わせる   スペースは1桁含む(数字６桁＝７桁）


        With Me
            '印刷指示数
            If Sheet >= 0 Then  'UP(02/02/04)	"０"表示のため
                .TssLabel(0).Text = "   印刷指示数"
                .TssLabel(1).Text = StrConv(Format(Sheet, ""), VbStrConv.Wide) & " "
            End If

            'フィニッシャー
            'UP(01/09/10) 印刷済数、累積数を含めて表示に追加
            '印刷済数
            If q >= 0 Then  'UP(02/02/04)	"０"表示のため
                .TssLabel(2).Text = " 印刷済数"
                .TssLabel(3).Text = StrConv(Format(q, ""), VbStrConv.Wide) & " "
            End If

            'コンベアー
            '累積数
            If totalQ >= 0 Then  'UP(02/02/04)	"０"表示のため
                .TssLabel(4).Text = " 累積数"
                .TssLabel(5).Text = StrConv(Format(totalQ, ""), VbStrConv.Wide) & " "
            End If
        End With

    End Sub


    '----<< フィールド処理 >>---------------------------------------------

    Private Function SelFldMode(ByVal attr As Short) As Short


        ' Only element 2 of AttrName is filled, and the shown caller passes only attribute 2, the
        ' background mode. The menu's reply is 1 to start a new field or 2 to change this one;
        ' other replies mean cancel.
        Dim AttrName() As String
        Dim mjmn(1) As String
        ReDim AttrName(3)
        AttrName(2) = "背景ﾓｰﾄﾞ"
        mjmn(0) = "新規ﾌｨｰﾙﾄﾞの設定を開始する"
        mjmn(1) = "このﾌｨｰﾙﾄﾞの設定を変更する"

        Return frmSelect.SubMenu("このﾌｨｰﾙﾄﾞは[" & AttrName(attr) & "]指定されています。", _
                                 1, 2, mjmn, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)

    End Function

    Private Sub picLabel_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles picLabel.MouseDown

        Dim BtnNm As Short
        Dim KeyShift As Short
        Dim xi As Single
        Dim YI As Single
        Dim Holdshp As Short
        Dim Holdatrbt As Short
        Dim rtn As Short


        ' BtnNm here holds the modifier keys shifted down (Shift 1, Ctrl 2, Alt 4).
        BtnNm = System.Windows.Forms.Control.ModifierKeys \ &H10000
        xi = eventArgs.X
        YI = eventArgs.Y

        On Error GoTo t_Err

        ' Clears frames, the cursor line and the current frame before the press is judged, so each
        ' press starts from an unmarked label.
        FldFrameOffAll()
        CsrLineOff()
        NowFrameOff()

        'UP(02/08/29)------------
        HoldFldNm = 0
        'END UP(02/08/29)-------

        '+++ Mode Chk +++
        Holdatrbt = 0
        ' Holdshp is the field number under the point, with 0 meaning empty space. The attribute's
        ' last digit gives the mode, and 2 means background.
        Holdshp = GetFldNm(xi, YI)
        If Holdshp > 0 Then
            Holdatrbt = GetFldAtrbt(Holdshp) Mod 10
        End If
        ' A right click or left double click opens field settings, for the field under the cursor
        ' or for a new one at the click point. Mono counts the press after a double click whose
        ' release went to the dialog as a second click again, so that press counts as single.
        Static DblDlgF As Boolean
        ' The saved flag is cleared at once, so only the one press right after a double-click
        ' dialog is downgraded.
        Dim AfterDblDlg As Boolean = DblDlgF
        DblDlgF = False
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Or _
           (eventArgs.Button = System.Windows.Forms.MouseButtons.Left And _
           eventArgs.Clicks = 2 And Not AfterDblDlg) Then
            ' The flag is set only for the left double click, because a right click never produces
            ' a following double count.
            DblDlgF = (eventArgs.Button = System.Windows.Forms.MouseButtons.Left)
            ' A background field asks first. Reply 1 treats the click as a new field at that
            ' point, reply 2 edits the field, and anything else abandons the press.
            If Holdatrbt = 2 Then  '背景モード
                rtn = SelFldMode(Holdatrbt)
                Select Case rtn
                    Case 1 '新規設定
                        Holdshp = 0     'UP(02/10/31)

                    Case 2
                    Case Else
                        Exit Sub
                End Select
            End If

            '＊＊処理を整理＊＊
            LineDrawF = 0
            Me.Cursor = System.Windows.Forms.Cursors.Default
            picLabel.Cursor = System.Windows.Forms.Cursors.Default
            NowFldNm = Holdshp
            UndoFM(1) 'デバイスフィールド設定用
            '＊＊処理を整理＊＊
            If Holdshp = 0 Then
                ' With no field under the point, a preview frame of the default new size scaled by
                ' LabelRatio is drawn at the click.
                FldFrameDraw(picLabel, xi, YI, NewFrameX * LabelRatio, _
                             NewFrameY * LabelRatio, FldFrmColor, True)
            Else
                FldFrameOn((picLabel), Holdshp, FldFrmColor)
                CsrposOn(DspFld(Holdshp - 1).x, DspFld(Holdshp - 1).y, go_picLabel)
            End If
            ' Runs the settings flow for NowFldNm, then sets it back to 0 so no field stays
            ' selected after the dialog.
            FldRgst(NowFldNm, xi, YI, 0)   'デバイスフィールド設定
            Me.BringToFront()  'UP(02/03/25)
            NowFldNm = 0
            Exit Sub
        End If
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '移動可能モード
        '===ｼﾌﾄｷｰに代わりﾌｨｰﾙﾄﾞ確定後のALL OFFがキャンセルされてしまう======
        If LineDrawF = 1 Then '新規追加用
            Holdshp = 0           'UP(02/01/17)
        ElseIf Holdatrbt <> 0 Then
            Exit Sub
        End If

        If Holdshp Then
            LineDrawF = 0
            Me.Cursor = System.Windows.Forms.Cursors.Default
            picLabel.Cursor = System.Windows.Forms.Cursors.Default
            UndoFM(1)

            ' HoldFldNm and the press point are what MouseMove uses to compute drag deltas.
            HoldFldNm = Holdshp
            NowFldX = xi : NowFldY = YI

            FldCrsOn(picLabel, Holdshp, FldCrsColor)
            CsrposOn(DspFld(Holdshp - 1).x, DspFld(Holdshp - 1).y, go_picLabel)
            FldFrameOn2((picLabel), Holdshp, FldFrmColor)   'マウス下のマーカーを表示
            ' A nonzero result is one of eight frame handles, and the press then becomes a resize
            ' (LineDrawF 3) instead of a move. Handles 1 and 5 and handles 3 and 7 are opposite
            ' corners, 2 and 6 the vertical edges, and 4 and 8 the horizontal edges.
            LineDrawPos = GetFldLinePoint(Holdshp, xi, YI) 'デバイスフィールドの線の端点
            If LineDrawPos > 0 Then
                LineDrawF = 3
                Select Case LineDrawPos
                    Case 1, 5
                        picLabel.Cursor = System.Windows.Forms.Cursors.SizeNWSE
                    Case 3, 7
                        picLabel.Cursor = System.Windows.Forms.Cursors.SizeNESW
                    Case 2, 6
                        picLabel.Cursor = System.Windows.Forms.Cursors.SizeNS
                    Case 4, 8
                        picLabel.Cursor = System.Windows.Forms.Cursors.SizeWE
                End Select

                ' For field type 3 turned by rotation 1 or 3, the two diagonal cursors swap so the
                ' arrow matches the turned frame.
                If (GetFldType(Holdshp) = 3) Then
                    Dim roN As Short
                    roN = GetFldRot(Holdshp)
                    If roN = 1 Or roN = 3 Then
                        Select Case LineDrawPos
                            Case 1, 5
                                picLabel.Cursor = System.Windows.Forms.Cursors.SizeNESW
                            Case 3, 7
                                picLabel.Cursor = System.Windows.Forms.Cursors.SizeNWSE
                            Case Else

                        End Select
                    End If
                End If


            End If
            picLabel.Focus()
        Else
            NowFldNm = 0
            If LineDrawF = 1 Then
                ' First press of a new line: it records the start point, marks it, and enters drag
                ' mode 2 for MouseMove and MouseUp.
                LineFstX = xi : LineFstY = YI
                FldFrameDraw(picLabel, xi, YI, 0, 0, FldFrmColor, False) '始点
                NowFldX = xi : NowFldY = YI
                LineDrawF = 2
            Else
                LineDrawF = 0
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If

        End If
        Exit Sub
' Any runtime error skips the failing statement and the handler goes on.
t_Err:

        'UP(01/11/16) 操作ミスによる動作保留（オプション設定ウイザード画面の操作ミス等）
        Resume Next

    End Sub
    'デバイスフィールド設定
    Private Sub FldRgst(ByRef FldNm As Short, ByRef x As Single, ByRef y As Single, ByRef LineFlag As Short)
        Dim Ky As Short

        On Error GoTo t_Err
        If LineFlag Then
            Ky = FmFldRgst(FldNm, x, y, 1, LineFstX, LineFstY)
        Else
            Ky = FmFldRgst(FldNm, x, y, 0, 0, 0)

            If Ky = -2 Then
                FldFrameDraw(picLabel, x, y, NewFrameX * LabelRatio, _
                             NewFrameY * LabelRatio, FldFrmColor, True)
                ' Arms line mode (LineDrawF 1) with a cross cursor. DoEvents lets the preview and
                ' cursor show before control returns. The next press on the label starts the line.
                LineDrawF = 1
                picLabel.Cursor = System.Windows.Forms.Cursors.Cross
                System.Windows.Forms.Application.DoEvents()
                Exit Sub
            End If
        End If
        Select Case Ky
            Case -1 'デバイスに適切なフィールドではない
                LabelScaleOn(1, 1)
            Case 0
                FmChangeF = True : LabelPreView()

                LabelScaleOn(1, 1)

                NowFldNm = 0

            Case Else ' -1:移動した  0:フィールド追加 1:デバイスフィールド追加 -2：線書き込み要求
                FmChangeF = True : LabelPreView()
                LabelScaleOn(1, 1)
                ' HoldFldNm, not Ky, is used to restore the frame of the field held before the
                ' dialog.
                FldFrameOn(picLabel, HoldFldNm, FldFrmColor)
                NowFldNm = Ky
                If NowFldNm = 0 Then 'スクロールアウトの場合      'UP(02/10/21)
                    NowFldNm = Ky
                    HoldFldNm = 0
                End If

        End Select
        VarStrFrameOn()
        Exit Sub
' Errors are skipped the same way as in MouseDown.
t_Err:
        Resume Next
    End Sub

    Private Sub picLabel_MouseMove(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles picLabel.MouseMove

        Dim BtnNm As Short
        Dim KeyShift As Short
        Dim xi As Single
        Dim YI As Single
        Dim Pxi As Single
        Dim PYI As Single

        Dim FldMvLnPs As Integer

        ' Mouse buttons divided this way give Left 1, Right 2 and Middle 4, so any of them held
        ' makes BtnNm above 0.
        BtnNm = eventArgs.Button \ &H100000
        KeyShift = System.Windows.Forms.Control.ModifierKeys \ &H10000
        xi = eventArgs.X
        YI = eventArgs.Y


        CsrLineOff()
        If LineDrawF = 2 Then '新規追加モード
            ' Rubber band for a new line: the preview is drawn for the last end point and then for
            ' the new one. For example, start (10,10) and pointer (30,25) give a size of (20,15).
            Pxi = NowFldX - LineFstX : PYI = NowFldY - LineFstY
            FldFrameDraw(picLabel, LineFstX, LineFstY, Pxi, PYI, FldFrmColor, True)   'プリビュー表示ならTrue
            Pxi = xi - LineFstX : PYI = YI - LineFstY
            FldFrameDraw(picLabel, LineFstX, LineFstY, Pxi, PYI, FldFrmColor, True)   'プリビュー表示ならTrue
            NowFldX = xi : NowFldY = YI

        ElseIf BtnNm > 0 And HoldFldNm > 0 Then
            ' The delta is measured from the last accepted position. If DspFldMove refuses, the
            ' position is kept, so later deltas build up from that point.
            Pxi = xi - NowFldX : PYI = YI - NowFldY
            FldMvLnPs = 0
            ' In resize mode the handle number goes to DspFldMove, and 0 means a plain move.
            If LineDrawF = 3 Then
                FldMvLnPs = LineDrawPos
            End If

            If DspFldMove(picLabel, HoldFldNm, Pxi, PYI, FldCrsColor, FldMvLnPs) Then
                Exit Sub
            Else '移動完了
                NowFldX = xi : NowFldY = YI
                FmChangeF = True
            End If

        Else

            ' With nothing held, the cursor lines and the coordinate readout follow the pointer.
            CsrLineOn(xi, YI)
            CsrposOn(xi, YI, go_picLabel)
        End If

    End Sub

    Private Sub picLabel_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles picLabel.MouseUp

        Dim BtnNm As Short
        Dim KeyShift As Short
        Dim xi As Single
        Dim YI As Single


        BtnNm = eventArgs.Button \ &H100000
        KeyShift = System.Windows.Forms.Control.ModifierKeys \ &H10000
        xi = eventArgs.X
        YI = eventArgs.Y

        ' Ends a new line. A release at the exact start point leaves line mode with nothing
        ' registered. Otherwise the start and end go to FldRgst as a line.
        If LineDrawF = 2 Then '新規追加モード
            LineDrawF = 0
            picLabel.Cursor = System.Windows.Forms.Cursors.Default
            If xi = LineFstX And YI = LineFstY Then Exit Sub '線なし
            FldRgst(NowFldNm, xi, YI, 1) '始点と終点のデバイスフィールド変換ファンクションを呼ぶ
        ElseIf HoldFldNm Then
            ' Ends a drag or resize: the label is redrawn, the held field becomes current, and
            ' HoldFldNm is cleared so MouseMove stops dragging.
            LabelPreView()
            picLabel.Refresh()
            FldFrameOn((picLabel), HoldFldNm, FldFrmColor)   '選択フィールドテキストを表示
            VarStrFrameOn()
            NowFldNm = HoldFldNm
            HoldFldNm = 0

            If LineDrawF = 3 Then
                LineDrawF = 0
                picLabel.Cursor = System.Windows.Forms.Cursors.Default
            End If

        End If

    End Sub

    ''' <summary>
    ''' Clears the label buffer to its back color and draws the preview again at the current ratio.
    ''' Refresh then shows it.
    ''' </summary>
    Public Sub LabelPreView()
        With picLabel
            go_picLabel.Clear(.BackColor)
            PreViewOn(LabelRatio)

            .Refresh()
        End With
    End Sub

    '----<< メニューコマンド >>--------------------------------------------
    Private Sub MenuAry_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Top menu items map to thousands: Tag 0 gives 1000 and Tag 8 gives 9000.
        MenuSel = (sender.tag + 1) * 1000   'Tag値は1,2,3... に対応  MenuSel=1000～9000
        WorkSelPrcs()

    End Sub

    Private Sub SubMenu1Ary_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Submenu items add hundreds to their menu's thousand: Tag 2 here gives 1300.
        MenuSel = 1000 + (sender.tag + 1) * 100
        WorkSelPrcs()

    End Sub

    Private Sub SubMenu2Ary_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'UP(01/08/23) 印刷準備メニュー関連修正

        If NoRsvPrFlag = True Then
            Select Case sender.tag
                Case 0
                    MenuSel = 2100

                Case 1
                    MenuSel = 2300

                Case 3
                    MenuSel = 2700

            End Select
        Else
            MenuSel = 2000 + (sender.tag + 1) * 100

        End If

        WorkSelPrcs()

    End Sub

    Private Sub SubMenu3Ary_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Index As Integer

        Index = sender.tag + 1
        MenuSel = 3000 + Index * 100
        WorkSelPrcs()

    End Sub

    Private Sub SubMenu4Ary_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        MenuSel = 4000 + (sender.tag + 1) * 100
        WorkSelPrcs()

    End Sub

    Private Sub udZoom_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udZoom.ValueChanged

        ' NoZoomF is set whenever code writes the spinner's value, so those writes do not come
        ' back here.
        If NoZoomF Then Exit Sub

        With udZoom
            ' The spinner's direction decides a single step through labelZoom. KpZoomValue then
            ' takes the value labelZoom wrote, not the spinner's own increment.
            If KpZoomValue < .Value Then
                labelZoom(1)
                KpZoomValue = .Value
            ElseIf KpZoomValue > .Value Then
                labelZoom(0)
                KpZoomValue = .Value
            End If
        End With

    End Sub

    Private Sub udZoom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles udZoom.KeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Return
                With udZoom
                    NoZoomF = True
                    ' Applies the typed text as the ratio with events held back, then lets ReZoom
                    ' range-check it and redraw.
                    .Value = Val(.Text)
                    NoZoomF = False
                    ReZoom()
                End With
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Steps LabelRatio up (flag nonzero) or down (flag 0). The step is 0.1 below 3, 0.2 from 3 to
    ''' below 5, and 0.5 from 5. For example, 2.95 goes up to 3.05, and 3.0 goes up to 3.2.
    ''' </summary>
    Sub labelZoom(ByRef flag As Short)
        Dim Rat As Single

        If LabelRatio < 3 Then
            Rat = 0.1
        ElseIf LabelRatio < 5 Then
            Rat = 0.2
        Else
            Rat = 0.5
        End If
        If flag = 0 Then
            LabelRatio -= Rat
        Else
            LabelRatio += Rat
        End If

        NoZoomF = True
        udZoom.Value = LabelRatio
        NoZoomF = False
        ReZoom()

    End Sub
    ''' <summary>
    ''' Limits the spinner value to between 0.1 and MaxLabelRatio, beeping when it has to limit. It
    ''' then makes that value the ratio and redraws. Frames are cleared first, then the size and
    ''' scrollbars change, and the preview, rulers and variable-text frames are drawn at the new
    ''' size.
    ''' </summary>
    Private Sub ReZoom()
        Dim CurRatio As Single

        With udZoom
            CurRatio = .Value
            If CurRatio < 0.1F Or CurRatio > MaxLabelRatio Then
                Beep()
                If CurRatio < 0.1F Then
                    CurRatio = 0.1
                Else
                    CurRatio = MaxLabelRatio
                End If

                NoZoomF = True
                .Value = CurRatio
                NoZoomF = False
            End If
            LabelRatio = .Value

            FldFrameOffAll()
            LabelResize()
            LabelScrlSet()
            PreViewOn(LabelRatio)
            LabelScaleOn(1, 1)
            VarStrFrameOn()

        End With

    End Sub

End Class
