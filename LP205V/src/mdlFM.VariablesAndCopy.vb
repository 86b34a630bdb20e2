' Fills the barcode/QR settings dialog and the field-variable dialog from the working field
' tables, writes the variable dialog's result back, and keeps copy references consistent when a
' field is deleted. Everything works on the current field WkFldNm, which is 1-based, so arrays are
' read with WkFldNm - 1 inside WkFm and WkPRSN. SetVarBox prepares frmVar and calls SetVarFrame,
' which sets VarFlag. VarRgst must follow, because it shows the dialog and saves according to
' VarFlag. Copy expressions such as "3+4" or "3(4,2)+4" are parsed by ConvCopyData on save and
' renumbered through SrchCopyNm and DelCopyNm when FmFldDelete removes a field.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Partial Module mdlFM
	
	''' <summary>
	''' Loads the current field's settings into frmString. A positive BcType gives the
	''' one-dimensional barcode layout. Zero or less gives the QR layout, which reuses the same
	''' width, height and ratio controls with other meanings.
	''' </summary>
	Public Sub SetBcQr(ByRef BcType As Short)
		Dim FM As DrvPrStrct
		With frmString
			Dim w As Single
			Dim i, j As Short
			Dim wTips As String
			Dim OLDFSTFG As Boolean
			
			' FstDspF is forced True while the controls are filled and is restored to its earlier
			' value at the end.
			OLDFSTFG = FstDspF
			FstDspF = True
			FM = WkFm.FldDt(WkFldNm - 1)
			
			wTips = ""
			NowToolTip = .ToolTip1
			If BcType > 0 Then '一次
				
				.lblBarWidth.Text = "細ﾊﾞｰ巾(mm)"
				.lblBarHeight.Text = "ﾊﾞｰ高さ(mm)"
				' Types 1, 3 and 4 express the thick bar as a percentage correction; other types
				' use a thick/thin ratio, and cboBarRatio is filled to match.
				If BcType = 1 Or BcType = 4 Or BcType = 3 Then '太ﾊﾞｰ比%補正
					.lblBarRatio.Text = "太ﾊﾞｰ補正(%)"
					wTips = "太バーの巾を(％で)補正します"
				Else
					.lblBarRatio.Text = "太ﾊﾞｰ／細ﾊﾞｰ"
					wTips = "太バーと細バーの比率を([太ﾊﾞｰ]÷[細ﾊﾞｰ]の値で)指定します"
				End If
				ToolTipSetting(.lblBarRatio, wTips)
				ToolTipSetting(.cboBarRatio, wTips)
				
				wTips = "細バーの巾を(mm単位で)指定します"
				ToolTipSetting(.lblBarWidth, wTips)
				ToolTipSetting(.cboBarWidth, wTips)
				
				wTips = "バーコードの高さを(mm単位で)指定します"
				ToolTipSetting(.lblBarHeight, wTips)
				ToolTipSetting(.cboBarHeight, wTips)
				
				' Heights run 1.0–9.5 by 0.5, 10–30 by 1 and 35–80 by 5, which makes 49 items in
				' all.
				With .cboBarHeight
					.Items.Clear()
					w = 1
					Do 
						.Items.Add(Format(w, "0.0"))
						w = w + 0.5
					Loop While w <= 9.5
					
					w = 10
					Do 
						.Items.Add(Format(w, ""))
						w = w + 1
					Loop While w <= 30
					
					w = 35
					Do 
						.Items.Add(Format(w, ""))
						w = w + 5
					Loop While w <= 80
					
					' Selects the first height not below FM.BarHeight, so 12.3 selects 13. If none
					' qualifies, the loop leaves i at Count + 1, so i is clamped to the last item,
					' 80.
					For i = 1 To .Items.Count
						If CDbl(.Items(i - 1)) >= FM.BarHeight Then Exit For
					Next 
					If i > .Items.Count Then
						i = .Items.Count
					End If
					.SelectedIndex = i - 1
				End With
				
				With .cboBarRatio
					If BcType = 1 Or BcType = 4 Or BcType = 3 Then
						.Items.Clear()
						' Percent corrections run from 50 to 150 in steps of 5, and BlackRatio is
						' matched by the same first-not-below rule.
						For i = 50 To 150 Step 5
							.Items.Add(Format(i, "#"))
						Next 
						For j = 1 To .Items.Count
							If CInt(.Items(j - 1)) >= FM.BlackRatio Then Exit For
						Next 
						If j > .Items.Count Then
							j = .Items.Count
						End If
						.SelectedIndex = j - 1
					Else
						.Items.Clear()
						' Ratios run from 2.0 to 3.0 by 0.1 and are matched against FM.BarRatio by
						' the first-not-below rule.
						w = 2
						Do 
							.Items.Add(Format(w, "0.0"))
							w = w + 0.1
						Loop While w <= 3
						
						For j = 1 To .Items.Count
							If CDbl(.Items(j - 1)) >= FM.BarRatio Then Exit For
						Next 
						If j > .Items.Count Then
							j = .Items.Count
						End If
						.SelectedIndex = j - 1
					End If
				End With
				
				With .chkBcOcr
					' A zero Message or CheckChar value means the option is on, so each check box
					' shows the inverse of a non-zero flag.
					If FM.Message <> 0 Then
						.CheckState = System.Windows.Forms.CheckState.Unchecked
					Else
						.CheckState = System.Windows.Forms.CheckState.Checked
					End If
					.Visible = True
				End With
				
				With .chkBcCd
					If FM.CheckChar <> 0 Then
						.CheckState = System.Windows.Forms.CheckState.Unchecked
					Else
						.CheckState = System.Windows.Forms.CheckState.Checked
					End If
					.Visible = True
				End With
				
				.cmdBcXtra.Visible = True
				
				With .udOcrWidth
					.Text = Format(FM.CharWidth, "0.0")
				End With
				With .udOcrHeight
					.Text = Format(FM.CharHeight, "0.0")
				End With
				With .cboCdType
					Dim CdType As Integer
					CdType = FM.CheckPattern
					' A stored pattern outside the list falls back to the first item rather than
					' being given to SelectedIndex.
					If CdType < 0 Or CdType > .Items.Count - 1 Then CdType = 0
					.SelectedIndex = CdType
				End With
				With .cboStartChar
					Dim ScChar As String
					ScChar = FM.StartChar
					Dim sci As Integer
					' Start and stop characters are stored as letters and mapped to an index by
					' their offset from "a", so "c" selects item 2; anything outside the list
					' selects item 0.
					sci = Asc(ScChar) - Asc("a")
					If sci < 0 Or sci > .Items.Count - 1 Then sci = 0
					.SelectedIndex = sci
				End With
				With .cboStopChar
					Dim ScChar As String
					ScChar = FM.StopChar
					Dim sci As Integer
					sci = Asc(ScChar) - Asc("a")
					If sci < 0 Or sci > .Items.Count - 1 Then sci = 0
					.SelectedIndex = sci
				End With
			Else
				
				.lblBarWidth.Text = "バー巾(mm)"
				.lblBarHeight.Text = "ＱＲモデル"
				.lblBarRatio.Text = "誤り訂正ﾚﾍﾞﾙ"
				
				With .cboBarHeight
					.Items.Clear()
					.Items.Add(" 1 ")
					.Items.Add(" 2 ")
					' QR model 1 or 2 maps to index 0 or 1; a stored value of 0 or less gives a
					' negative index and is reset to the first item.
					.SelectedIndex = FM.QrModel - 1
					If .SelectedIndex < 0 Then .SelectedIndex = 0
				End With
				
				With .cboBarRatio
					.Items.Clear()
					w = 0
					Do 
						' Adds four error-correction entries, QrLevel(0) to QrLevel(3); FM.QrLevel
						' is then used directly as the 0-based index.
						.Items.Add(" " & QrLevel(w))
						w = w + 1
					Loop While w <= 3
					.SelectedIndex = FM.QrLevel
				End With
				
				wTips = "バーの巾を(mm単位で)選択します"
				ToolTipSetting(.lblBarWidth, wTips)
				ToolTipSetting(.cboBarWidth, wTips)
				
				wTips = "ＱＲモデルを選択します"
				ToolTipSetting(.lblBarHeight, wTips)
				ToolTipSetting(.cboBarHeight, wTips)
				
				wTips = "誤り訂正レベルを選択します"
				ToolTipSetting(.lblBarRatio, wTips)
				ToolTipSetting(.cboBarRatio, wTips)
				
				' The OCR, check-digit and extra-settings controls apply only to barcodes, so they
				' are hidden for QR.
				With .chkBcOcr
					.Visible = False
				End With
				
				With .chkBcCd
					.Visible = False
				End With
				
				.cmdBcXtra.Visible = False
			End If
			FstDspF = OLDFSTFG
		End With
	End Sub
	
	''' <summary>
	''' Fills a combo with bar widths 0.10–0.45 by 0.05, 0.5–2.0 by 0.1 and 2.5–5.0 by 0.5. It then
	''' selects the first width not below Element, or the last item when Element exceeds 5.
	''' </summary>
	Private Sub SetBcWidth(ByRef box As System.Windows.Forms.ComboBox, ByRef Element As Double)
		Dim w As Single
		Dim i As Short
		With box
			.Items.Clear()
			' The limits 0.46 and 2.05 sit just above the last wanted value so that Single
			' rounding in the repeated additions cannot drop 0.45 or 2.0.
			w = 0.1
			Do 
				.Items.Add(Format(w, "0.00"))
				w = w + 0.05
			Loop While w <= 0.46
			
			w = 0.5
			Do 
				.Items.Add(Format(w, "0.0"))
				w = w + 0.1
			Loop While w <= 2.05
			
			w = 2.5
			Do 
				.Items.Add(Format(w, "0.0"))
				w = w + 0.5
			Loop While w <= 5
			For i = 1 To .Items.Count
				If CDbl(.Items(i - 1)) >= Element Then Exit For
			Next 
			If i > .Items.Count Then
				i = .Items.Count
			End If
			.SelectedIndex = i - 1
		End With
	End Sub
	
	''' <summary>
	''' Prepares frmVar for the current field: its right edge goes at x and its top at y, it shows
	''' the initial text, and it opens the frame of the stored variable type, treating type 0 as 1.
	''' </summary>
	Public Sub SetVarBox(ByRef IniData As String, ByRef x As Integer, ByRef y As Integer)
		With frmVar
			Dim VarType As Short
			.VarBoxInit()
			' The field number is shown with full-width digits in the title.
			.Text = "ﾌｨｰﾙﾄﾞNo.=" & StrConv(Format(WkFldNm, ""), VbStrConv.Wide)
			.Top = y
			.Left = x - .Width
			.txtString.Text = IniData
			VarType = WkPRSN.VarType_Renamed(WkFldNm - 1)
			If VarType = 0 Then VarType = 1
			.lblVarName.Text = "変数名(" & Format(20, "") & "桁以内)を入力・選択"
			.lblVarCopy.Text = "コピー元のフィールドNo.(1～" & Format(WkFm.fldQ, "") & ")を入力" & vbNewLine & " (入力例)   3  ,  3+4  ,  3(4,2)+4"
			' SetVarFrame assigns VarFlag, so it must run before the matching option button is
			' checked.
			SetVarFrame(VarType)
			.optVar(VarFlag - 1).Checked = True
		End With
	End Sub
	
	''' <summary>
	''' Enables only the frame numbered flag among the four and loads that type's stored data. The
	''' date and variable-name lists are filled only while empty, so their stored selection is
	''' applied only the first time.
	''' </summary>
	Public Sub SetVarFrame(ByRef flag As Short)
		With frmVar
			Dim i, nm As Short
			Dim wS, wStr As String
			Dim SN As SnStrct
			
			VarFlag = flag
			With frmVar
				For i = 1 To 4
					If i = VarFlag Then
						.fraVar(i - 1).Enabled = True
					Else
						.fraVar(i - 1).Enabled = False
					End If
				Next 
				Select Case VarFlag
					Case 1 ''連番
						SN = WkPRSN.SnData(WkFldNm - 1)
						.txtSN(0).Text = Format(SN.SnStartPos, "")
						.txtSN(1).Text = Format(SN.SnSp, "")
						.txtSN(2).Text = Format(SN.SnMin, "")
						.txtSN(3).Text = Format(SN.SnMax, "")
						.txtSN(4).Text = Format(SN.SnStep, "")
						.txtSN(5).Text = Format(SN.SnRepeat, "")
						.txtString.Enabled = True
						.VarFocusNm = 1
						
					Case 2 ''コピー
						wS = WkPRSN.PrDt(WkFldNm - 1)
						.txtVarCopy.Text = WkPRSN.VarDt(WkFldNm - 1)
						.txtString.Enabled = False
						.VarFocusNm = 7
						
					Case 3 ''和暦
						If .cboVarDate.Items.Count = 0 Then
							For i = 1 To VarDateQ
								.cboVarDate.Items.Add(VarDateName(i))
							Next 
							wStr = WkPRSN.VarDt(WkFldNm - 1)
							.txtString.Text = ConvVarDate(wStr)
							' VarDt holds the 1-based date-format number written by VarRgst, so a
							' stored 1 selects index 0.
							.cboVarDate.SelectedIndex = CInt(Val(wStr) - 1)
						End If
						.txtString.Enabled = False
						.VarFocusNm = 8
					Case 4 ''変数
						If .cboVarName.Items.Count = 0 Then
							' The text in txtString is saved and put back around SetCboVarName, so
							' the field's current text survives while the list is built.
							wS = .txtString.Text
							wStr = WkPRSN.VarDt(WkFldNm - 1)
							nm = SetCboVarName(wStr)
							.txtString.Text = wS
						End If
						.txtString.Enabled = True
						.VarFocusNm = 9
					Case Else
						.txtString.Enabled = False
						.VarFocusNm = -1
				End Select
			End With
		End With
	End Sub
	
	''' <summary>
	''' Shows frmVar modally, again and again, until the input for the chosen type passes its check
	''' or the dialog is cancelled (VarSelNm &lt; 0). It then stores the result for the current
	''' field.
	''' </summary>
	Public Function VarRgst(ByRef IniData As String) As Short
		With frmVar
			Dim wStrN As String
			Dim NextF As Boolean
			Dim VarType, nm As Short
			
			wStrN = ""
			With frmVar
				Do 
					NextF = False
					' VarSelNm is reset before each showing, so a negative value can only come
					' from the latest showing.
					.VarSelNm = 0
					Beep()
					.ShowDialog()
					If .VarSelNm < 0 Then Exit Do
					Select Case VarFlag
						Case 1 ''連番
							wStrN = RTrim(.txtString.Text)
							' On failure, the VarType value that CheckSnData gives back becomes
							' the focus target and the dialog is shown again.
							nm = CheckSnData(wStrN, VarType, frmVar)
							If nm <> 0 Then
								.VarFocusNm = VarType
								NextF = True
							Else
								With WkPRSN.SnData(WkFldNm - 1)
									.SnStartPos = CShort(frmVar.txtSN(0).Text)
									.SnSp = CShort(frmVar.txtSN(1).Text)
									.SnMin = CInt(frmVar.txtSN(2).Text)
									.SnMax = CInt(frmVar.txtSN(3).Text)
									.SnStep = CInt(frmVar.txtSN(4).Text)
									.SnRepeat = CShort(frmVar.txtSN(5).Text)
								End With
								WkPRSN.PrDt(WkFldNm - 1) = wStrN
								IniData = wStrN
								WkPRSN.VarType_Renamed(WkFldNm - 1) = VarFlag
							End If
						Case 2 ''コピー
							' The composed copy text comes back in wStrN, while the raw expression
							' is kept in VarDt so it can be renumbered later.
							nm = CheckCopyData(WkFm.fldQ, WkFldNm, WkPRSN.RealDt, RTrim(.txtVarCopy.Text), wStrN)
							If nm <> 0 Then
								NextF = True
							Else
								WkPRSN.PrDt(WkFldNm - 1) = wStrN
								WkPRSN.VarDt(WkFldNm - 1) = RTrim(.txtVarCopy.Text)
								IniData = wStrN
								WkPRSN.VarType_Renamed(WkFldNm - 1) = VarFlag
							End If
						Case 3 ''和暦
							' The date choice is stored as a 1-based number, the inverse of how
							' SetVarFrame reads it.
							WkPRSN.VarDt(WkFldNm - 1) = Format(.cboVarDate.SelectedIndex + 1, "")
							wStrN = RTrim(.txtString.Text)
							WkPRSN.PrDt(WkFldNm - 1) = wStrN
							IniData = wStrN
							WkPRSN.VarType_Renamed(WkFldNm - 1) = VarFlag
						Case 4 ''変数
							nm = ModifyCboVarName()
							' A blank variable name is treated as cancelling the dialog.
							If nm < 0 Then
								.VarSelNm = -1
								Exit Do
							End If
							WkPRSN.VarDt(WkFldNm - 1) = RTrim(.cboVarName.Text)
							wStrN = RTrim(.txtString.Text)
							WkPRSN.PrDt(WkFldNm - 1) = wStrN
							IniData = wStrN
							WkPRSN.VarType_Renamed(WkFldNm - 1) = VarFlag
					End Select
				Loop While NextF
				.Close()
				' On cancel, FmChngF is cleared and the stored type is returned unchanged;
				' otherwise FmChngF is set and the new type is returned.
				If .VarSelNm < 0 Then
					FmChngF = False
					VarRgst = WkPRSN.VarType_Renamed(WkFldNm - 1)
				Else
					FmChngF = True
					VarRgst = VarFlag
				End If
			End With
		End With
	End Function
	
	''' <summary>
	''' Returns -1 for a blank name and the 1-based list position of an existing name. It returns 0
	''' when the user declines to register a new name, or VarNameQ after a new name is added to the
	''' combo, the VarName table and VarNameFile.
	''' </summary>
	Private Function ModifyCboVarName() As Short
		With frmVar.cboVarName
			Dim j, nm As Short
			Dim w As String
			Dim ANSER As Short
			nm = 0
			
			If RTrim(.Text) = "" Then
				nm = -1
			Else
				nm = SrchTable(frmVar.cboVarName, .Text)
				If nm < 0 Then
					w = "[" & RTrim(.Text) & "]を変数一覧に登録しますか？"
					' Lets pending window messages run before the yes/no box opens.
					System.Windows.Forms.Application.DoEvents()
					ANSER = frmMSG.MsgYesNo(w, "変数一覧", frmMSG, 0, 0, 0)
					If ANSER <> 0 Then
						nm = 0
					Else
						.Items.Add(RTrim(.Text))
						j = TblAdd2(VarNameQ, VarName, RTrim(.Text), RTrim(frmVar.txtString.Text))
						j = MxWrite(VarNameFile, 2, VarNameQ, VarName)
						Beep()
						nm = VarNameQ
					End If
				Else
					nm = nm + 1
				End If
			End If
			ModifyCboVarName = nm
		End With
	End Function
	
	
	''' <summary>
	''' Turns ConvCopyData's codes 1–4 into an error box and a result of -1; a result of 0 means
	''' RetDt holds the composed text.
	''' </summary>
	Private Function CheckCopyData(ByRef fldQ As Short, ByRef FldNm As Short, ByRef RealDt() As String, ByRef InDt As String, ByRef RetDt As String) As Short
		Dim wMsg As String
		Dim ret As Short
		
		wMsg = ""
		ret = ConvCopyData(fldQ, FldNm, RealDt, InDt, RetDt)
		If ret <> 0 Then
			Select Case ret
				Case 1
					wMsg = "コピー元のﾌｨｰﾙﾄﾞNo.に、登録中のﾌｨｰﾙﾄﾞNo.は指定できません。"
				Case 2
					wMsg = "コピー元のﾌｨｰﾙﾄﾞNo.に、存在しないﾌｨｰﾙﾄﾞNo.が指定されています。"
				Case 3
					wMsg = "カッコに関わる構文が正しくありません。"
				Case 4
					wMsg = "入力内容が異常です。"
			End Select
			MsgBox(wMsg, MsgBoxStyle.Critical, "コピー項目指定のエラー")
			CheckCopyData = -1
		Else
			CheckCopyData = 0
		End If
	End Function
	
	''' <summary>
	''' Parses terms joined by "+", each a field number with an optional "(start,length)", and
	''' appends each field's RealDt text, or that substring, to RetDt. Returns 1 if a term names
	''' FldNm itself, 2 for a number outside 1..fldQ, 3 for bad parentheses and 4 on any runtime
	''' error; processing stops at the first failing term.
	''' </summary>
	Public Function ConvCopyData(ByRef fldQ As Short, ByRef FldNm As Short, ByRef RealDt() As String, ByRef InDt As String, ByRef RetDt As String) As Short
		Dim wWk() As String
		Dim w As String
		Dim wNm, i, j As Short
		Dim p1, p2 As Short
		On Error GoTo ErrorHandler
		
		wWk = New String() {}
		w = RTrim(InDt)
		i = 1
		' Splitting "3+4" gives "3" and "4". A "+" that is missing, or sits in first position,
		' ends the split, and the rest becomes one term.
		Do 
			ReDim Preserve wWk(i - 1)
			p1 = InStr(w, "+")
			If p1 < 2 Then
				wWk(i - 1) = Trim(w)
				Exit Do
			End If
			wWk(i - 1) = Trim(Left(w, p1 - 1))
			i = i + 1
			w = Mid(w, p1 + 1)
		Loop 
		wNm = i
		
		RetDt = ""
		ConvCopyData = 0
		For i = 1 To wNm
			p1 = InStr(wWk(i - 1), "(")
			If p1 < 2 Then
				j = CShort(Val(wWk(i - 1)))
				If j = FldNm Then
					ConvCopyData = 1
				ElseIf j < 1 Or j > fldQ Then 
					ConvCopyData = 2
				Else
					RetDt = RetDt & RealDt(j - 1)
				End If
			Else
				' ")" is searched from p1+4, so at least three characters such as "4,2" must sit
				' between the parentheses; otherwise the result is code 3.
				p2 = InStr(p1 + 4, wWk(i - 1), ")")
				If p2 < p1 + 4 Then
					ConvCopyData = 3
				Else
					j = Val(Left(wWk(i - 1), p1 - 1))
					w = Trim(Mid(wWk(i - 1), p1 + 1, CShort(p2 - p1) - 1))
					p1 = InStr(w, ",")
					If j = FldNm Then
						ConvCopyData = 1
					ElseIf j < 1 Or j > fldQ Then 
						ConvCopyData = 2
					ElseIf p1 < 2 Then
						ConvCopyData = 3
					Else
						' For example, "3(4,2)" with field 3 holding "ABCDEFG" appends "DE". A
						' start below 1 makes Mid raise, which is reported as code 4.
						RetDt = RetDt & Mid(RealDt(j - 1), CInt(Val(Left(w, p1 - 1))), CInt(Val(Mid(w, p1 + 1))))
					End If
				End If
			End If
			If ConvCopyData <> 0 Then Exit For
		Next 
		Exit Function
ErrorHandler: 
		ConvCopyData = 4
	End Function
	
	''' <summary>
	''' Rewrites InDt in place, lowering by one every term's field number that is at least SrchNm.
	''' Each new number is padded with spaces to the old width, so later term positions stay valid
	''' during the scan. It always returns 0.
	''' </summary>
	Private Function DelCopyNm(ByRef SrchNm As Short, ByRef InDt As String) As Short
		Dim i, p1, p2, p3, px, nm As Short
		Dim w As String
		
		px = Len(InDt)
		i = 1
		Do 
			p1 = InStr(i + 1, InDt, "+")
			If p1 = 0 Then
				p1 = px + 1
			End If
			' p2 marks the end of the number: either the "(" within the term or the next "+". For
			' example, SrchNm 5 turns "3+10(2,1)" into "3+9 (2,1)".
			p2 = InStr(Mid(InDt, i + 1, p1 - i), "(")
			If p2 = 0 Then
				p2 = p1
			Else
				p2 = p2 + i
			End If
			w = RTrim(Mid(InDt, i, p2 - i))
			p3 = CShort(Val(w))
			nm = Len(w)
			If nm < 1 Then Exit Do
			If p3 >= SrchNm Then
				Mid(InDt, i, nm) = Left(Format((p3 - 1), "") & Space(nm), nm)
			End If
			i = p1 + 1
		Loop While i <= px
		DelCopyNm = 0
	End Function
	
	''' <summary>
	''' Returns 1 if any term refers to field SrchNm, otherwise 2 if some term refers to a higher
	''' field, otherwise 0.
	''' </summary>
	Private Function SrchCopyNm(ByRef SrchNm As Short, ByRef InDt As String) As Short
		Dim i, p1, nm As Short
		Dim w As String
		Dim wTbl() As String
		
		wTbl = New String() {}
		w = RTrim(InDt)
		i = 1
		Do 
			' Terms are stored from index 1, so slot 0 stays unused.
			ReDim Preserve wTbl(i)
			p1 = InStr(w, "+")
			If p1 < 2 Then
				wTbl(i) = Trim(w)
				Exit Do
			End If
			wTbl(i) = Trim(Left(w, p1 - 1))
			i = i + 1
			w = Mid(w, p1 + 1)
		Loop 
		nm = i
		SrchCopyNm = 0
		For i = 1 To nm
			p1 = InStr(wTbl(i), "(")
			If p1 < 2 Then
				w = wTbl(i)
			Else
				w = Left(wTbl(i), p1 - 1)
			End If
			If Val(w) = SrchNm Then
				SrchCopyNm = 1
				Exit For
			ElseIf Val(w) > SrchNm Then 
				SrchCopyNm = 2
			End If
		Next 
	End Function
	
	
	''' <summary>
	''' Removes field DelNm (1-based) from both FM and PRSN.
	''' </summary>
	Private Sub FmFldDelete(ByRef FM As FmDvStrct, ByRef PRSN As PrSnStrct, ByRef DelNm As Short)
		Dim i, NmQ, j, k As Short
		NmQ = FM.fldQ
		
		If DelNm < 1 Then Exit Sub
		For i = 1 To NmQ
			j = i - 1
			If i = DelNm Then
			Else
				' Copy fields that used the deleted field lose their copy type and fall back to
				' their RealDt text. Those referring only to later fields are renumbered down by
				' one. This uses the old numbering, so it must run before the arrays shift.
				If PRSN.VarType_Renamed(j) = 2 Then
					k = SrchCopyNm(DelNm, PRSN.VarDt(j))
					If k = 1 Then
						PRSN.VarType_Renamed(j) = 0
						PRSN.PrDt(j) = PRSN.RealDt(j)
					ElseIf k = 2 Then 
						' When the last field is deleted, no higher field exists to renumber.
						If DelNm < NmQ Then
							k = DelCopyNm(DelNm + 1, PRSN.VarDt(j))
						End If
					End If
				End If
			End If
		Next 
		' Shifts every entry after DelNm down one slot; the final slot keeps its old contents, and
		' only fldQ shrinks.
		For i = DelNm To NmQ - 1
			j = i - 1
			PRSN.PrDt(j) = PRSN.PrDt(j + 1)
			PRSN.RealDt(j) = PRSN.RealDt(j + 1)
			PRSN.VarType_Renamed(j) = PRSN.VarType_Renamed(j + 1)
			PRSN.SnData(j) = PRSN.SnData(j + 1)
			PRSN.VarDt(j) = PRSN.VarDt(j + 1)
		Next 
		For i = DelNm To NmQ - 1
			j = i - 1
			FM.FldDt(j) = FM.FldDt(j + 1)
		Next 
		FM.fldQ = FM.fldQ - 1
	End Sub
	
	''' <summary>
	''' Removes the 1-based entry nm from DspFld by shifting later entries down, then decrements
	''' DspFldQ.
	''' </summary>
	Private Sub DspFldDelete(ByRef nm As Short)
		Dim i As Short
		For i = nm To DspFldQ - 1
			DspFld(i - 1) = DspFld(i)
		Next 
		DspFldQ = DspFldQ - 1
	End Sub
End Module
