' A settings dialog for the printed face (label) of a sheet: face size, paper size, margins, print
' direction, number of faces across and down, spacing between them, and print order, with an
' optional scaled preview of the page. FormSet builds the whole layout in code, placing each
' control relative to the one placed before it, and then applies the colors. Edits set
' ValueChangeF. Leaving a field or changing a combo calls PageLayOutOn, which reads the current
' values through GetNowLabelStat, makes the form taller and draws one box per face. PageLayOutOff
' removes those boxes and restores the height that FormSet saved. The End and Cancel buttons, or
' the Return/F12 and Escape keys, close the dialog through DialogResult, with SelNm set to 0 or
' -1.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Friend Class frmLabelStat2
    Inherits System.Windows.Forms.Form


    '前の画面の選択の所でどの画面にいくかをSelNmで指定する
    Public SelNm As Short
    '画面内で「前の状態に戻す」ができる様にする
    Public ValueChangeF As Boolean

    '印刷面横縦並び数が複数の時LaypuotPictureBox上に表示したLabel型PictureBox
    Dim picLbl() As PictureBox
    ''' <summary>
    ''' Written at the end of FormSet and restored by PageLayOutOff, so the form returns to its base
    ''' height once the preview area below picPageSet is removed.
    ''' </summary>
    Dim KeepFormHeight As Single    'LayOut非表示の時戻すために高さを保存

    '２段めのフレーム(fraStat2)を表示するか？
    Public PageSetOnOff As Short

    '非表示PageLayOutの動作を防ぐ
    Public NoPLOflag As Boolean = False

    'フォント変数
    Dim Font205 As FontStrct

    'カラー変数
    Dim Color205 As ColorStrct

    '各コントロールのフォントを設定する
    Public Sub SetFont(ByVal FT As FontStrct)

        ' Only stores the fonts. They reach the controls when FormSet calls SetCtrlFont, so this
        ' must be called before FormSet.
        Font205 = FT

    End Sub

    '各コントロールのカラーを設定する
    Public Sub SetColor(ByVal CS As ColorStrct)

        ' Only stores the colors. SetCtrlColor applies them near the end of FormSet, so a call
        ' made after FormSet has no visible effect until FormSet runs again.
        Color205 = CS

    End Sub

    '用紙サイズを表示する
    Private Sub DspPpSize(ByRef nm As Short)
        ' PPSZ is indexed by the paper-size combo index. The handler calls this only for a nonzero
        ' index, because index 0 is the user-defined size. The "0.#" format shows at most one
        ' decimal, so 148 shows as "148" and 105.5 as "105.5".
        With PPSZ(nm)
            txtPpSizeX.Text = Format(.X, "0.#")
            txtPpSizeY.Text = Format(.Y, "0.#")
        End With
    End Sub

    Private Sub frmLabelStat2_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ' KeyPreview lets the form's KeyDown handler see Escape, Return and F12 before the focused
        ' control does.
        Me.KeyPreview = True
        txtLblName.Focus()
    End Sub
    Private Sub frmLabelStat2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = e.KeyCode
        Dim Shift As Short = e.KeyData \ &H10000
        ' Escape always cancels. Which key confirms depends on Key205.Type: Return when it is 0,
        ' and 123 (Keys.F12) when it is 1. This matches the image FormSet puts on cmdEnd.
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Escape
                cmdCancel_Click(cmdEnd, New System.EventArgs())
                e.Handled = True
            Case System.Windows.Forms.Keys.Return
                If Key205.Type = 0 Then
                    cmdEND_Click(cmdEnd, New System.EventArgs())
                    e.Handled = True
                End If
            Case 123
                If Key205.Type = 1 Then
                    cmdEND_Click(cmdEnd, New System.EventArgs())
                    e.Handled = True
                End If
        End Select
    End Sub

    '各コントロールのフォントを設定する
    Private Sub SetCtrlFont()
        ' Two-step fallback: first the application default, and if that is not initialized either,
        ' an explicit Initialize with empty arguments.
        If Font205.InitializedFlag = False Then Font205 = Font205Default
        If Font205.InitializedFlag = False Then Font205.Initialize("", "")

        Me.Font = Font205.FontM
        cboStSize.Font = Font205.FontS
        cboDrct.Font = Font205.FontS
        cboLoDrct.Font = Font205.FontS
        chkLbllSize.Font = Font205.FontSS
        chkPageLayOut.Font = Font205.FontSS
    End Sub

    '各コントロールのカラーを設定する
    Private Sub SetCtrlColor()
        ' Same two-step fallback as for the fonts: the stored colors, then Color205Default, then
        ' Initialize.
        If Color205.InitializedFlag = False Then Color205 = Color205Default
        If Color205.InitializedFlag = False Then Color205.Initialize()

        Dim BackOleColor As Integer = Color205.LightBack

        SetColorFromOle(Me, -2, BackOleColor)
        SetColorFromOle(lblSizeX, Color205.Msg2, -2)
        SetColorFromOle(lblSizeY, Color205.Msg2, -2)
        SetColorFromOle(txtSizeX, Color205.Msg1, -2)
        SetColorFromOle(txtSizeY, Color205.Msg1, -2)

        Dim FrameBack As Integer = BackOleColor

        SetColorFromOle(picStat, -2, BackOleColor)
        SetColorFromOle(fraStat3, Color205.Msg2, FrameBack)
        SetColorFromOle(picPageSet, -2, BackOleColor)
        SetColorFromOle(fraSheetSet, Color205.Msg2, FrameBack)
        SetColorFromOle(fraPageSet, Color205.Msg2, FrameBack)

        ' Gives the three frames the same gradient, running from the frame back color to
        ' ColorOffset of that color by -&HA0A0A.
        Dim frGrad As New Gradient(FrameBack, ColorOffset(FrameBack, -&HA0A0A), 1, True) 'ﾒﾀﾘｯｸ

        SetGradientControl(fraStat3, frGrad)
        SetGradientControl(fraSheetSet, frGrad)
        SetGradientControl(fraPageSet, frGrad)

        Dim gr As New Gradient(Color205.ButtonGradBegin, Color205.ButtonGradEnd, 1, True)

        SetGradientButton(cmdEnd, gr)
        SetGradientButton(cmdCancel, gr)

        SetColorFromOle(chkLbllSize, Color205.Msg2, BackOleColor)
        SetColorFromOle(chkPageLayOut, Color205.Msg2, BackOleColor)
        ' The back color set through SetColorFromOle is replaced by Transparent, so the parent's
        ' background shows through behind the check box text.
        chkLbllSize.BackColor = System.Drawing.Color.Transparent
        chkPageLayOut.BackColor = System.Drawing.Color.Transparent

        SetColorFromOle(lblDrctMsg, &H888888, -2)
    End Sub

    ''' <summary>
    ''' Places every control top to bottom and left to right with a running cursor (WkLeft, sTop),
    ''' so moving a step changes the positions of everything placed after it. It must run before
    ''' PageLayOutOn, because the preview is placed under picPageSet and PageLayOutOff restores the
    ''' KeepFormHeight recorded here.
    ''' </summary>
    Public Sub FormSet()

        Dim dspWid As Single
        Dim FrmRight As Short
        Dim FrmLeft As Short
        Dim CP As Short
        Dim CP2 As Short
        Dim LoopI As Short

        Dim FrameMain As System.Windows.Forms.Form
        Dim FrameStat As System.Windows.Forms.Control

        Dim wkFont As System.Drawing.Font
        Dim sFont As System.Drawing.Font
        Dim ssFont As System.Drawing.Font
        Dim sspFont As System.Drawing.Font
        Dim PpLb As String = "印刷面"
        Dim PpLc As String = "印刷面(ﾗﾍﾞﾙ)"
        Dim sLeft As Short
        Dim WkLeft As Short
        Dim WkTop As Short
        Dim [sTop] As Short
        Dim ToolTip1Str As String = ""
        NowToolTip = ToolTip1
        ToolTipOffFlag = False

        Dim SCInterval As Short
        Dim BtFrame As Single

        '機能ボタンの高さ
        Dim ButtonHeight As Short = 25

        FrameMain = frmMain
        Dim Color205frm As System.Drawing.Color = System.Drawing.ColorTranslator.FromOle(&H333333)

        Dim DarkGrad As New Gradient(ColorOffset(Color205.DarkBack, &H80808), ColorOffset(Color205.DarkBack, -&H181818), 1, True)

        SetCtrlFont()
        wkFont = Font205.FontM
        sFont = Font205.FontS
        ssFont = Font205.FontSS
        sspFont = Font205.FontSSp

        'フォームの幅を求める
        Dim FrmWid As Single
        ' The form width follows the main form's inner width, clamped to 680–1360. For example, a
        ' main form 1000 wide with a WinFrameWidth of 8 gives 984, while 600 gives 680.
        FrmWid = frmMain.Width - WinFrameWidth * 2
        If FrmWid < 680 then FrmWid = 680
        If FrmWid > 1360 then FrmWid = 1360

        '機能表示のタテ、ヨコの大きさを取得
        dspWid = FrmWid - 6

        '機能ボタンのサイズ及び位置を確定
        SetDefaultButton(cmdEnd, 2, -2, -2)

        With cmdEnd
            ' The confirm button's image must agree with the key that KeyDown treats as confirm.
            If Key205.Type = 0 then      'PC98ｷｰﾎﾞｰﾄﾞ ﾘﾀｰﾝｷｰ
                .Image = My.Resources.Enter
            Else
                .Image = My.Resources.F12
            End If
            .Height = ButtonHeight
            .Width = 65
            .Left = 4
            .Top = 10
        End With
        ToolTip1Str = "作業を終了します"
        ToolTipSetting(cmdEnd, ToolTip1Str)


        SetDefaultButton(cmdCancel, 2, -2, -2)
        'コントロールをコピー
        CopyControl(cmdCancel, frmMain.cmdStat)

        With cmdCancel
            .Image = My.Resources.ESC
            .Height = ButtonHeight
            .Width = 65
            .Top = cmdEnd.Top + cmdEnd.Height + 1
            .Left = cmdEnd.Left
            ' The Leave handlers exit early when the newly active control has CausesValidation
            ' False. Moving focus to Cancel therefore skips the range checks and the preview
            ' redraw, so the dialog can be cancelled while a field holds a bad value.
            .CausesValidation = False
            WkLeft = .Right
        End With
        ToolTip1Str = "登録をｷｬﾝｾﾙして作業を終了します"
        ToolTipSetting(cmdCancel, ToolTip1Str)

        ' WkLeft is the running x position: the right edge of the last control plus a gap.
        WkLeft = WkLeft + 10

        BtFrame = 5
        SCInterval = 4

        '登録名を表示
        CopyControl(lblLblNameT, frmMain.lblLblNameT)
        ' CopyControl2 takes only Top and Left from the main form's label. SetTextBox then keeps
        ' that Top, because it is passed back in, and sets the font and input handlers.
        CopyControl2(txtLblName, frmMain.lblLblName)
        SetTextBox(txtLblName, wkFont, txtLblName.Top)
        With lblLblNameT
            .Parent = picStat
            .Left = WkLeft
            .Top = cmdEnd.Top + 5
            .Font = Font205.FontSp
            .ForeColor = Color205Frm
            WkLeft = .Right
        End With
        SetGradientControl(lblLblNameT, DarkGrad)
        With txtLblName
            .Parent = picStat
            .Left = WkLeft + 5
            .Top = lblLblNameT.Top - 2
            .TextAlign = HorizontalAlignment.Left
            WkLeft = .Right
        End With
        ToolTip1Str = "登録名を入力します"
        ToolTipSetting(lblLblNameT, ToolTip1Str)
        ToolTipSetting(txtLblName, ToolTip1Str)

        'PageLayOutチェック
        With chkPageLayOut
            .Text = "ﾍﾟｰｼﾞﾚｲｱｳﾄを表示"
            .Left = txtLblName.Left
            .Top = txtLblName.Bottom + 10
        End With

        ToolTip1Str = "ﾍﾟｰｼﾞﾚｲｱｳﾄ(用紙内の" & PpLc & "の位置)を表示するときは" & vbCrLf & "チェックを入れます"
        ToolTipSetting(chkPageLayOut, ToolTip1Str)

        WkLeft = WkLeft + 10

        fraStatOld.Visible = False

        With fraStat3
            .Parent = picStat
            .Visible = True
            ' With cmdEnd.Top at 10, the frame starts at 5. The width stretches the frame to 4
            ' pixels short of the display width.
            .Top = cmdEnd.Top / 2
            .Height = chkLbllSize.Bottom + 15
            .Left = WkLeft
            .Width = dspWid - .Left - 4
            .Text = PpLc & " 設定"
            Dim G As System.Drawing.Graphics = .CreateGraphics()
            ControlPaint.DrawBorder(G, .ClientRectangle, Color.Red, ButtonBorderStyle.Solid)
            G.Dispose()

        End With

        'テキストを表示するコントロールをコピーする
        WkLeft = 15

        CopyControl(lblSizeT, frmMain.lblSizeT)
        With lblSizeT
            .AutoSize = True
            .Font = Font205.FontSp
            .Top = 20
            .Left = WkLeft
            .Text = PpLb & "ｻｲｽﾞ"
            .ForeColor = Color205Frm
        End With
        SetGradientControl(lblSizeT, DarkGrad)

        ToolTip1Str = PpLc & "のサイズを設定します" & vbCrLf & "用紙サイズと同じなら下の[用紙全面に印刷]にチェックを入れます"
        ToolTipSetting(lblSizeT, ToolTip1Str)

        'Sizeコントロールをコピー
        CopyControl2(lblSizeX, frmMain.lblSize)
        ' Each label and text box sits 10 pixels right of the previous one. Text boxes are then
        ' raised by SCInterval (4) relative to their labels.
        SetLabel(lblSizeX, sFont, lblSizeT.Top, lblSizeT.Left + lblSizeT.Width + 10)
        lblSizeX.ForeColor = frmMain.lblSize.ForeColor
        SetTextBox(txtSizeX, wkFont, lblSizeX.Top, lblSizeX.Left + lblSizeX.Width + 10)
        txtSizeX.Top = txtSizeX.Top - SCInterval
        ToolTip1Str = PpLc & "の横サイズをmm単位で設定します"
        ToolTipSetting(lblSizeX, ToolTip1Str)
        ToolTipSetting(txtSizeX, ToolTip1Str)
        SetLabel(lblSizeY, sFont, lblSizeX.Top, txtSizeX.Left + txtSizeX.Width + 17)
        lblSizeY.ForeColor = lblSizeX.ForeColor
        SetTextBox(txtSizeY, wkFont, lblSizeY.Top, lblSizeY.Left + lblSizeY.Width + 10)
        txtSizeY.Top = txtSizeY.Top - SCInterval
        ToolTip1Str = PpLc & "の縦サイズをmm単位で設定します"
        ToolTipSetting(lblSizeY, ToolTip1Str)
        ToolTipSetting(txtSizeY, ToolTip1Str)

        'サイズ登録チェックボクス
        With chkLbllSize
            .Text = "用紙全面に印刷"
            .Left = WkLeft
            .Top = lblSizeT.Bottom + 10
            .Visible = True
        End With
        ToolTip1Str = PpLc & "のサイズが用紙サイズと同じならチェックを入れます"
        ToolTipSetting(chkLbllSize, ToolTip1Str)

        With picStat
            .Top = 0
            .Left = 0
            ' The top strip ends exactly at the bottom of the face-settings frame, and picPageSet
            ' starts there.
            .Height = fraStat3.Bottom
            .Width = dspWid
            .BorderStyle = BorderStyle.None
        End With

        With picPageSet
            .Width = picStat.Width
            .Top = picStat.Bottom
            .Left = picStat.Left
            ' Room for the two stacked frames, each offset by 4 pixels.
            .Height = fraSheetSet.Height + fraPageSet.Height + 8
            .BorderStyle = BorderStyle.None
        End With

        ' CP is the gap between a label and its box in the paper frame. The page frame later
        ' reuses it as 6.
        CP = 12

        '用紙設定フレーム
        With fraSheetSet
            .Left = 4
            .Top = 4
            .Width = picPageSet.Width - 8

            [sTop] = 25
            WkLeft = 20

            SetLabel(lblStSizeT, sFont, [sTop], WkLeft)
            WkLeft = lblStSizeT.Left + lblStSizeT.Width + CP
            lblStSizeT.ForeColor = Color205Frm
            SetGradientControl(lblStSizeT, DarkGrad)
            With cboStSize
                .Top = [sTop] - 3
                [sTop] = .Top + .Height + CP
                .Left = WkLeft
                SetDefaultComboBox(cboStSize, 250, 0, -2, -2)
                ' The list is filled by PpSizeSet. The SelectedIndexChanged handler treats index 0
                ' as the user-defined size that enables the X/Y boxes.
                PpSizeSet(cboStSize)
                SetInBoxHandler(cboStSize, True, False, True)
            End With
            ToolTip1Str = "用紙のサイズを一覧から選択します" & vbCrLf & _
                          "一覧にないサイズの場合は[ユーザー定義のサイズ]を選択して" & vbCrLf & _
                          "以下の[横/縦サイズ]を入力します"
            ToolTipSetting(lblStSizeT, ToolTip1Str)
            ToolTipSetting(cboStSize, ToolTip1Str)

            ' The X label is placed so its right edge ends CP pixels left of WkLeft, which lines
            ' the X box up under the left edge of the combo.
            SetLabel(lblPpSizeX, sFont, [sTop], WkLeft - lblPpSizeX.Width - CP)
            SetTextBox(txtPpSizeX, wkFont, [sTop] - 3, WkLeft)
            With txtPpSizeX
                .Width = 50
                WkLeft = .Left + .Width + CP * 4
            End With
            ToolTip1Str = "用紙の横サイズをmm単位で入力します" & vbCrLf & PpLc & "の横サイズ以上が必要です"
            ToolTipSetting(lblPpSizeX, ToolTip1Str)
            ToolTipSetting(txtPpSizeX, ToolTip1Str)

            SetLabel(lblPpSizeY, sFont, [sTop], WkLeft)
            WkLeft = lblPpSizeY.Left + lblPpSizeY.Width + CP

            SetTextBox(txtPpSizeY, wkFont, [sTop] - 3, WkLeft)
            With txtPpSizeY
                .Width = 50
            End With

            ToolTip1Str = "用紙の縦サイズをmm単位で入力します" & vbCrLf & PpLc & "の縦サイズ以上が必要です"
            ToolTipSetting(lblPpSizeY, ToolTip1Str)
            ToolTipSetting(txtPpSizeY, ToolTip1Str)

            'LabelのTop
            'X方向の位置

            CP2 = .Width / 5 - 67

            WkLeft = cboStSize.Left + cboStSize.Width + CP2
            [sTop] = lblStSizeT.Top

            SetLabel(lblLmgn, sFont, [sTop], WkLeft)
            With lblLmgn
                ' Pulls the margin label 50 pixels left of its computed spot. The margin box and
                ' the top-margin row take their positions from it.
                .Left = .Left - 50
                WkLeft = .Left + .Width + CP
                [sTop] = .Top + .Height + CP
                .ForeColor = Color205Frm
            End With

            'Lmgn
            SetTextBox(txtLmgn, wkFont, lblLmgn.Top - 3, WkLeft)
            WkLeft = txtLmgn.Left + txtLmgn.Width + CP2 - 33
            ToolTip1Str = "用紙と" & PpLc & "との左部余白(ﾚﾌﾄﾏｰｼﾞﾝ)をmm単位で入力します" & vbCrLf & lblLmgn.Text & "と" & PpLc & "の横ｻｲｽﾞとの合計は用紙の横サイズ以内にします"
            ToolTipSetting(lblLmgn, ToolTip1Str)
            ToolTipSetting(txtLmgn, ToolTip1Str)

            'Tmgn
            SetLabel(lblTmgn, sFont, [sTop], lblLmgn.Left)
            SetTextBox(txtTmgn, wkFont, [sTop] - 3, txtLmgn.Left)
            lblTmgn.ForeColor = Color205Frm

            ToolTip1Str = "用紙と" & PpLc & "との上部余白(ﾄｯﾌﾟﾏｰｼﾞﾝ)をmm単位で入力します" & vbCrLf & lblTmgn.Text & "と" & PpLc & "の縦サイズとの合計は用紙の縦サイズ以内にします"
            ToolTipSetting(lblTmgn, ToolTip1Str)
            ToolTipSetting(txtTmgn, ToolTip1Str)

            SetLabel(lblDrct, sFont, lblLmgn.Top, WkLeft)
            WkLeft = lblDrct.Left + lblDrct.Width + CP
            lblDrct.ForeColor = Color205Frm

            'Drct
            With cboDrct
                SetDefaultComboBox(cboDrct, 0, 0, -2, -2)
                .Top = lblDrct.Top - 3
                .Left = WkLeft
                ' Items are added only when the list is empty, so running FormSet again does not
                ' duplicate them. Index 1 (横) is the value the rest of the form treats as rotated.
                If .Items.Count = 0 Then
                    .Items.Insert(0, "縦")
                    .Items.Insert(1, "横")
                End If
                SetInBoxHandler(cboDrct, True, False, True)
            End With

            ToolTip1Str = "通常は[縦]を指定します　[横]にすると全ての印刷内容がﾍﾟｰｼﾞごと" & vbCrLf & "左に９０度回転した向きに印字されます"
            ToolTipSetting(lblDrct, ToolTip1Str)
            ToolTipSetting(cboDrct, ToolTip1Str)

            ' Placed under the direction label. Its visibility is switched by
            ' cboDrct_SelectedIndexChanged.
            SetLabel(lblDrctMsg, sspFont, lblDrct.Bottom + 10, lblDrct.Left - 2)
            With lblDrctMsg
                .Text = "[横]指定時は[用紙ｻｲｽﾞ]以外" & vbCrLf & "すべて横向き( 左90°)で登録"
            End With
        End With

        'ﾍﾟｰｼﾞ設定
        With fraPageSet
            .Left = 4
            .Top = fraSheetSet.Top + fraSheetSet.Height + 4
            .Width = picPageSet.Width - 8
        End With

        WkLeft = 20
        [sTop] = 25
        ' The page frame uses a tighter gap: CP 6 after each label and CP2 11 after each box.
        CP = 6
        CP2 = CP + 5

        SetLabel(lblLXq, sFont, [sTop], WkLeft)
        lblLXq.ForeColor = Color205Frm
        ' SetPageNextLeft advances WkLeft past the control just placed, so the five label/box
        ' pairs run in one row.
        SetPageNextLeft(lblLXq, WkLeft, CP)

        SetTextBox(txtLXq, wkFont, [sTop] - 3, WkLeft)
        SetPageNextLeft(txtLXq, WkLeft, CP2)
        ToolTip1Str = "用紙１枚に複数の" & PpLc & "がある場合にその横並び数を指定します"
        ToolTipSetting(lblLXq, ToolTip1Str)
        ToolTipSetting(txtLXq, ToolTip1Str)

        SetLabel(lblLYq, sFont, [sTop], WkLeft)
        lblLYq.ForeColor = Color205Frm
        SetPageNextLeft(lblLYq, WkLeft, CP)

        SetTextBox(txtLYq, wkFont, [sTop] - 3, WkLeft)
        SetPageNextLeft(txtLYq, WkLeft, CP2)
        ToolTip1Str = "用紙１枚に複数の" & PpLc & "がある場合にその縦並び数を指定します"
        ToolTipSetting(lblLYq, ToolTip1Str)
        ToolTipSetting(txtLYq, ToolTip1Str)

        SetLabel(lblLXint, sFont, [sTop], WkLeft)
        lblLXint.ForeColor = Color205Frm
        SetPageNextLeft(lblLXint, WkLeft, CP)

        SetTextBox(txtLXint, wkFont, [sTop] - 3, WkLeft)
        SetPageNextLeft(txtLXint, WkLeft, CP2)
        ToolTip1Str = PpLc & "が横に２枚以上並ぶ場合に" & PpLb & "と" & PpLb & "の間隔を指定します"
        ToolTipSetting(lblLXint, ToolTip1Str)
        ToolTipSetting(txtLXint, ToolTip1Str)

        SetLabel(lblLYint, sFont, [sTop], WkLeft)
        lblLYint.ForeColor = Color205Frm
        SetPageNextLeft(lblLYint, WkLeft, CP)

        SetTextBox(txtLYint, wkFont, [sTop] - 3, WkLeft)
        SetPageNextLeft(txtLYint, WkLeft, CP2)
        ToolTip1Str = PpLc & "が縦に２枚以上並ぶ場合に" & PpLb & "と" & PpLb & "の間隔を指定します"
        ToolTipSetting(lblLYint, ToolTip1Str)
        ToolTipSetting(txtLYint, ToolTip1Str)

        SetLabel(lblMltDrct, sFont, [sTop], WkLeft)
        lblMltDrct.ForeColor = Color205Frm
        SetPageNextLeft(lblMltDrct, WkLeft, CP)

        'Mlt_ｵﾊﾞﾚｲ優先
        With cboLoDrct
            SetDefaultComboBox(cboLoDrct, 0, 0, -2, -2)
            If .Items.Count = 0 Then
                .Items.Insert(0, "横方向")
                .Items.Insert(1, "縦方向")
            End If
            .Left = WkLeft
            .Top = [sTop] - 3
            SetInBoxHandler(cboLoDrct, True, False, True)
        End With
        ToolTip1Str = "指定された方向に並んでいる" & PpLc & "を先に印刷します"
        ToolTipSetting(lblMltDrct, ToolTip1Str)
        ToolTipSetting(cboLoDrct, ToolTip1Str)

        SetCtrlColor()

        ' The base height reaches just below the page frame. It is saved as KeepFormHeight so
        ' removing the preview can return to it.
        Me.Width = FrmWid
        Me.Height = picPageSet.Bottom + 6 + 4
        KeepFormHeight = Me.Height   'LayOut非表示の時戻すために高さを保存
        FrameStat = Nothing
        FrameMain = Nothing
    End Sub

    Private Sub SwapSingle(ByRef a As Single, ByRef b As Single)
        Dim c As Single = a
        a = b
        b = c
    End Sub
    ''' <summary>
    ''' Many handlers call this unconditionally. The two guards make it do nothing while NoPLOflag
    ''' is set or the preview box is unchecked.
    ''' </summary>
    Public Sub PageLayOutOn()
        If NoPLOflag Then Exit Sub
        If chkPageLayOut.Checked = False Then Exit Sub

        Dim WorkWid As Single
        Dim Rate As Single
        Dim FrameMain As frmMain
        Dim gr2 As New Gradient(&HFFFFFF, ColorOffset(&HFFFFFF, -&H181818), 1, True) 'ﾒﾀﾘｯｸ

        Dim Drct As Boolean = False
        If cboDrct.SelectedIndex = 1 Then Drct = True

        'フォームの幅を求める
        Dim FrmWid, FrmHei, dspHei As Single
        Dim NowStat As FmDvStrct = GetNowLabelStat()
        ' In the 横 direction only the paper dimensions are swapped, so the preview shows rotated
        ' paper. Face sizes and margins are used as stored.
        If Drct Then SwapSingle(NowStat.PPx, NowStat.PPy)

        ' Removes the old face boxes and restores the base height before the preview is rebuilt.
        ' This matters when the layout shrinks, for example from a 3x3 grid to 1x1.
        PageLayOutOff()
        dspHei = 5

        'Rate(倍率)を求める
        FrameMain = frmMain
        With picLayOut
            .Top = picPageSet.Bottom + dspHei
            .Left = dspHei
            FrmWid = Me.Width - dspHei * 2 - WinFrameWidth
            ' The available height runs from the preview's top to the bottom of the main form,
            ' less the window frame and 7 for the title and menu. Both limits are capped at 400.
            FrmHei = FrameMain.Top + FrameMain.Height - Me.Top - .Top _
                    - dspHei - WinFrameWidth - 7    'ﾀｲﾄﾙ、ﾒﾆｭｰ分
            If FrmWid > 400 Then FrmWid = 400
            If FrmHei > 400 Then FrmHei = 400
            ' Takes the smaller of the two scale factors so the whole sheet fits. For 210x297
            ' paper within 400x400: 400/210≈1.905 and 400/297≈1.347, so Rate is about 1.347 and
            ' the box is about 285x402, including 2 for the border.
            Rate = FrmWid / NowStat.PPx
            If FrmHei / NowStat.PPy < Rate Then _
                Rate = FrmHei / NowStat.PPy
            .Width = NowStat.PPx * Rate + 2
            .Height = NowStat.PPy * Rate + 2
            WorkWid = .Width
            SetColorFromOle(picLayOut, -2, &HFFBBBB)
            .BorderStyle = BorderStyle.FixedSingle
            Me.Height = .Top + .Height + dspHei + 10
        End With
        FrameMain = Nothing


        Dim PPx As Single
        Dim PPy As Single
        Dim Lx As Single
        Dim Ly As Single
        Dim LxInt As Single
        Dim LyInt As Single
        Dim LblXq As Integer
        Dim LblYq As Integer
        Dim LblLoq As Integer
        Dim LoopX As Integer
        Dim LoopY As Integer
        Dim LblCT As Integer

        PPx = NowStat.PPx * Rate
        PPy = NowStat.PPy * Rate
        Lx = NowStat.Lx * Rate
        Ly = NowStat.Ly * Rate
        LxInt = NowStat.LxInt * Rate
        LyInt = NowStat.LyInt * Rate
        LblXq = NowStat.LblXq
        LblYq = NowStat.LblYq
        LblLoq = LblXq * LblYq
        Dim tmgn As Single = NowStat.Tmgn * Rate
        Dim lMgn As Single = NowStat.Lmgn * Rate

        ' One box per face. If either count is 0, LblLoq is 0, the array is empty and both loops
        ' are skipped.
        ReDim picLbl(0 To LblLoq - 1)

        For LoopY = 1 To LblYq
            For LoopX = 1 To LblXq
                ' Faces are numbered row by row from 1. With 3 across, row 2, column 1 is number
                ' 4, stored at index 3 and tagged 3.
                LblCT = (LoopY - 1) * LblXq + LoopX
                picLbl(LblCT - 1) = New PictureBox
                With picLbl(LblCT - 1)
                    .Tag = LblCT - 1
                    .Parent = picLayOut
                    .Visible = True
                    SetColorFromOle(picLbl(LblCT - 1), -2, &HFFFFFF)
                    .BorderStyle = BorderStyle.FixedSingle
                    .Width = Lx
                    .Height = Ly
                    ' Each row steps by one face height plus the vertical gap, starting at the
                    ' scaled top margin. At a rate of 1.347, a 10 mm margin puts the first row at
                    ' about 13.5, and with 50 mm faces and 5 mm gaps the second row starts about
                    ' 74 lower.
                    .Top = tmgn + ((LoopY - 1) * (Ly + LyInt))
                    .Left = lMgn + ((LoopX - 1) * (Lx + LxInt))
                    If Drct Then
                    End If
                End With
                SetGradientControl(picLbl(LblCT - 1), gr2)
            Next LoopX
        Next LoopY

        picLayOut.Controls.AddRange(picLbl)

        With lblPrDrct
            .Visible = False
        End With

    End Sub

    Private Sub PageLayOutOff()
        ' Does nothing unless PageLayOutF is nonzero. The check box handler sets that flag before
        ' calling PageLayOutOn and clears it only after calling this, so a preview that was built
        ' is always removed.
        If IT.PageLayOutF = 0 Then Exit Sub
        picLayOut.Controls.Clear()
        If picLbl IsNot Nothing Then
            For Each p As PictureBox In picLbl
                If p IsNot Nothing Then p.Dispose()
            Next
        End If
        ' Returns the form to the height FormSet recorded.
        Me.Height = KeepFormHeight
    End Sub

    'CPの分だけズラしてNowLeftを返す
    Private Sub SetPageNextLeft(ByVal c As Control, ByRef NowLeft As Short, ByVal NowInt As Short)

        With c
            ' NowLeft is returned by reference as the control's right edge plus the gap. Left 20
            ' with Width 40 and gap 6 gives 66.
            NowLeft = .Left + .Width + NowInt
        End With

    End Sub

    'ラベルの設定
    '使い方　SetLabel(lblSize,sFont,30,80)
    '指定パラメータ ラベル名、フォント名,Topの値(省略可能),Leftの値(省略可能)
    '         省略されたパラメータは変更されない
    Private Sub SetLabel(ByRef Lbl As System.Windows.Forms.Label, ByVal argFont As System.Drawing.Font _
                        , Optional ByVal argTop As Integer = -1, Optional ByVal argLeft As Integer = -1)
        With Lbl
            ' Negative means leave the value as it is. 0 is therefore a valid position.
            If argTop >= 0 Then .Top = argTop
            If argLeft >= 0 Then .Left = argLeft
            .Font = argFont
        End With

    End Sub

    'テキストボックスの設定
    '使い方　SetTextBox(txtSize,sFont,30,80)
    '指定パラメータ ボックス名、フォント名,Topの値(省略可能),Leftの値(省略可能)
    '         省略されたパラメータは変更されない
    Private Sub SetTextBox(ByRef Box As System.Windows.Forms.TextBox _
                         , ByVal argFont As System.Drawing.Font _
                         , Optional ByVal argTop As Integer = -1 _
                         , Optional ByVal argLeft As Integer = -1)

        With Box
            'TxtBoxの標準設定
            SetDefaultTextBox(Box, 0, 0, -2, -2)

            If argTop >= 0 Then .Top = argTop
            If argLeft >= 0 Then .Left = argLeft
            .Font = argFont

            SetInBoxHandler(Box, True, True, True)
        End With
    End Sub

    'コントロールのコピー
    Private Sub CopyControl(ByRef c1 As System.Windows.Forms.Control, ByRef c2 As System.Windows.Forms.Control)
        ' Any property that fails to copy is skipped, and the rest are still copied.
        On Error Resume Next
        With c1
            .Top = c2.Top
            .Left = c2.Left
            .Width = c2.Width
            .Height = c2.Height
            .ForeColor = c2.ForeColor
            .BackColor = c2.BackColor
            .Font = c2.Font
            .Visible = True
        End With
    End Sub

    'コントロールのコピー
    Private Sub CopyControl2(ByRef c1 As System.Windows.Forms.Control, ByRef c2 As System.Windows.Forms.Control)

        With c1
            .Top = c2.Top
            .Left = c2.Left
        End With
    End Sub

    Private Sub cmdCancel_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdCancel.MouseDown
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' The confirmation appears only after an edit. Answering No leaves the dialog open.
        If ValueChangeF = True Then
            Beep()
            If MsgBox("作業をキャンセルすると、設定値は変更前の値に戻ります" & vbCrLf & "よろしいですか？", MsgBoxStyle.YesNo, "設定のキャンセル") = MsgBoxResult.No Then Exit Sub
        End If
        ' SelNm tells the caller how the dialog ended: -1 after Cancel, 0 after End. Ending by
        ' DialogResult keeps the instance, so the caller can still read its fields (and Mono enables
        ' the other forms again, which it does not after Hide).
        SelNm = -1
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdEND_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEnd.Click
        ' Both buttons end with DialogResult.OK. The caller tells End from Cancel only by SelNm.
        SelNm = 0
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub DtInErr(ByRef a As Single, ByRef b As Single)
        Dim strMsg As String
        ' Shows the allowed minimum and maximum given by the caller.
        strMsg = "入力内容が異常です" & vbCrLf & "( 最小値＝" & Format(a) & "：最大値＝" & Format(b) & " )"
        MsgBox(strMsg)
    End Sub

    '========================================
    '          ﾍﾟｰｼﾞﾚｲｱｳﾄでの配置チェック
    '========================================
    Private Sub chkPageLayOut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPageLayOut.CheckedChanged
        'ﾍﾟｰｼﾞﾚｲｱｳﾄでの配置を設定
        If (sender.checked) Then
            IT.PageLayOutF = 1
            PageLayOutOn()
        Else
            PageLayOutOff()
            IT.PageLayOutF = 0
        End If
    End Sub

    Private Sub chkLbllSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLbllSize.CheckedChanged
        Dim LblSzChk As Boolean = sender.checked
        ' Checking the box first copies the paper size into the face size and resets the margins,
        ' counts and gaps. Unchecking it changes no values.
        If LblSzChk Then LblSizeAutoSet()
        SetChkLblSize(LblSzChk)
        PageLayOutOn()
        ValueChangeF = True
    End Sub

    '========================================
    '          用紙ｻｲｽﾞ
    '========================================
    Private Sub cboStSize_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboStSize.SelectedIndexChanged
        Dim nm As Short
        nm = cboStSize.SelectedIndex
        ' Index 0 is the user-defined size, so the boxes stay editable. Any other index loads the
        ' table size and locks the boxes.
        If nm = 0 Then
            txtPpSizeX.Enabled = True
            txtPpSizeY.Enabled = True
        Else
            DspPpSize(nm)
            txtPpSizeX.Enabled = False
            txtPpSizeY.Enabled = False
        End If
        PageLayOutOn()
        ValueChangeF = True
    End Sub

    '========================================
    '          印刷向き
    '========================================
    Private Sub cboDrct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDrct.SelectedIndexChanged
        If cboDrct.SelectedIndex = 1 Then
            lblDrctMsg.Visible = True
        Else
            lblDrctMsg.Visible = False
        End If
        ' The message label is updated even while the combo is hidden. The copying, redraw and
        ' change flag are skipped then, so a value set before the form is shown does not count as
        ' an edit.
        If sender.visible = False Then Exit Sub
        LblSizeAutoSet()
        PageLayOutOn()
        ValueChangeF = True
    End Sub

    Private Sub cboLoDrct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLoDrct.SelectedIndexChanged
        ValueChangeF = True
    End Sub

    Sub LblSizeAutoSet()
        Dim LblSzChk As Boolean = True
        With Me
            ' LblSzChk is always True, so only the check box decides. In the 横 direction X and Y
            ' are crossed: 210x297 paper gives a 297x210 face.
            If LblSzChk And .chkLbllSize.Checked Then
                If .cboDrct.SelectedIndex = 1 Then
                    .txtSizeX.Text = .txtPpSizeY.Text
                    .txtSizeY.Text = .txtPpSizeX.Text
                Else
                    .txtSizeX.Text = .txtPpSizeX.Text
                    .txtSizeY.Text = .txtPpSizeY.Text
                End If
                .txtLmgn.Text = "0"
                .txtTmgn.Text = "0"
                .txtLXq.Text = "1"
                .txtLYq.Text = "1"
                .txtLXint.Text = "0"
                .txtLYint.Text = "0"
            End If
        End With
    End Sub

    Private Sub txtBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                    Handles txtLblName.TextChanged, txtTmgn.TextChanged, txtLmgn.TextChanged _
                                    , txtLYq.TextChanged, txtLXq.TextChanged, txtLYint.TextChanged, txtLXint.TextChanged _
                                    , txtSizeY.TextChanged, txtSizeX.TextChanged, txtPpSizeX.TextChanged, txtPpSizeY.TextChanged
        ' Text set while the box is hidden, for example while loading values, does not mark the
        ' settings as changed.
        If sender.visible = False Then Exit Sub

        ValueChangeF = True
    End Sub

    Private Sub txtSizeX_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSizeX.Leave
        ' Focus moving to Cancel, which has CausesValidation False, skips the check.
        If Not Me.ActiveControl.CausesValidation Then Exit Sub
        With txtSizeX
            ' Val reads only a leading number, so "abc" becomes 0 and fails the 5–500 range. Focus
            ' goes back to the box until the value is valid.
            If Val(.Text) > 500 Or Val(.Text) < 5 Then
                DtInErr(5, 500)
                .Focus()
            Else
                PageLayOutOn()
            End If
        End With
    End Sub

    Private Sub txtSizeY_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSizeY.Leave
        If Not Me.ActiveControl.CausesValidation Then Exit Sub
        With txtSizeY
            ' Same check as for the width, but the range is 3–1000.
            If Val(.Text) > 1000 Or Val(.Text) < 3 Then
                DtInErr(3, 1000)
                .Focus()
            Else
                PageLayOutOn()
            End If
        End With
    End Sub

    Private Sub TextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                        Handles txtLmgn.Leave, txtTmgn.Leave _
                                        , txtLXq.Leave, txtLYq.Leave, txtLXint.Leave, txtLYint.Leave _
                                        , txtPpSizeX.Leave, txtPpSizeY.Leave
        ' These fields are not range-checked. Leaving one only redraws the preview, unless focus
        ' is going to Cancel.
        If Not Me.ActiveControl.CausesValidation Then Exit Sub
        PageLayOutOn()
    End Sub

    ''' <summary>
    ''' A panel that draws a solid one-pixel border in BorderColor, both in normal painting and over
    ''' the whole window area.
    ''' </summary>
    Public Class Panel205
        Inherits Panel

        Private Declare Function GetWindowDC Lib "user32.dll" ( _
            ByVal hWnd As IntPtr) As IntPtr
        Private Declare Function ReleaseDC Lib "user32.dll" ( _
            ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer

        Private Const WM_PAINT As Integer = &HF

        Public BorderColor As System.Drawing.Color = SystemColors.InactiveCaption

        Public Sub New()
            MyBase.New()
            ' ResizeRedraw makes any resize repaint the panel, so the border follows the new size.
            Me.ResizeRedraw = True
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            Dim r As New System.Drawing.Rectangle(0, 0, Me.Width, Me.Height)

            ControlPaint.DrawBorder(e.Graphics, r, BorderColor, ButtonBorderStyle.Solid)
        End Sub

        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
            ' After the base paint, the border is drawn again on the window DC, which covers the
            ' whole window including any non-client area.
            MyBase.WndProc(m)

            If m.Msg = WM_PAINT Then
                Dim hDC As IntPtr = IntPtr.Zero
                Dim G As Graphics = Nothing
                Try
                    hDC = GetWindowDC(Me.Handle)
                    G = Graphics.FromHdc(hDC)
                    Me.OnPaint(New PaintEventArgs(G, Me.Bounds))
                Catch ex As Exception

                End Try
                G.Dispose()
                ' Releases the DC that GetWindowDC returned, for the same window handle.
                ReleaseDC(Me.Handle, hDC)
            End If
        End Sub
    End Class

End Class
