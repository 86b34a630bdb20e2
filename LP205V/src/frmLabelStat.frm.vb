' Builds and runs a dialog where the user enters label-print settings: the label name and size,
' the paper size, margins and direction, and the label grid on the sheet. FormSet must run before
' the dialog is shown. It copies the position, size, colours and font of matching controls on
' frmMain into the upper panel, lays out the page-setting panel column by column, and then sizes
' the form to fit. Call SetFont and SetColor before FormSet, or the default font and colours are
' used. The Enter/F12 and Esc buttons only set SelNm and hide the form, so the caller reads SelNm
' and the field values afterwards.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Friend Class frmLabelStat
	Inherits System.Windows.Forms.Form
	
	'ﾗﾍﾞﾙ印刷 ﾕｰｻﾞ設定/ﾗﾍﾞﾙ選択フォーム
	
	Public SelNm As Short 'ﾗﾍﾞﾙ選択番号(0=Enter 1-5=ﾗﾍﾞﾙ選択)
	''' <summary>
	''' Nothing in this form reads or writes PageSetOnOff; it is there for other code to use.
	''' </summary>
	Public PageSetOnOff As Short
	''' <summary>
	''' Only read when FormSet runs SetCtrlFont, so it must be assigned through SetFont before that
	''' call.
	''' </summary>
	Dim Font205 As BaseLib205.FontStrct 'PGのフォント
    Dim Color205 As BaseLib205.ColorStrct 'PGの色
	
    ''' <summary>
    ''' Stores the structure as given; it takes effect at the next FormSet.
    ''' </summary>
    Public Sub SetFont(ByVal FT As BaseLib205.FontStrct)
        Font205 = FT
    End Sub

    Public Sub SetColor(ByVal CS As BaseLib205.ColorStrct)
        Color205 = CS
    End Sub

	''' <summary>
	''' Index 0 is free entry, so both paper-size boxes stay editable. Any other index fills them
	''' from PPSZ at that same index and locks them.
	''' </summary>
	Private Sub cboStSize_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboStSize.SelectedIndexChanged
		
		Dim CboIdx As Short
		
		CboIdx = cboStSize.SelectedIndex
		
		If CboIdx = 0 Then '任意
			txtPpSizeX.Enabled = True
			txtPpSizeY.Enabled = True
		Else '任意以外
			DspPpSize(CboIdx)
			txtPpSizeX.Enabled = False
			txtPpSizeY.Enabled = False
		End If
	End Sub
	''' <summary>
	''' PPSZ is indexed by the combo index. "0.#" shows at most one decimal, so 210 shows as "210"
	''' and 297.5 as "297.5".
	''' </summary>
	Private Sub DspPpSize(ByRef nm As Short)
		
        With PPSZ(nm)
            txtPpSizeX.Text = Format(.x, "0.#")
            txtPpSizeY.Text = Format(.y, "0.#")
        End With
		
	End Sub
	
    ''' <summary>
    ''' KeyPreview lets the form's KeyDown see each key before the focused control does. Focus then
    ''' returns to the label name box each time the form is activated.
    ''' </summary>
    Private Sub frmLabelStat_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        '■キープレビュー　をtrueにするとフォームのキーコントロールを参照することができる
        Me.KeyPreview = True
        txtLblName.Focus()

    End Sub
    Private Sub frmLabelStat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Dim KeyCode As Short = e.KeyCode
        ' Integer division by &H10000 moves the modifier flags of KeyData (Shift, Control, Alt)
        ' into the low bits.
        Dim KeyData As Short = e.KeyData \ &H10000

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter

                ' Key205.Type picks which key confirms: 0 means Enter and 1 means F12. This
                ' matches the image FormSet puts on cmdEnd. Handled stops the key from also
                ' reaching the focused control.
                If Key205.Type = 0 Then

                    cmdEND_Click(cmdEnd, New System.EventArgs())
                    e.Handled = True

                End If

            Case System.Windows.Forms.Keys.F12

                If Key205.Type = 1 Then

                    cmdEND_Click(cmdEnd, New System.EventArgs())
                    e.Handled = True

                End If

        End Select
    End Sub

    'フォームのフォントを設定する
    Private Sub SetCtrlFont()

        '■各コントロールにフォントを設定
        If Font205.InitializedFlag = False Then Font205 = Font205Default
        ' If the default structure is also uninitialised, it is initialised here so FontM, FontS
        ' and FontSS hold usable fonts.
        If Font205.InitializedFlag = False Then Font205.Initialize()

        Me.Font = Font205.FontM
        cboStSize.Font = Font205.FontS
        cboDrct.Font = Font205.FontS
        cboLoDrct.Font = Font205.FontS
        chkLbllSize.Font = Font205.FontSS

    End Sub

    'フォームのカラーを設定する
    Private Sub SetCtrlColor()

        '■各コントロールに色を設定

        If Color205.InitializedFlag = False Then Color205 = Color205Default
        ' LightBack is read after Initialize runs, so it holds an initialized value.
        If Color205.InitializedFlag = False Then Color205.Initialize()
        Dim LightBack As Integer = Color205.LightBack

        SetColorFromOle(Me, -2, LightBack)      'ﾌｫｰﾑ
        SetColorFromOle(lblSizeX, Color205.Msg2, -2) 'ﾗﾍﾞﾙｻｲｽﾞ
        SetColorFromOle(lblSizeY, Color205.Msg2, -2) 'ﾗﾍﾞﾙｻｲｽﾞ
        SetColorFromOle(txtSizeX, Color205.Msg1, -2) 'ﾗﾍﾞﾙｻｲｽﾞ
        SetColorFromOle(txtSizeY, Color205.Msg1, -2) 'ﾗﾍﾞﾙｻｲｽﾞ
        SetColorFromOle(picStat, -2, LightBack) 'ﾗﾍﾞﾙ統計背景
        SetColorFromOle(fraStat2, -2, LightBack) 'ﾗﾍﾞﾙ統計背景
        SetColorFromOle(picPageSet, -2, LightBack) 'ﾍﾟｰｼﾞ設定背景

        SetColorFromOle(fraSheetSet, Color205.Msg2, LightBack) 'ｼｰﾄ設定背景
        SetColorFromOle(fraPageSet, Color205.Msg2, LightBack) 'ﾍﾟｰｼﾞ設定背景
        SetColorFromOle(chkLbllSize, Color205.Msg2, LightBack) 'ﾗﾍﾞﾙｻｲｽﾞ任意不可
        SetColorFromOle(lblDrctMsg, &H888888, -2) 'ｴﾗｰMSG

    End Sub

	''' <summary>
	''' Upper panel controls take their geometry from the same-named controls on frmMain and are
	''' then nudged. Lower panel controls are placed by running left/top counters, so the order of
	''' the calls below matters.
	''' </summary>
	Public Sub FormSet()
		
		Dim PB As Short
		Dim w As Short
		Dim EW As Short
		Dim tp As Short
		Dim lft As Short
		Dim nowLft As Short
		Dim sp As Short
		
        Dim SpSS As Short

        Dim ctl As System.Windows.Forms.Control
        Dim frm As System.Windows.Forms.Form

		'ALIGN
		PB = 2 '外部境界の幅

        frm = frmMain '親のフォーム

        '色とフォントをアップデートする
        SetCtrlFont()
        Dim FontM As System.Drawing.Font = Font205.FontM
        Dim FontS As System.Drawing.Font = Font205.FontS
        Dim FontSS As System.Drawing.Font = Font205.FontSS
        Dim FontSSp As System.Drawing.Font = Font205.FontSSp

        With frmMain '親のフォーム

            'ﾌｫｰﾑここから
            Dim WW As Short = 6 'frmMain
            'APPICON
            Me.Icon = MainIcon

            '■フォームでリサイズする

            'ﾗﾍﾞﾙ統計右側==================
            CopyControl(picStat, .picStat)
            With picStat
                .Top = PB
                .Left = PB - 2
                ' WW adds 6 to the copied height, and the panel is never narrower than 680. The
                ' lower panel and the form width follow from this width.
                .Height = .Height + WW 'fix
                If .Width < 680 Then .Width = 680 'fix
                .BorderStyle = System.Windows.Forms.BorderStyle.None
            End With


            SetDefaultButton(cmdEnd, 2, -2, -2)
            CopyControl(cmdEnd, .cmdStat)
            With cmdEnd
                If Key205.Type = 0 Then
                    .Image = My.Resources.Enter
                Else
                    .Image = My.Resources.F12
                End If
                ' The two buttons share the enlarged height. With a copied height of 50, each
                ' button is (50+6)/2+1 = 29 high, and cmdCancel sits 1 below cmdEnd.
                .Height = (.Height + WW) / 2 + 1
                .Width = 65
                .Top = .Top + PB
            End With

            SetDefaultButton(cmdCancel, 2, -2, -2)
            CopyControl(cmdCancel, .cmdStat)
            ' Makes Esc click cmdCancel. Its CausesValidation of False lets the Leave checks below
            ' skip validation when focus moves to it.
            CancelButton = cmdCancel
            With cmdCancel
                .Image = My.Resources.ESC
                .Height = (.Height + WW) / 2 + 1
                .Width = 65
                .Top = cmdEnd.Top + cmdEnd.Height + 1
                .CausesValidation = False
            End With

            'ﾗﾍﾞﾙ統計LEFT=============================

            CopyControl(fraStat2, .fraStat2)
            With fraStat2
                .Left = .Left + 12
            End With
            ' Controls copied from the main layout that this dialog does not use are hidden.
            lblFldQT.Visible = False
            lblFldQ.Visible = False
            cmdPageSet.Visible = False

            lblGrpNameT.Visible = False
            lblGrpName.Visible = False

            Dim TP3 As Short
            Dim TPm1 As Short
            ' TP3 moves the name row down 3; TPm1 then lifts the size row by 4, so lblSizeT ends 1
            ' above its copied top.
            TP3 = 3
            TPm1 = 4
            '.txtLblName **
            CopyControl(lblLblNameT, .lblLblNameT)
            CopyControl2(txtLblName, .lblLblName)
            ' Passing the current Top re-applies the position from CopyControl2 after
            ' SetDefaultTextBox has run inside SetTextBox.
            SetTextBox(txtLblName, FontM, txtLblName.Top)
            With lblLblNameT
                .Top = .Top + TP3
            End With
            With txtLblName
                .Top = .Top + TP3
                .TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            End With

            '   .lblSizeT **
            CopyControl(lblSizeT, .lblSizeT)
            With lblSizeT
                .Top = .Top + TP3
                .Top = .Top - TPm1
                .Left = txtLblName.Right + 20 '
                .Text = "印刷面ｻｲｽﾞ"
            End With
            '.lblSizeX
            CopyControl2(lblSizeX, .lblSize)
            SetLabel(lblSizeX, FontS, lblSizeT.Top, lblSizeT.Left + lblSizeT.Width + 10)
            lblSizeX.ForeColor = frmMain.lblSize.ForeColor
            '   .txtSizeX **
            SetTextBox(txtSizeX, FontM, txtLblName.Top, lblSizeX.Left + lblSizeX.Width + 10)
            txtSizeX.Top = txtSizeX.Top - TPm1
            '   .lblSizeY **
            SetLabel(lblSizeY, FontS, lblSizeX.Top, txtSizeX.Left + txtSizeX.Width + 17)
            lblSizeY.ForeColor = lblSizeX.ForeColor
            '   .txtSizeY"
            SetTextBox(txtSizeY, FontM, txtLblName.Top, lblSizeY.Left + lblSizeY.Width + 10)
            txtSizeY.Top = txtSizeY.Top - TPm1

            With fraStat2
                .Text = "ラベル設定"
                ' The frame width ends 10 past txtSizeY, so it depends on every placement above
                ' it.
                .Width = txtSizeY.Left + txtSizeY.Width + 10

            End With

            With chkLbllSize
                .Text = "用紙全面に印刷"
                .Left = fraStat2.Left + lblSizeT.Left
                ' Adds the frame's offset to lblSizeT's position so the checkbox lines up under
                ' the size label, 8 below it.
                .Top = fraStat2.Top + lblSizeT.Bottom + 8
                .Visible = True
            End With

        End With

        '=====ﾍﾟｰｼﾞ設定================
        With picPageSet
            .Width = picStat.Width
            .Top = picStat.Top + picStat.Height + 7
            .Left = picStat.Left

            ' fraSheetSet is at top 0 and fraPageSet is 7 below it, so the extra 14 gives 7
            ' between the frames and 7 at the bottom.
            .Height = fraSheetSet.Height + fraPageSet.Height + 14
            .BorderStyle = System.Windows.Forms.BorderStyle.None
        End With
        '=======================================

        'fraSheetSet========================

        SpSS = 12 'ｺﾝﾄﾛｰﾙ間隔横

        With fraSheetSet
            .Left = 7
            .Top = 0
            .Width = picPageSet.Width - 14
        End With
        tp = 25
        lft = 20
        SetLabel(lblStSizeT, FontS, tp, lft) '用紙ｻｲｽﾞ
        ' nowLft is the column shared by the paper-size combo and the X text box under it.
        nowLft = lblStSizeT.Left + lblStSizeT.Width + SpSS

        With cboStSize
            .Top = tp - 3
            ' tp moves to the next row, SpSS below the combo, before the combo's Left is set.
            tp = .Top + .Height + SpSS
            .Left = nowLft
            SetDefaultComboBox(cboStSize, 200, 0, -2, -2)
            PpSizeSet(cboStSize)
            SetInBoxHandler(cboStSize, True, False, True)
        End With

        ' The label is placed to the left of its text box, separated by SpSS.
        SetLabel(lblPpSizeX, FontS, tp, nowLft - lblPpSizeX.Width - SpSS)

        SetTextBox(txtPpSizeX, FontM, tp - 3, nowLft)
        With txtPpSizeX
            .Width = 50
            ' The gap after the X box is four times SpSS (48) before the Y label.
            nowLft = .Left + .Width + SpSS * 4
        End With
        SetLabel(lblPpSizeY, FontS, tp, nowLft)
        nowLft = lblPpSizeY.Left + lblPpSizeY.Width + SpSS

        SetTextBox(txtPpSizeY, FontM, tp - 3, nowLft)
        txtPpSizeY.Width = 50

        ' Spacing scales with frame width. The frame is at least 680-14 = 666 wide, so sp is at
        ' least 666/5-67, about 66.
        sp = fraSheetSet.Width / 5 - 67

        nowLft = cboStSize.Left + cboStSize.Width + sp
        tp = lblStSizeT.Top

        SetLabel(lblLmgn, FontS, tp, nowLft)
        nowLft = lblLmgn.Left + lblLmgn.Width + SpSS
        ' The top-margin row sits SpSS under the left-margin label and reuses its label and box
        ' columns.
        tp = lblLmgn.Top + lblLmgn.Height + SpSS
        SetTextBox(txtLmgn, FontM, lblLmgn.Top - 3, nowLft)
        nowLft = txtLmgn.Left + txtLmgn.Width + sp - 33

        SetLabel(lblTmgn, FontS, tp, lblLmgn.Left)
        SetTextBox(txtTmgn, FontM, tp - 3, txtLmgn.Left)
        SetLabel(lblDrct, FontS, lblLmgn.Top, nowLft)

        nowLft = lblDrct.Left + lblDrct.Width + SpSS

        With cboDrct
            SetDefaultComboBox(cboDrct, 0, 0, -2, -2)
            .Top = lblDrct.Top - 3
            .Left = nowLft
            ' Items are added only when the list is empty, so running FormSet again does not
            ' duplicate them. Index 1 is the sideways choice tested by cboDrct_TextChanged and
            ' LblSizeAutoSet.
            If .Items.Count = 0 Then
                .Items.Insert(0, "縦")
                .Items.Insert(1, "横")
            End If
            SetInBoxHandler(cboDrct, True, False, True)
        End With

        SetLabel(lblDrctMsg, FontSSp, lblDrct.Bottom + 10, lblDrct.Left - 2)
        ' The note says that when sideways is chosen, every value except the paper size is entered
        ' in sideways orientation.
        lblDrctMsg.Text = "[横]指定時は[用紙ｻｲｽﾞ]以外" & vbCrLf & _
                                                "すべて横向きで指定します"

        'fraPageSet========================
        With fraPageSet
            .Left = 7
            .Top = fraSheetSet.Top + fraSheetSet.Height + 7
            .Width = picPageSet.Width - 14
        End With

        lft = 20
        tp = 25
        w = 6
        EW = w + 5

        SetLabel(lblLXq, FontS, tp, lft) 'ﾗﾍﾞﾙ横並び数
        ' The ByRef counter moves past the control: a label at 20 that is 60 wide gives 20+60+6 =
        ' 86 for its text box, and EW leaves 11 after each box.
        SetPageNextLeft(lblLXq, lft, w)
        SetTextBox(txtLXq, FontM, tp - 3, lft)
        SetPageNextLeft(txtLXq, lft, EW)

        SetLabel(lblLYq, FontS, tp, lft) 'ﾗﾍﾞﾙ縦並び数
        SetPageNextLeft(lblLYq, lft, w)
        SetTextBox(txtLYq, FontM, tp - 3, lft)
        SetPageNextLeft(txtLYq, lft, EW)

        SetLabel(lblLXint, FontS, tp, lft) 'ﾗﾍﾞﾙ横間隔
        SetPageNextLeft(lblLXint, lft, w)
        SetTextBox(txtLXint, FontM, tp - 3, lft)
        SetPageNextLeft(txtLXint, lft, EW)

        SetLabel(lblLYint, FontS, tp, lft) 'ﾗﾍﾞﾙ縦間隔
        SetPageNextLeft(lblLYint, lft, w)
        SetTextBox(txtLYint, FontM, tp - 3, lft)
        SetPageNextLeft(txtLYint, lft, EW)

        SetLabel(lblMltDrct, FontS, tp, lft) '優先印刷方向
        SetPageNextLeft(lblMltDrct, lft, w)

        With cboLoDrct
            SetDefaultComboBox(cboLoDrct, 0, 0, -2, -2)
            If .Items.Count = 0 Then
                .Items.Insert(0, "横方向")
                .Items.Insert(1, "縦方向")
            End If
            .Left = lft
            .Top = tp - 3
            SetInBoxHandler(cboLoDrct, True, False, True)
        End With

        ' Colours are applied last, after every control has been placed and given its font.
        SetCtrlColor()
        ' PB is added on both sides of the content for the outer border.
        Me.Width = picStat.Width + PB * 2
        Me.Height = picPageSet.Top + picPageSet.Height + PB * 2

        ctl = Nothing
        frm = Nothing
    End Sub
    ''' <summary>
    ''' NowLeft is updated in place to the right edge of c plus NowInt.
    ''' </summary>
    Private Sub SetPageNextLeft(ByVal c As System.Windows.Forms.Control, ByRef NowLeft As Short, ByVal NowInt As Short)
        With c
            NowLeft = .Left + .Width + NowInt
        End With
    End Sub

    ''' <summary>
    ''' A negative top or left, the default, leaves that coordinate unchanged; the font is always
    ''' set.
    ''' </summary>
    Private Sub SetLabel(ByRef Lbl As System.Windows.Forms.Label, ByVal argFont As System.Drawing.Font, Optional ByVal argTop As Integer = -1, Optional ByVal argLeft As Integer = -1)
        With Lbl
            If argTop >= 0 Then .Top = argTop
            If argLeft >= 0 Then .Left = argLeft
            .Font = argFont
        End With
    End Sub
    ''' <summary>
    ''' SetDefaultTextBox runs first, so the position and font set after it override anything it
    ''' set.
    ''' </summary>
    Private Sub SetTextBox(ByRef Box As System.Windows.Forms.TextBox, ByVal argFont As System.Drawing.Font, Optional ByVal argTop As Integer = -1, Optional ByVal argLeft As Integer = -1)
        With Box
            SetDefaultTextBox(Box, 0, 0, -2, -2)
            If argTop >= 0 Then .Top = argTop
            If argLeft >= 0 Then .Left = argLeft
            .Font = argFont
            SetInBoxHandler(Box, True, True, True)
        End With
    End Sub
    ''' <summary>
    ''' With On Error Resume Next, a property that cannot be copied is skipped and the rest are
    ''' still copied. The target is always made visible.
    ''' </summary>
    Private Sub CopyControl(ByRef c1 As System.Windows.Forms.Control, ByRef c2 As System.Windows.Forms.Control)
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

    ''' <summary>
    ''' Copies position only, keeping the target's own size, colours and font.
    ''' </summary>
    Private Sub CopyControl2(ByRef c1 As System.Windows.Forms.Control, ByRef c2 As System.Windows.Forms.Control)

        With c1
            .Top = c2.Top
            .Left = c2.Left
        End With

    End Sub

    Private Sub cmdCancel_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdCancel.MouseDown
	End Sub
	
    ''' <summary>
    ''' -1 tells the caller the dialog was cancelled. Hide keeps the form instance, so SelNm and the
    ''' fields can still be read.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		SelNm = - 1 'Escが押されたｼｸﾞﾅﾙ
        Me.Hide()
	End Sub

    Private Sub cmdEND_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEnd.Click
		
		' 0 means confirmed. The entered values stay in the controls for the caller to read.
		SelNm = 0 'Enterが押されたｼｸﾞﾅﾙ
        Me.Hide()
	End Sub
	
    Private Sub txtLblName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
	End Sub
	
    Private Sub txtSizeX_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSizeX.Leave
		
		' If focus is moving to a control with CausesValidation False, such as cmdCancel, the
		' range check is skipped so cancelling is never blocked.
		If Me.ActiveControl.CausesValidation = False Then Exit Sub
		
		With txtSizeX
			' Val reads the leading number, and non-numeric text gives 0, so "abc" fails the 5-500
			' range. Focus is pulled back until the value is in range.
			If VB.Val(.Text) > 500 Or VB.Val(.Text) < 5 Then
                DtInErr(5, 500)
				.Focus()
			End If
		End With
		
	End Sub
    Private Sub txtSizeY_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSizeY.Leave
		If Me.ActiveControl.CausesValidation = False Then Exit Sub
		'入力内容の適正チェック
		With txtSizeY
			' Same check as the X size, with an allowed range of 3 to 1000.
			If VB.Val(.Text) > 1000 Or VB.Val(.Text) < 3 Then
                DtInErr(3, 1000)
				.Focus()
			End If
		End With
		
	End Sub
    Private Sub DtInErr(ByRef a As Single, ByRef b As Single)

        Dim S As String
        ' Builds a two-line message showing the allowed minimum and maximum.
        S = "入力内容が異常です" & vbCrLf & "( 最小値＝" & Format(a) & "：" & "最大値＝" & Format(b) & " )"

        MsgBox(S)

    End Sub

    Private Sub chkLbllSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLbllSize.CheckedChanged

        Dim kk As Boolean
        ' Read late-bound through sender, which Option Strict Off allows. Checking the box copies
        ' the paper size into the label size before SetChkLblSize runs.
        kk = sender.checked
        If kk Then LblSizeAutoSet()
        SetChkLblSize(kk)

    End Sub


    Private Sub cboDrct_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDrct.TextChanged

        ' The sideways note is shown only while index 1 is selected. The copy is skipped while the
        ' combo is hidden.
        If cboDrct.SelectedIndex = 1 Then lblDrctMsg.Visible = True Else lblDrctMsg.Visible = False
        If sender.visible = False Then Exit Sub
        LblSizeAutoSet()

    End Sub

    'ﾗﾍﾞﾙｻｲｽﾞを用紙ｻｲｽﾞから設定
    Public Sub LblSizeAutoSet()

        Dim OK As Boolean = True
        With Me

            ' Nothing is copied unless the full-paper checkbox is ticked.
            If OK And .chkLbllSize.Checked Then

                ' Sideways swaps the axes. Paper 210 by 297 gives a label X of 297 and Y of 210;
                ' otherwise the values copy straight across.
                If .cboDrct.SelectedIndex = 1 Then
                    .txtSizeX.Text = .txtPpSizeY.Text
                    .txtSizeY.Text = .txtPpSizeX.Text
                Else
                    .txtSizeX.Text = .txtPpSizeX.Text
                    .txtSizeY.Text = .txtPpSizeY.Text
                End If

            End If

        End With
    End Sub

End Class
