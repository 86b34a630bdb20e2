' Builds the main window's menu bar, toolbar, function-key buttons, field-name labels, fonts and
' colours. FormInit is the entry point: it records the button and toolbar flags, rebuilds the
' toolbar, cmdSel buttons and lblFldNm2 labels, sets the zoom range, calls MenuInit, sets the
' title and calls GraphicsInit. MenuInit builds four top menus and hands each submenu to
' SubMenuSet, which chooses one of four Click handlers by top-menu index. SetCtrlFont and
' SetCtrlColor read BtnSetFlag, TlbSetFlag and the arrays that FormInit fills, so FormInit must
' run first. SelBtnQ must not exceed the length of those arrays.
Imports LP205V.mdlDvPr
Imports LP205V.mdlMain
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region " フォーム変数定義 "

#End Region

#Region " メニューの初期設定 "
	Private Sub MenuInit()
		Dim i As Integer
		' MenuQ is the number of top-level menus, so the arrays below have indexes 0 to 3.
		MenuQ = 4 ' 3 + 1
		Dim cls0 As New MainMenu()
		Dim cls1(MenuQ - 1) As MenuItem
		ReDim MenuName(MenuQ - 1)
		MenuName(0) = "ファイル(&F)"
		MenuName(1) = "印刷(&P)"
		MenuName(2) = "補助機能(&U)"
		MenuName(3) = "ヘルプ(&H)"
		For i = 0 To MenuQ - 1
			cls1(i) = New MenuItem()
			With cls1(i)
				.Text = MenuName(i)
				' Removing the handler before adding it keeps a single subscription; on a new item
				' the removal does nothing.
				RemoveHandler .Click, AddressOf MenuAry_Click
				AddHandler .Click, AddressOf MenuAry_Click
				' Tag holds the item's position, 0 to 3, because all four items share one Click
				' handler.
				.Tag = i
			End With
			cls0.MenuItems.Add(cls1(i))
		Next i

		If True Then
			Dim SMenuQ As Integer
			Dim SMenuName() As String
			Dim SCtrlKey() As Shortcut
			Dim CurMenu As Integer
			Dim k As Integer

			'Menu 1 (ファイル)
			SMenuQ = 8
			ReDim SMenuName(SMenuQ - 1)
			' Any SCtrlKey entry left unassigned keeps the enum default, Shortcut.None, so that
			' item has no shortcut key.
			ReDim SCtrlKey(SMenuQ - 1)
			' k starts at -1 so that each increment-then-assign fills the slots from index 0
			' upward.
			k = -1
			k = k + 1
			SMenuName(k) = "ﾌｧｲﾙを開く(&O)"
			SCtrlKey(k) = Shortcut.CtrlO
			k = k + 1
			SMenuName(k) = "新規登録(&N)"
			SCtrlKey(k) = Shortcut.CtrlN
			k = k + 1
			SMenuName(k) = "印字内容変更"
			k = k + 1
			' Either branch fills index 4, with "save as" or a separator, so the entries from the
			' folder change onward keep the same Tag in both cases: open 0, new 1, change 2,
			' overwrite 3, slot 4, folder 5, separator 6, exit 7, giving eight items.
			If FmDataType = 1 Then
				SMenuName(k) = "ﾃﾞｰﾀの上書き保存(&S)"
				SCtrlKey(k) = Shortcut.CtrlS
				k = k + 1
				SMenuName(k) = "名前を付けて保存(&A)"
			Else
				SMenuName(k) = "ﾗﾍﾞﾙの上書き保存(&S)"
				SCtrlKey(k) = Shortcut.CtrlS
				k = k + 1
				' A WinForms MenuItem whose Text is "-" is drawn as a separator line.
				SMenuName(k) = "-"
			End If
			k = k + 1
			SMenuName(k) = "ﾃﾞｰﾀﾌｫﾙﾀﾞの変更"
			k = k + 1
			SMenuName(k) = "-"
			k = k + 1
			SMenuName(k) = "終了(&X)"

			CurMenu = 0
			SubMenuSet(SMenuQ, CurMenu, cls1(CurMenu), SMenuName, SCtrlKey)

			'Menu 2 (印刷)
			SMenuQ = 7
			ReDim SMenuName(SMenuQ - 1)
			ReDim SCtrlKey(SMenuQ - 1)
			k = -1
			k = k + 1
			SMenuName(k) = "単独印刷(&P)"
			SCtrlKey(k) = Shortcut.CtrlP
			' With NoRsvPrFlag False the items are single 0, reserved 1, file 2, separator 3,
			' reservation 4, separator 5, printer 6. With it True they are single 0, file 1,
			' separator 2, printer 3, so the same command can carry a different Tag.
			If NoRsvPrFlag = False Then
				k = k + 1
				SMenuName(k) = "予約印刷"
			End If
			k = k + 1
			SMenuName(k) = "ﾌｧｲﾙ印刷"
			If NoRsvPrFlag = False Then
				k = k + 1
				SMenuName(k) = "-"
				k = k + 1
				SMenuName(k) = "印刷予約"
			End If
			k = k + 1
			SMenuName(k) = "-"
			k = k + 1
			SMenuName(k) = "ﾌﾟﾘﾝﾀの設定"

			CurMenu = 1
			' SMenuQ is recounted from k, 7 or 4, so SubMenuSet creates only the filled slots and
			' ignores the unused tail of the arrays.
			SMenuQ = k + 1
			SubMenuSet(SMenuQ, CurMenu, cls1(CurMenu), SMenuName, SCtrlKey)

			'Menu 3 (補助機能)
			SMenuQ = 4
			ReDim SMenuName(SMenuQ - 1)
			ReDim SCtrlKey(SMenuQ - 1)
			k = -1
			k = k + 1
			SMenuName(k) = "初期設定(&U)"
			k = k + 1
			SMenuName(k) = "外部変数名表の登録"
			k = k + 1
			SMenuName(k) = "住所録の登録"
			k = k + 1
			SMenuName(k) = "データの複写"

			CurMenu = 2
			SubMenuSet(SMenuQ, CurMenu, cls1(CurMenu), SMenuName, SCtrlKey)

			'Menu 4 (ヘルプ)
			SMenuQ = 3
			ReDim SMenuName(SMenuQ - 1)
			ReDim SCtrlKey(SMenuQ - 1)
			k = -1
			k = k + 1
			SMenuName(k) = "操作説明(&H)"
			SCtrlKey(k) = Shortcut.F1
			k = k + 1
			SMenuName(k) = "-"
			k = k + 1
			SMenuName(k) = "バージョン表示"

			CurMenu = 3
			SubMenuSet(SMenuQ, CurMenu, cls1(CurMenu), SMenuName, SCtrlKey)
		End If
		Menu = cls0
	End Sub
	''' <summary>
	''' Creates SubMenuQ items from the first SubMenuQ entries of Sname and Scut, so both arrays
	''' need at least that many. Tag is the position within the submenu, and a mainMenuNm outside 0
	''' to 3 leaves the items with no Click handler.
	''' </summary>
	Private Sub SubMenuSet(ByRef SubMenuQ As Short, ByRef mainMenuNm As Integer, ByRef mainMenuItem As MenuItem, ByRef Sname() As String, ByRef Scut() As Shortcut)
		Dim i As Short
		Dim subM(SubMenuQ - 1) As MenuItem
		For i = 0 To SubMenuQ - 1
			subM(i) = New MenuItem()
			With subM(i)
				.Text = Sname(i)
				.Shortcut = Scut(i)
				.Tag = i
				Select Case mainMenuNm
					Case 0
						RemoveHandler .Click, AddressOf SubMenu1Ary_Click
						AddHandler .Click, AddressOf SubMenu1Ary_Click
					Case 1
						RemoveHandler .Click, AddressOf SubMenu2Ary_Click
						AddHandler .Click, AddressOf SubMenu2Ary_Click
					Case 2
						RemoveHandler .Click, AddressOf SubMenu3Ary_Click
						AddHandler .Click, AddressOf SubMenu3Ary_Click
					Case 3
						RemoveHandler .Click, AddressOf SubMenu4Ary_Click
						AddHandler .Click, AddressOf SubMenu4Ary_Click
				End Select
			End With
			mainMenuItem.MenuItems.Add(subM(i))
		Next i
	End Sub
#End Region

	Public Sub GraphicsInit()

        ' Fetches an object for each of the three picture boxes and keeps it in a form-level
        ' field.
        go_picLabel = GetPbGraphicsObject(picLabel)
        go_picSclH = GetPbGraphicsObject(picSclH)
        go_picSclV = GetPbGraphicsObject(picSclV)

	End Sub
	Public Sub FormInit(ByVal BtnFlag As Boolean, ByVal TlbFlag As Boolean, ByVal ZoomModeF As Short)
		Dim i As Integer
		Dim BarCorrect As Short = 0
		If NoRsvPrFlag Then BarCorrect = 0
		BtnSetFlag = BtnFlag
		TlbSetFlag = TlbFlag

		Dim VersionStr As String
		Dim pos As Short
		' Clearing these collections lets FormInit run again without leaving older buttons or
		' status items behind.
		picTool.Controls.Clear()
		stsPrintQ.Items.Clear()

		' From here to the end of the sub, a failing statement is skipped and execution goes on
		' with the next one.
		On Error Resume Next
		With tlsSel
			If TlbSetFlag = True Then
				.Visible = True
				' Toolbar buttons are built only while there are fewer than MaxTlbBtn items. One
				' build adds MaxTlbBtn buttons plus a label, so a repeat call with the toolbar on
				' adds nothing.
				If .Items.Count < MaxTlbBtn Then
					.ShowItemToolTips = True
					.ImageScalingSize = New Size(24, 24)
					.AutoSize = False
					.Height = 30

					ReDim TlbBtn(MaxTlbBtn - 1)
					For i = 0 To MaxTlbBtn - 1
                        TlbBtn(i) = New ToolStripButton()
                        With TlbBtn(i)
                            .Tag = i
							RemoveHandler .Click, AddressOf tlbBtn_Click
							AddHandler .Click, AddressOf tlbBtn_Click
							.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
							.TextImageRelation = TextImageRelation.ImageBeforeText
							.Margin = New Padding(0, 0, 3, 0)
							.Alignment = ToolStripItemAlignment.Left
							.AutoSize = True
                        End With
                    Next i
					.Items.AddRange(TlbBtn)
                    TlbLbl = New ToolStripLabel
					.Items.Add(TlbLbl)
				End If
				pnlUpFrame.Visible = True
				' With the toolbar shown, the zoom frame is moved into the upper panel. Otherwise
				' it keeps its current parent while the panel is hidden.
				fraZoom.Parent = pnlUpFrame
			Else
				.Visible = False
				pnlUpFrame.Visible = False
			End If
		End With

		If BtnSetFlag = True Then
			' Old buttons are disposed before the array is reallocated, so repeated calls do not
			' accumulate controls.
			If cmdSel IsNot Nothing Then
				For i = 0 To UBound(cmdSel)
					If cmdSel(i) IsNot Nothing Then cmdSel(i).Dispose()
				Next i
			End If
			ReDim cmdSel(cmdBtnQ - 1)
			For i = 0 To cmdBtnQ - 1
				cmdSel(i) = New System.Windows.Forms.Button
				With cmdSel(i)
					RemoveHandler .Click, AddressOf cmdSel_Click
					RemoveHandler .Enter, AddressOf cmdSel_Enter
					AddHandler .Click, AddressOf cmdSel_Click
					AddHandler .Enter, AddressOf cmdSel_Enter
					.Tag = i
					' Only indexes 0 to 3 get an image; any further buttons up to cmdBtnQ have
					' none.
					Select Case i
						Case 0
							.Image = My.Resources.F1
						Case 1
							.Image = My.Resources.F2
						Case 2
							.Image = My.Resources.F3
						Case 3
							.Image = My.Resources.F4
					End Select
				End With
			Next i
			picTool.Visible = True
			picTool.Controls.AddRange(cmdSel)
		Else
			picTool.Visible = False
		End If

		If lblFldNm2 IsNot Nothing Then
			For i = 0 To UBound(lblFldNm2)
				If lblFldNm2(i) IsNot Nothing Then lblFldNm2(i).Dispose()
			Next i
		End If
		' The labels are always rebuilt, hidden, on picLabel, whatever the flags are.
		ReDim lblFldNm2(MaxFldQ - 1)
		For i = 0 To MaxFldQ - 1
			lblFldNm2(i) = New Label()
			With lblFldNm2(i)
				.AutoSize = True
				.Tag = i
				.Parent = picLabel
				.Visible = False
			End With
		Next i

		ZoomMode = ZoomModeF

        ' ZoomMode 1 limits MaxLabelRatio to 4; every other value allows 8.
        If ZoomMode = 1 Then
            MaxLabelRatio = 4 'Zoom Box Range
        Else
            MaxLabelRatio = 8 'Zoom Box Range
        End If

        MenuInit()

		VersionStr = Version
		' Only the first CRLF is removed, joining the two parts directly: "A" & vbCrLf & "B"
		' becomes "AB".
		pos = InStr(VersionStr, vbCrLf)
		If pos > 0 Then VersionStr = Strings.Left(VersionStr, pos - 1) & Mid(VersionStr, pos + Len(vbCrLf))
		Me.Text = ProgramName & " " & VersionStr
        GraphicsInit()
        Me.Icon = MainIcon

	End Sub

	Private Sub SetCtrlFont(ByVal SelBtnQ As Short)
		' An uninitialised Font205 is replaced by the defaults before any font is read from it.
		If Font205.InitializedFlag = False Then Font205 = Font205Default
		Me.Font = Font205.FontM
		udZoom.Font = Font205.FontL
		lblZoom.Font = Font205.FontSS

		Dim i As Integer
		If BtnSetFlag = True Then
			lblWork.Font = Font205.FontSSp
			' Indexes run from 0 to SelBtnQ - 1, so SelBtnQ must not exceed the length of cmdSel
			' or TlbBtn.
			For i = 1 To SelBtnQ
				cmdSel(i - 1).Font = Font205.FontSS
			Next i
		End If
		If TlbSetFlag = True Then
			' This label, and lblLblName below, use a fixed font family and size instead of a
			' Font205 font.
			TlbLbl.Font = New System.Drawing.Font("メイリオ", 7.0!, FontStyle.Regular)
            For i = 1 To SelBtnQ
                TlbBtn(i - 1).Font = Font205.FontSS
            Next i
		End If

		Dim fntS As System.Drawing.Font = Font205.FontSSp
		Dim fntN As System.Drawing.Font = Font205.FontSSp
		lblLblNameT.Font = fntS
		lblSizeT.Font = fntS
		lblPsizeT.Font = fntS
		lblLayOutT.Font = fntS
		lblDrctT.Font = fntS

		lblLblName.Font = New System.Drawing.Font("メイリオ", 10.0!, FontStyle.Regular)
		lblSize.Font = fntN
		lblPsize.Font = fntN
		lblLayOut.Font = fntN
		lblDrct.Font = fntN

		For i = 1 To MaxFldQ
			lblFldNm2(i - 1).Font = Font205.FontM
		Next i

		picSclH.Font = Font205.FontSS
		picSclV.Font = Font205.FontSS

	End Sub

	Private Sub SetCtrlColor(ByVal SelBtnQ As Short)
		' Color205 falls back to the defaults, and if those are still uninitialised after picLabel
		' has been coloured, Initialize is called.
		If Color205.InitializedFlag = False Then Color205 = Color205Default

        SetColorFromOle(picLabel, -2, ColLblBack)
		If Color205.InitializedFlag = False Then Color205.Initialize()

		Const GrDiv As Short = 1
		Const GrRound As Boolean = True
		Dim Gr As Gradient205.Gradient
		Dim i As Short
		Dim btnceForeMsg As System.Drawing.Color
        Dim ColorL, ColorD, ColorB As Integer
        If TlbSetFlag = True Then
            SetColorFromOle(Me, -2, Color205.DarkBack)
            btnceForeMsg = System.Drawing.ColorTranslator.FromOle(Color205.LightMsg)
            ' Subtracting &H80808 lowers each byte of the OLE colour by 8 when each byte is at
            ' least 8: &HF0F0F0 becomes &HE8E8E8, a slightly darker light tone.
            ColorL = Color205.LightBack - &H80808
            ColorD = Color205.DarkBack
            ColorB = Color205.ButtonBack
            Gradient205.SetGradientToolBar(ColorL, ColorD, ColorB)
            For i = 0 To SelBtnQ - 1
				With TlbBtn(i)
					.ForeColor = btnceForeMsg
				End With
			Next i
            TlbLbl.ForeColor = System.Drawing.ColorTranslator.FromOle(Color205.Msg2)
            'each Control
            Gr = New Gradient205.Gradient(ColorL, ColorB, GrDiv, GrRound)
            Gradient205.SetGradientControl(pnlUpFrame, Gr)

            SetColorFromOle(trbZoom, -2, ColorD)
        Else
            SetColorFromOle(Me, -2, Color205.DarkBack)
            ' Without the toolbar, the zoom frame and its label take transparent backgrounds so
            ' the form colour shows through.
            fraZoom.BackColor = System.Drawing.Color.Transparent
            lblZoom.BackColor = System.Drawing.Color.Transparent
        End If

        If BtnSetFlag = True Then
            For i = 0 To SelBtnQ - 1
                SetColorFromOle(cmdSel(i), Color205.ButtonFore, Color205.ButtonBack)
            Next i
            SetColorFromOle(lblWork, Color205.Msg2, -2)
            ' Setting Transparent after SetColorFromOle makes it the final background of lblWork.
            lblWork.BackColor = System.Drawing.Color.Transparent
        End If

        SetColorFromOle(cmdFldALL, Color205.ButtonFore, Color205.ButtonBack)
        SetColorFromOle(cmdStat, Color205.ButtonFore, Color205.ButtonBack)
        SetColorFromOle(cmdUndo, Color205.Msg1, Color205.DarkBack)
        SetColorFromOle(cmdRedo, Color205.Msg1, Color205.DarkBack)

        SetColorFromOle(picStat, Color205.Msg1, Color205.LightBack)
        SetColorFromOle(fraStat2, Color205.Msg2, Color205.DarkBack)
        fraStat2.BackColor = System.Drawing.Color.Transparent

        ' OLE colour literals are &HBBGGRR: &H555555 is grey for the captions, &H80 dark red for
        ' the label name, and &H335522 a dark green for the values.
        SetColorFromOle(lblLblNameT, &H555555, -2)
        lblLblNameT.BackColor = System.Drawing.Color.Transparent
        SetColorFromOle(lblLblName, &H80, -2)
        lblLblName.BackColor = System.Drawing.Color.Transparent
        SetColorFromOle(lblSizeT, &H555555, -2)
        lblSizeT.BackColor = System.Drawing.Color.Transparent
        SetColorFromOle(lblSize, &H335522, -2)
        lblSize.BackColor = System.Drawing.Color.Transparent
        SetColorFromOle(lblPsizeT, &H555555, -2)
        lblPsizeT.BackColor = System.Drawing.Color.Transparent
        SetColorFromOle(lblPsize, &H335522, -2)
        lblPsize.BackColor = System.Drawing.Color.Transparent
        SetColorFromOle(lblLayOutT, &H555555, -2)
        lblLayOutT.BackColor = System.Drawing.Color.Transparent
        SetColorFromOle(lblLayOut, &H335522, -2)
        lblLayOut.BackColor = System.Drawing.Color.Transparent
        SetColorFromOle(lblDrctT, &H555555, -2)
        lblDrctT.BackColor = System.Drawing.Color.Transparent
        SetColorFromOle(lblDrct, &H335522, -2)
        lblDrct.BackColor = System.Drawing.Color.Transparent

        ' The loop covers every field-name label, setting red text on a transparent background.
        For i = 1 To MaxFldQ
            With lblFldNm2(i - 1)
                .BackColor = System.Drawing.Color.Transparent
                .ForeColor = System.Drawing.Color.Red
            End With
        Next i

    End Sub

End Class
