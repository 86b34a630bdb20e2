' Lays out the main window's controls for a given work state, switching between a row of gradient
' command buttons and a tool strip. It sizes the rulers, preview area and status box from the
' current form size, and saves or restores the form's size and position. FormSet drives this: it
' assigns button slot indices for the state, lays out the buttons, then stacks the undo/redo pair,
' status box, rulers and preview using a running top coordinate. StatusBoxSet runs before any
' control that reads picStat's height. Form-wide state such as noResizeFlag, SelBtnQ and the
' WorkSel indices carries between calls, while the zoom and cursor helpers keep controls in step
' with LabelRatio and the scroll position.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports BaseLib205.BaseLib205
Imports BaseLib205.Const205
Imports Gradient205.Gradient
Imports Gradient205.Gradient.transparency
Imports TNCtl205.SetBorderControl
Imports System.ServiceProcess

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Last non-negative state passed to FormSet; a later call with a negative flag other than -1
	''' reuses it, so the button layout survives the switch into printing.
	''' </summary>
	Private SelFlagSave As Integer

	''' <summary>
	''' flag 1 shows the print, correct and label buttons, flag 3 shows a single stop button, and 0,
	''' 2 and 4 leave the slot indices as they were. -1 hides the working controls and returns;
	''' other negatives reuse SelFlagSave, and because flag is ByRef the caller's variable is
	''' overwritten with it.
	''' </summary>
	Public Sub FormSet(ByRef flag As Integer)
		
		Dim LabelTop As Integer
		Dim LabelHt As Short
		Dim TlbPnlWd As Single
		Dim glv As Short
		Dim sft As Integer
		Dim LclQ As Short
		Dim LMx As Short
		Dim margin As Short
		Dim Mrgn1 As Short
		
		'-- サイズ変更不可 --'
		If Me.WindowState = FormWindowState.Minimized Then Exit Sub
		InitializedFlag = True
		
		' The minimized exit above returns before this is set; both later exit paths clear it only
		' after StatusBarSet.
		noResizeFlag = True '頻繁にフォームイベントが書き込まれるため
		'*初期サイズのセット
        If flag = -1 Then
            lblWork.Visible = False
            lblWork2.Visible = False
            picTool.Visible = False
            picPreView.Visible = False
            hscPrv.Visible = False
            vscPrv.Visible = False
            picStat.Visible = False
            fraZoom.Visible = False
            picSclH.Visible = False
            picSclV.Visible = False
            picSclDummy.Visible = False
            cmdFldALL.Visible = False
            tlsSel.Visible = False

            cmdUndo.Visible = False
            cmdRedo.Visible = False

			' Processes pending window messages so the hidden controls take effect before the
			' status bar is set up.
			System.Windows.Forms.Application.DoEvents()
			StatusBarSet()
			noResizeFlag = False
			Exit Sub
			
		End If
			 
		'起動後
		picTool.Visible = True
		picPreView.Visible = True
		picStat.Visible = True
		fraZoom.Visible = True
		picSclH.Visible = True
		picSclV.Visible = True
		picSclDummy.Visible = False
		cmdFldALL.Visible = True
        cmdUndo.Visible = True
        cmdRedo.Visible = True
        tlsSel.Visible = TlbSetFlag

		lblWork.Visible = False
		lblWork2.Visible = False
		
		LclQ = -1
		margin = 3
		Mrgn1 = 4
		Dim MyGrad As Gradient
		Dim btn As Button
		Dim i As Short
		Dim WdthTtl As Integer
		Dim Lleft As Short
		Dim slv As Integer
		Dim FontMsg As Integer
		Dim ToFlag As Short
		Dim BtnWd, BtnHt As Single
		Dim CtrlHeight As Short = 20
		Dim CtrlWidth As Short = 78
		
		picTool.Width = 0
		
		'*Tool使用中に 印刷中への切り替わるとき
		If flag < 0 Then
			flag = SelFlagSave
			ToFlag = 1
		Else
			SelFlagSave = flag 'Ｑｔｙ0クリア対応
			ToFlag = 0
		End If
		
		Select Case flag '----------------------------------------
			Case 0 '------------------------------------------------
				
			Case 1 '-----------------------------------------------
				
				lblWork.Text = "登録・訂正は画面上で右クリック"
				With lblWork
					.Visible = True
				End With
				
				' Slot indices are handed out in order from -1 for cancel, so optional buttons
				' shift later ones. With reservation printing on and the toolbar in use: Print 0,
				' PrRsv 1, Crct 2, LblRgst 3, NewLbl 4, LblSave 5, SelBtnQ 6; with reservation off
				' PrRsv gets -10, matching no slot, and Crct becomes 1.
				i = -1
				WorkSelCancel = i
				i = i + 1
				WorkSelPrint = i
                If NoRsvPrFlag = False Then
                    i = i + 1
                    WorkSelPrRsv = i
                Else
                    WorkSelPrRsv = -10
                End If

                i = i + 1
				WorkSelCrct = i
                i = i + 1
                WorkSelLblRgst = i
                If TlbSetFlag = True Then
                    i = i + 1
                    WorkSelNewLbl = i
                    i = i + 1
                    WorkSelLblSave = i
                End If
                ' SelBtnQ is the count of visible slots, one past the highest index.
                SelBtnQ = i + 1

				' Only one of the two button sets gets captions, with the button row taking
				' precedence when both flags are set.
				If BtnSetFlag = True Then
					cmdSel(WorkSelPrint).Text = "  印 刷"
                    If NoRsvPrFlag = True Then
                        ToolTip1.SetToolTip(cmdSel(WorkSelPrint), "印刷処理を開始します")
                    Else
                        ToolTip1.SetToolTip(cmdSel(WorkSelPrint), "[単独印刷][予約印刷]を選択して開始します")
                        cmdSel(WorkSelPrRsv).Text = "印刷予約"
                        ToolTip1.SetToolTip(cmdSel(WorkSelPrRsv), "表示中のラベルを印刷予約します")
                    End If
                    cmdSel(WorkSelCrct).Text = "印字内容"
					ToolTip1.SetToolTip(cmdSel(WorkSelCrct), "連続で印字内容のみの訂正をします")
                    cmdSel(WorkSelLblRgst).Text = "ﾗﾍﾞﾙ選択"
                    ToolTip1.SetToolTip(cmdSel(WorkSelLblRgst), "ラベルを選択・削除・新規登録します")

                ElseIf TlbSetFlag = True Then
                    TlbBtn(WorkSelPrint).Text = "印刷"
                    If NoRsvPrFlag = True Then
                        TlbBtn(WorkSelPrint).ToolTipText = "印刷処理を開始します"
                    Else
                        TlbBtn(WorkSelPrint).ToolTipText = "[単独印刷][予約印刷]を選択して開始します"

                        TlbBtn(WorkSelPrRsv).Text = "予約"
                        TlbBtn(WorkSelPrRsv).ToolTipText = "表示中のデータを印刷予約します"
                    End If
                    TlbBtn(WorkSelCrct).Text = "内容"
                    TlbBtn(WorkSelCrct).ToolTipText = "連続で印字内容のみの訂正をします"

                    TlbBtn(WorkSelLblRgst).Text = "開く"
                    TlbBtn(WorkSelLblRgst).ToolTipText = "別データを読込・削除します"

                    TlbBtn(WorkSelNewLbl).Text = "新規"
                    TlbBtn(WorkSelNewLbl).ToolTipText = "印刷データを新規登録します"


                    TlbBtn(WorkSelLblSave).Text = "保存"
                    TlbBtn(WorkSelLblSave).ToolTipText = "訂正した印刷データの内容を上書き保存します"

                End If

			Case 2 '----------------------------------------------
				
			Case 3 '-----------------------------------------------
				
				lblWork.Text = "印刷中．．．．"
				lblWork.Visible = True
				' Printing uses one slot: stop at index 0, with cancel at -1 so it matches no
				' button.
				SelBtnQ = 1
				WorkSelPrStop = 0
				WorkSelCancel = -1
				If BtnSetFlag = True Then
					cmdSel(WorkSelPrStop).Text = "印刷停止"
					ToolTip1.SetToolTip(cmdSel(WorkSelPrStop), "印刷を一時停止します")
				ElseIf TlbSetFlag = True Then
					TlbBtn(WorkSelPrStop).Text = "停止"
					TlbBtn(WorkSelPrStop).ToolTipText = "印刷を一時停止します"
				End If
				
			Case 4 '------------------------------------------
		End Select
		
		
		'-- ボタン等の
		SetCtrlColor(SelBtnQ)
		SetCtrlFont(SelBtnQ)
		
		TlbPnlWd = 0
		'*Toolバー
		If BtnSetFlag = True Then '-------------------------------
			Lleft = 0
			MyGrad = New Gradient(Color205.ButtonGradBegin, Color205.ButtonGradEnd, 1, True)
			' Each of the cmdBtnQ buttons is placed left to right, 78 wide with a 1-pixel gap, and
			' only the first SelBtnQ are shown. Example: SelBtnQ 3 gives lefts 0, 79 and 158,
			' leaving Lleft 237, so picTool becomes 241 by 24.
			For i = 1 To cmdBtnQ
				With cmdSel(i - 1)
					If i <= SelBtnQ Then
						.Height = CtrlHeight
						.Width = CtrlWidth
						.Visible = True
						.Top = 0
						.Left = Lleft
						SetDefaultButton(cmdSel(i - 1), 2, -2, -2)
						Lleft = Lleft + .Width + 1
						
						SetGradientButton(cmdSel(i - 1), MyGrad)
						
					Else
						.Visible = False
					End If
				End With
				
			Next 
			With picTool
				.Visible = True
				.Width = Lleft + Mrgn1
				.Height = CtrlHeight + Mrgn1
				.BackColor = Me.BackColor
				.BorderStyle = System.Windows.Forms.BorderStyle.None
			End With
			
			
			'*Toolバー
		Else 
			
			picTool.Visible = False
			' Each shown tool strip button is auto-sized to its content, then frozen at that width
			' and one pixel less height; TlbPnlWd adds each button's right margin and width, then
			' the info label's width.
			For i = 1 To MaxTlbBtn
				With TlbBtn(i - 1)
					If i <= SelBtnQ Then
						.AutoSize = True
						' WorkSelPrint is 0 after Case 1, the same slot Case 3 gives
						' WorkSelPrStop, so while printing slot 0 shows the stop image.
						Select Case i - 1
							Case WorkSelPrint
								If flag = 3 Then
                                    '印刷中_印刷停止
                                    .Image = My.Resources.Resources.PrintStop2
                                Else
                                    .Image = My.Resources.Resources.PrintHH2
								End If
								
							Case WorkSelPrRsv
								.Image = My.Resources.Resources.PrintRsv
							Case WorkSelCrct
								.Image = My.Resources.Resources.Content2
                            Case WorkSelLblRgst
                                .Image = My.Resources.Resources.OpenPH
                            Case WorkSelNewLbl
                                .Image = My.Resources.Resources.NewDocument2
                            Case WorkSelLblSave
                                .Image = My.Resources.Resources.SaveHH2
                        End Select

                        BtnWd = .Width
                        BtnHt = .Height

                        .AutoSize = False
                        .Width = BtnWd
                        .Height = BtnHt - 1
                        TlbPnlWd += .Margin.Right + .Width
                        .Visible = True
                    Else
                        .Visible = False
                    End If
                End With
            Next

            ' The tool strip carries the work message in TlbLbl, so the form's own label and
            ' picInfo are hidden.
            With TlbLbl
                .Text = lblWork.Text
                .Image = My.Resources.Resources.Infomation16
                .ImageScaling = ToolStripItemImageScaling.None
                TlbPnlWd += .Width
                lblWork.Visible = False
                picInfo.Visible = False
            End With

        End If
		
		'*FORMサイズのセット
		If Me.WindowState = FormWindowState.Normal Then
			
			'メニュー起動時
			If ToFlag <> 0 Then
				
				IT.FormWidth = Me.Width
				IT.FormHeight = Me.Height
			Else
				
				Me.Width = IT.FormWidth
				Me.Height = IT.FormHeight
				If Me.Width > Screen.PrimaryScreen.Bounds.Width Then
					Me.Width = Screen.PrimaryScreen.Bounds.Width
				End If
				
				If Me.Height > Screen.PrimaryScreen.Bounds.Height Then
					Me.Height = Screen.PrimaryScreen.Bounds.Height
				End If
			End If
		End If
		
		'--画面サイズ変更------------------------------------
		WdthTtl = Me.Width - (margin * 2) - WinFrameWidth * 2
		WdthTtl = WdthTtl - 1
		slv = Me.Height - WinTitleHeight - WinMenuHeight - WinFrameWidth - SbarHeight - 81
		
		' The 20-pixel vertical ruler and 18-pixel horizontal ruler take their share so ruler plus
		' preview fills WdthTtl across and slv down; picSclDummy fills the 20 by 18 corner where
		' they meet.
		picSclH.Width = WdthTtl - 20
		picSclH.Height = 18
		picSclV.Width = 20
		picSclV.Height = slv - 18
		picSclDummy.Width = 20
		picSclDummy.Height = 18
		
		picPreView.Width = WdthTtl - 20
		picPreView.Height = slv - 18
		picPreView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		
		With picLabel
			.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
			.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
			ToolTip1.SetToolTip(picLabel, "Ｗｸﾘｯｸか右ｸﾘｯｸで 登録・訂正")
		End With
		
		' Must run before the undo/redo sizing below, which reads the picStat height of 37 set
		' there.
		StatusBoxSet(WdthTtl, 20)
		
		LMx = 20
		
		SetDefaultButton(cmdUndo, 1, -2, -2)
		ToolTip1.SetToolTip(cmdUndo, "元に戻す(Ctrl+Z)")
		' Undo and redo stack to exactly the status box height: with 37, undo gets 37\2+1 = 19 and
		' redo 18, and redo starts disabled.
		With cmdUndo
			.Width = LMx - 1
			.Height = picStat.Height \ 2 + 1
			.Text = ""
            .Image = My.Resources.Resources.Undo2
			.FlatAppearance.MouseOverBackColor = Color.White
		End With
		SetDefaultButton(cmdRedo, 1, -2, -2)
		ToolTip1.SetToolTip(cmdRedo, "やり直し")
		With cmdRedo
			.Width = LMx - 1
			.Height = picStat.Height - cmdUndo.Height
			.Text = ""
            .Image = My.Resources.Resources.Redo2
			.Enabled = False
			.FlatAppearance.MouseOverBackColor = Color.White
		End With
		
		
		'ピクチャズーム画像
		If ZoomMode = 1 Then
			
			udZoom.Visible = False
			picZoomImage.Visible = False
			
			
			With lblZoom
				.Top = 2
				.Text = LeftAsc(GetZoomPct(LabelRatio), 4)
				.AutoSize = False
				.Width = 30
				.TextAlign = ContentAlignment.BottomCenter
                .Image = My.Resources.Resources.ZoomHH2
				.Height = 30
                .ImageAlign = ContentAlignment.TopCenter
				.Parent = pnlUpFrame
				.BackColor = Color.Transparent
				' sft holds the label's right edge; the button-row layout below overwrites it with
				' picTool's.
				sft = .Right
			End With
			
			With trbZoom
				.Visible = True
				.AutoSize = False
				.Size = New System.Drawing.Size(60, 24)
				.TickStyle = TickStyle.BottomRight
				.Top = Mrgn1 + 2
				.Maximum = 30
				.Minimum = 0
				.TickFrequency = 5
				.SmallChange = 1
				.LargeChange = 5
				.Value = GetZoomValue(LabelRatio)
				
				NoZoomF = True
				NoZoomF = False
				
				ToolTip1.SetToolTip(trbZoom, "イメージ表示を拡大・縮小します")
				.Parent = pnlUpFrame
			End With
			
		Else
			trbZoom.Visible = False
			picZoomImage.Visible = False
			With lblZoom
				.Top = 11
				.Left = Mrgn1
				.Text = "表示" & vbCrLf & "倍率"
			End With
			With udZoom
				.Visible = True
				.Top = 11
				.Left = lblZoom.Left + lblZoom.Width + Mrgn1
                .Increment = 0.1
                .DecimalPlaces = 1
				.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
				.AutoSize = False
				.Width = 70
				.Height = 40
				.Margin = New Padding(TssLabelQ, 3, 3, 3)
				
				' NoZoomF is True only while Value is assigned, which is when the up-down box
				' raises ValueChanged.
				NoZoomF = True
				.Value = LabelRatio
				NoZoomF = False
				ToolTip1.SetToolTip(udZoom, "ラベルイメージ表示を拡大・縮小します")
			End With
			
		End If
		
		
		'-- 3
		With fraZoom
			
			' fraZoom is shown only in up-down mode, sized to enclose udZoom with margins, and
			' brought to front either way.
			If ZoomMode = 1 Then
				.Visible = False
			Else
				.Visible = True
				.FlatStyle = System.Windows.Forms.FlatStyle.Flat
				.Text = ""
				.Height = udZoom.Height + 11 + Mrgn1
				.Width = udZoom.Right + Mrgn1 * 2
			End If
			.BringToFront()
		End With
		
		
		'*各コントロールのセット
		'アップツールバーボタンありの時
		LabelTop = 0
		If BtnSetFlag = True Then
			With picTool
                .Top = LabelTop + TssLabelQ
				LabelTop = picTool.Bottom + 0
                .Left = margin '*
				sft = .Right
			End With
			
		ElseIf TlbSetFlag = True Then 'ツールバー
			
			'ツールバー上にかぶせられるコントロール
			tlsSel.SendToBack()
			' The zoom panel covers the right end of the tool strip, one pixel shorter, right edge
			' at the client width minus margins; the strip goes to the back so the panel stays
			' visible, and the trackbar and zoom label are placed side by side within its width.
			With pnlUpFrame
				.Height = tlsSel.Height - 1
				.Width = trbZoom.Width + lblZoom.Width
				.Left = Me.Width - WinFrameWidth * 2 - margin * 2 - .Width
				.Top = tlsSel.Top
				LabelTop = .Bottom + 0
				.BringToFront()
			End With
			
			'*ズーム倍率指示コントロールのセットはFormサイズ変更前
			With trbZoom
				.Left = 0
			End With
			With lblZoom
				.Left = trbZoom.Right
			End With
			
		End If
		
		'--ボタン、フォルダを配置する下線
		'ピクチャーボックス下にコントロールを配置するライン
		If BtnSetFlag = True Then
			picInfo.Visible = False
			With lblWork
				' LabelTop is now picTool's bottom, so lblWork sits 7 pixels below picTool's top,
				' to its right.
				.Top = LabelTop - picTool.Height + 7
				.Left = sft + TssLabelQ - 5
			End With
			
			With fraZoom
				' fraZoom ends 2 pixels above LabelTop, right-aligned with the preview's right
				' edge at margin + WdthTtl.
				.Top = LabelTop - .Height - 0 - 2
				.Left = margin + WdthTtl - .Width
			End With
		Else
			If TlbSetFlag = True Then
			End If
		End If
		
		
		'下部 20
		picStat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		' Undo and redo form a 20-wide column at the left with picStat beside them, so picStat's
		' width of WdthTtl - 20 ends flush with the preview.
		cmdUndo.Left = margin + 1
		cmdUndo.Top = LabelTop
		cmdRedo.Left = margin + 1
		cmdRedo.Top = LabelTop + cmdUndo.Height
		picStat.Left = cmdUndo.Left + cmdUndo.Width
		picStat.Top = LabelTop
		LabelTop = LabelTop + picStat.Height
		
		' The corner piece and horizontal ruler share a top under the status box, the vertical
		' ruler starts 18 lower, and the preview sits right of one and below the other.
		picSclDummy.Top = LabelTop
		picSclDummy.Left = margin
		picSclH.Top = LabelTop
		picSclH.Left = margin + 20
		picSclV.Top = picSclH.Top + 18
		picSclV.Left = margin
		picPreView.Top = picSclH.Top + picSclH.Height
		picPreView.Left = picSclV.Left + picSclV.Width
		LabelTop = picPreView.Top + picPreView.Height
		
		
		' cmdFldALL covers the ruler corner, aligned with the undo column.
		With cmdFldALL
			
			SetDefaultButton(cmdFldALL, 0, -2, -2)
			.Top = picSclH.Top + 0
			.Left = cmdRedo.Left
			.Height = 20
			.Width = 21
		End With
		
		MyGrad = New Gradient(Color205.ButtonGradBegin, Color205.ButtonGradEnd, 1, False)
		SetGradientButton(cmdFldALL, MyGrad)
		
		glv = margin + WdthTtl + margin
		'*フォームサイズ変更
		
		
		If Me.WindowState = FormWindowState.Normal Then
		End If
		
		' Position is restored only when ToFlag is 0; a stored coordinate of 0 or beyond the
		' primary screen recentres the form, which can run CenterForm twice.
		If ToFlag = 0 AndAlso Me.WindowState = FormWindowState.Normal Then
			
			Me.Left = IT.FormPosX(0)
			If Me.Left = 0 Or Me.Left > Screen.PrimaryScreen.Bounds.Width Then
				Call CenterForm(Me)
			End If
			
			Me.Top = IT.FormPosY(0)
			If Me.Top = 0 Or Me.Top > Screen.PrimaryScreen.Bounds.Height Then
				Call CenterForm(Me)
			End If
		End If
		
		Call StatusBarSet()
		
		noResizeFlag = False
		
		'*スクロールバーのセット
		If ToFlag = 1 Or Me.WindowState = FormWindowState.Maximized Then
			Call LabelScrlSet()
		End If
		Me.BringToFront()

        ' With the position cleared, the next CsrLineOn only records a position without drawing.
        csrX = 0
        csrY = 0
    End Sub

	
	''' <summary>
	''' Pwidth is the total width, shortened by SclVWidth. cmdStat goes at the left and fraStat2
	''' fills the rest, with five title/value label columns spread across fraStat2.
	''' </summary>
	Private Sub StatusBoxSet(ByVal Pwidth As Single, ByVal SclVWidth As Short)
		
        Dim Ls, T1, t2, t3 As Single
        Dim t4, t5 As Object
        Dim t6 As Single
        Dim bClr1, bClr2, bClr3, bClr4 As Integer
        Dim SclW As Short

        SclW = SclVWidth
		'ボタンオブジェクト
		Dim btn As Button
		Dim MyGrad As Gradient
		
		btn = cmdStat
		If TlbSetFlag = True Then
			
			' Tool-strip style gets an icon and short caption; the button-row style gets a
			' two-line text caption.
			SetDefaultButton(cmdStat, 2, -2, -2)
			btn.TextAlign = System.Drawing.ContentAlignment.TopLeft
			btn.ImageAlign = System.Drawing.ContentAlignment.BottomRight
            btn.Image = My.Resources.Resources.PropertiesS2
			btn.Text = "設定"
			
            ToolTip1.SetToolTip(cmdStat, "表示中のデータの印刷情報を変更します")
        Else
            SetDefaultButton(cmdStat, 0, -2, -2)
            btn.Text = "ラベル" & vbCrLf & "設　定"
            ToolTip1.SetToolTip(cmdStat, "表示中のラベル情報を変更します")
		End If
		
		
		MyGrad = New Gradient(Color205.ButtonGradBegin, Color205.ButtonGradEnd, 1, True)
		SetGradientButton(cmdStat, MyGrad)
		
		With btn
			.Top = 1
			.Left = 1
			.Width = 50
			.Height = 33
		End With
		
		With fraStat2
			.Top = 1
			.Left = cmdStat.Right + 1
			.Width = Pwidth - SclW - cmdStat.Width - 2 - 2
			.Height = 35
		End With
		
		With picStat
			.Width = Pwidth - SclW
			.Height = 37
			.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		End With
		
		' Columns: name at 10, size at Ls, then three more t2 apart with an extra 20 before the
		' fourth. With Pwidth 785, fraStat2 is 785 - 20 - 50 - 4 = 711 wide, Ls about 309.1 and t2
		' about 100.5, giving lefts 10, 309, 410, 530 and 631 as integer pixels.
		T1 = 10
		Ls = fraStat2.Width / 2.3
		t2 = (fraStat2.Width - Ls) / 4
		t3 = Ls + t2
		t4 = t3 + t2 + 20
		t5 = t4 + t2
		t6 = t2
		If t6 < 70 Then t6 = 70
		
		
		bClr1 = ColorOffset(Color205.DarkBack, 526344)
		
		' The title labels share one gradient running from an offset of the dark background colour
		' to a further offset of that start.
		Dim MyGrd As New Gradient(bClr1, ColorOffset(bClr1, -1579032), 1, True)
		
		
		With lblLblNameT
			.Top = 3
			.Left = T1
			Call SetGradientControl(lblLblNameT, MyGrd)
			.BringToFront()
		End With
		
		With lblLblName
			.Top = 14
			.Left = lblLblNameT.Left + 0
		End With
		lblGrpNameT.Visible = False
		lblGrpName.Visible = False
		
		With lblSizeT
			.Top = 3
			.Left = Ls
			.Text = "印刷面ｻｲｽﾞ"
			Call SetGradientControl(lblSizeT, MyGrd)
		End With
		With lblSize
			.Top = 18
			.Left = lblSizeT.Left + 0
		End With
		
		With lblPsizeT
			.Top = 3
			.Left = t3
			Call SetGradientControl(lblPsizeT, MyGrd)
		End With
		With lblPsize
			.Top = 18
			.Left = lblPsizeT.Left + 0
		End With
		
		With lblLayOutT
			.Top = 3
            .Left = t4
            Call SetGradientControl(lblLayOutT, MyGrd)
		End With
		With lblLayOut
			.Top = 18
            .Left = lblLayOutT.Left + 0
		End With
		
		With lblDrctT
			.Top = 3
            .Left = t5
            Call SetGradientControl(lblDrctT, MyGrd)
		End With
		With lblDrct
			.Top = 18
			.Left = lblDrctT.Left + 0
		End With
		
		lblFldQT.Visible = False
		lblFldQ.Visible = False
		
		
	End Sub
	
	
	
	'ラベル設定
	Public Sub SetLabelBox(ByRef LBL As System.Windows.Forms.Label, ByVal Wd As Single, ByVal Ht As Single, Optional ByVal Border As Integer = 0, Optional ByVal Align As Integer = 1)
		
		With LBL
			.AutoSize = False
			.Width = Wd
			.Height = Ht
			Select Case Border
				Case 0 '無
					.BorderStyle = System.Windows.Forms.BorderStyle.None
				Case 1 '実線
					.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
				Case 2
					.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
			End Select
			Select Case Align
				Case 0
					.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
				Case 1
					.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
				Case 2
					.TextAlign = System.Drawing.ContentAlignment.MiddleRight
			End Select
		End With
	End Sub
	
	
	
	''' <summary>
	''' Resyncs the visible zoom control to LabelRatio after the ratio changes elsewhere; returns no
	''' value.
	''' </summary>
	Private Function ZoomReOn()
		
		If ZoomMode = 1 Then '---------------------------------
			
			With lblZoom
				.Text = LeftAsc(GetZoomPct(LabelRatio), 4)
			End With
			
			With trbZoom
				.Value = GetZoomValue(LabelRatio)
			End With
			
		Else
			
			With udZoom
				NoZoomF = True
				.Value = LabelRatio
				NoZoomF = False
			End With
			
		End If
	End Function
	
	''' <summary>
	''' "0%" multiplies by 100, so 1.5 gives "150%".
	''' </summary>
	Private Function GetZoomPct(ByVal LabelRatio As Single) As String
		
		'*どちらもLabelを対象にしてる
        GetZoomPct = Format(LabelRatio, "0%")
		
	End Function
	
	
	
	''' <summary>
	''' Up to 2 each tick is 0.1 of ratio, above 2 it is 0.2, so 4.0 reaches the trackbar maximum of
	''' 30. Example: 0.5 gives 5; 3.5 gives 27.5, which the Short result rounds to the even 28.
	''' </summary>
	Private Function GetZoomValue(ByVal Ratio As Single) As Short
		'*1.0で10
		'*2.0で20
		'   3.0で25
		'   4.0で30
		If Ratio > 2 Then
			GetZoomValue = 20 + (Ratio - 2) * 5
		Else
			GetZoomValue = Ratio * 10
		End If
	End Function
	
	Public Sub WorkMsg(ByRef nm As Short)
	End Sub
	
	''' <summary>
	''' Calls FldScaleOn again at the stored csrX and csrY and clears the flag so CsrLineOn may draw
	''' again.
	''' </summary>
	Private Sub CsrLineOff()
		
		If CsrLineOnF = True Then
			Call FldScaleOn(picSclH, picSclV, csrX, csrY, CsrLineColor)
			CsrLineOnF = False
		End If
		
		
	End Sub
	
	
	''' <summary>
	''' Does nothing while lines are shown, so CsrLineOff must run between moves. Positions are made
	''' relative to the scroll, e.g. x 150 with hscPrv at 40 gives 110; when the stored position is
	''' 0,0 the call only records it.
	''' </summary>
	Private Sub CsrLineOn(ByRef x As Single, ByRef y As Single)
		
		If CsrLineOnF = True Then Exit Sub
		
		If csrX = 0 And csrY = 0 Then
			csrX = x - hscPrv.Value
			csrY = y - vscPrv.Value
			Exit Sub
		End If
		
		csrX = x - hscPrv.Value
		csrY = y - vscPrv.Value
		
		Call FldScaleOn(picSclH, picSclV, csrX, csrY, CsrLineColor)
		CsrLineOnF = True
		
	End Sub
	
	Public Sub CsrposOn(ByVal x As Single, ByVal y As Single, ByVal g As System.Drawing.Graphics)
		
		Dim str As String
		Dim sx, Sy As String
		Dim x0, y0 As Single
		
		'-- 現在のズーム倍率を１で割り返す
		x0 = x / LabelRatio
		y0 = y / LabelRatio
		
		'*単位をmmに
		x = PixelToMM_X(CInt(x0), g)
		y = PixelToMM_Y(CInt(y0), g)
		
		TssLabelCsrPos.Text = GetCsrPosString(x, y)
		
	End Sub
	
	
	''' <summary>
	''' "000.0" pads to three whole digits and one decimal, e.g. 12.34 becomes "012.3", and StrConv
	''' with vbWide turns it into full-width characters.
	''' </summary>
	Private Function GetCsrPosString(ByVal x As Single, ByVal y As Single) As String
		
		Dim sx, Sy As String
		
		sx = Format(x, "000.0")
		Sy = Format(y, "000.0")
		
		sx = StrConv(sx, vbWide)
		Sy = StrConv(Sy, vbWide)
		
		GetCsrPosString = " X=" & sx & " ： Y=" & Sy & " "
		
	End Function
	
End Class
