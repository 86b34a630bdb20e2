' Keeps the working label layout (WkFm) and its print data (WkPRSN) in step with the preview. It
' also keeps an undo/redo history of both structures and validates and encodes serial-number
' settings. For each field it works out the text that is actually printed. A variable field stores
' its PrDt as Chr(22) followed by "~"-separated parts: SetSnData and SetVarData build that string,
' and GetVarData reads it back. GetRealPrDt fills RealDt, and PreViewOn draws from it. Field
' positions are stored in millimetres and drawn at the zoom set in PicZoom.
Option Strict Off
Option Explicit On

Partial Module mdlFM

	''' <summary>
	''' Order matters here: the zoom must be set before DrvPrintSheet draws from WkPRSN.RealDt, so
	''' RealDt should already be filled by GetRealPrDt. The return code is not checked. VarStrFldF
	''' is rebuilt after every redraw.
	''' </summary>
	Public Sub PreViewOn(ByRef ratio As Single)
		Dim ret As Short
		Call BackImageOn() '各フォームを設定に応じた 背景,文字色で表示
		Call mdlDvPr.SetPreView(frmMain.picLabel) 'ラベル設定をGr-PrLabelにセットするとともに，プレビュー用の印刷可能範囲枠を描画
		mdlDvPr.PicZoom = ratio
		ret = mdlDvPr.DrvPrintSheet(go_picLabel, WkFm, WkPRSN.RealDt)
		frmMain.picLabel.Refresh()
		Call mdlDvPr.ReSetPreView() '前景色を戻す
		Call VarStrFrameOn() '変数文字フィールドフラグ(変数日付以外の可変変数(０または１のとき)
	End Sub

	''' <summary>
	''' FldNm is 1-based. If a displayed field's centre lies outside picLabel, the field is moved so
	''' that its centre sits 2 pixels inside that edge. The new pixel position is then unzoomed,
	''' converted to millimetres in WkFm, and the preview is redrawn.
	''' </summary>
	Public Sub ReMoveFldPos(ByVal FldNm As Integer)
		On Error GoTo Error_Renamed
		Dim go_picLabel As Graphics
		Dim PosChange As Boolean
		Dim x, y As Single

        With mdlDvPr.DspFld(FldNm - 1)
            x = .x
            y = .y
            ' Example: with x = -50 and width = 40, the centre is at -30, so x becomes -18 and the
            ' centre lands at 2.
            If .x + .width / 2 < 0 Then
                x = .width / 2 * -1 + 2
                PosChange = True
            End If
            If .x + .width / 2 > frmMain.picLabel.Width Then
                x = frmMain.picLabel.Width - .width / 2 - 2
                PosChange = True
            End If
            If .y + .height / 2 < 0 Then
                y = .height / 2 * -1 + 2
                PosChange = True
            End If
            If .y + .height / 2 > frmMain.picLabel.Height Then
                y = frmMain.picLabel.Height - .height / 2 - 2
                PosChange = True
            End If
        End With

        ' A field already on the label causes no write and no redraw.
        If PosChange = False Then Exit Sub
        '
        go_picLabel = mdlMain.go_picLabel
        ' When PicZoom is 0 or less, the pixel values are converted without being unzoomed.
        If mdlDvPr.PicZoom > 0 Then
            x /= mdlDvPr.PicZoom
            y /= mdlDvPr.PicZoom
        End If
        WkFm.FldDt(FldNm - 1).x = BaseLib205.PixelToMM_X(x, go_picLabel)
        WkFm.FldDt(FldNm - 1).y = BaseLib205.PixelToMM_Y(y, go_picLabel)
        Call frmMain.LabelPreView()  'プレビュー更新
        Exit Sub
' Any runtime error simply continues with the statement after the one that failed.
Error_Renamed:
        Resume Next
    End Sub

	''' <summary>
	''' Sets one flag per field: 1 when its variable type is nonzero and 0 when it is plain text.
	''' Only indexes 0 to fldQ-1 are written.
	''' </summary>
	Public Sub VarStrFrameOn()
		Dim i As Short
		ReDim VarStrFldF(WkFm.fldQ)
		For i = 1 To WkFm.fldQ
			If WkPRSN.VarType_Renamed(i - 1) <> 0 Then
				VarStrFldF(i - 1) = 1
			Else
				VarStrFldF(i - 1) = 0
			End If
		Next 
	End Sub

	''' <summary>
	''' ChangeFmPr assigns the working pair to the caller's variables, and ChangeFmPr2 below does
	''' the reverse.
	''' </summary>
	Public Sub ChangeFmPr(ByRef FMDV As mdlDvPr.FmDvStrct, ByRef PRSN As PrSnStrct)
		FMDV = WkFm
		PRSN = WkPRSN
	End Sub

	Public Sub ChangeFmPr2(ByRef FMDV As mdlDvPr.FmDvStrct, ByRef PRSN As PrSnStrct)
		WkFm = FMDV
		WkPRSN = PRSN
	End Sub

	''' <summary>
	''' Flag 1 records WkFm/WkPRSN into slot FmUndoPos-1 and drops any redo slots beyond it. Flag -1
	''' undoes: it saves the current state into slot FmUndoPos, loads slot FmUndoPos-1 and steps
	''' back. Flag 2 redoes by loading slot FmUndoPos+1. Flag 0 empties the history. Trace: record
	''' gives Q=1, Pos=1, slot0=S0; after an edit, undo saves S1 into slot1 (Q=2) and loads S0
	''' (Pos=0); redo then loads slot1.
	''' </summary>
	Public Sub UndoFM(Optional ByVal flag As Short = 0)
		Dim i As Short
		Select Case flag
			Case 1
				FmUndoQ = FmUndoPos
				' At MaxFmUndoQ entries the oldest is shifted out and the top slot is reused, so the
				' history never grows past MaxFmUndoQ.
				If FmUndoQ >= MaxFmUndoQ Then
					For i = 1 To MaxFmUndoQ - 1
						WkFmUndo(i - 1) = WkFmUndo(i)
						WkPRSNUndo(i - 1) = WkPRSNUndo(i)
					Next 
					FmUndoQ = MaxFmUndoQ
				Else
					FmUndoQ = FmUndoQ + 1
					ReDim Preserve WkFmUndo(FmUndoQ - 1)
					ReDim Preserve WkPRSNUndo(FmUndoQ - 1)
					WkPRSNUndo(FmUndoQ - 1).Initialize()
				End If
				FmUndoPos = FmUndoQ
				
				CopyFMStrct(WkFmUndo(FmUndoPos - 1), WkFm)
				CopyPrSnStrct(WkPRSNUndo(FmUndoPos - 1), WkPRSN)
			Case -1
				If FmUndoPos > 0 Then
					If FmUndoPos + 1 > FmUndoQ Then
						FmUndoQ = FmUndoQ + 1
						ReDim Preserve WkFmUndo(FmUndoQ - 1)
						ReDim Preserve WkPRSNUndo(FmUndoQ - 1)
						WkPRSNUndo(FmUndoQ - 1).Initialize()
					End If
					CopyFMStrct(WkFmUndo(FmUndoPos + 1 - 1), WkFm)
					CopyPrSnStrct(WkPRSNUndo(FmUndoPos + 1 - 1), WkPRSN)
					CopyFMStrct(WkFm, WkFmUndo(FmUndoPos - 1))
					CopyPrSnStrct(WkPRSN, WkPRSNUndo(FmUndoPos - 1))
					FmUndoPos = FmUndoPos - 1
					Call frmMain.LabelPreView() 'プレビュー更新
					FmChangeF = True
				End If
			Case 2
				If FmUndoPos + 1 < FmUndoQ Then
					FmUndoPos = FmUndoPos + 1
					CopyFMStrct(WkFm, WkFmUndo(FmUndoPos + 1 - 1))
					CopyPrSnStrct(WkPRSN, WkPRSNUndo(FmUndoPos + 1 - 1))
					Call frmMain.LabelPreView() 'プレビュー更新
					FmChangeF = True
				End If
			Case 0
				FmUndoQ = 0
				FmUndoPos = 0
				ReDim WkFmUndo(0)
				ReDim WkPRSNUndo(0)
		End Select
		' Undo stays available while a slot before the current one exists, and redo while a slot
		' exists past FmUndoPos.
		If FmUndoPos > 0 Then
			frmMain.cmdUndo.Enabled = True
		Else
			frmMain.cmdUndo.Enabled = False
		End If
		If FmUndoPos + 1 < FmUndoQ Then
			frmMain.cmdRedo.Enabled = True
		Else
			frmMain.cmdRedo.Enabled = False
		End If
	End Sub

	''' <summary>
	''' Default serial settings: start position 1, SnSp 0, range 1 to 9, step 1, repeat 1.
	''' </summary>
	Private Sub SnClear(ByRef SN As SnStrct)
		SN.SnStartPos = 1
		SN.SnSp = 0
		SN.SnMin = 1
		SN.SnMax = 9
		SN.SnStep = 1
		SN.SnRepeat = 1
	End Sub

	''' <summary>
	''' Returns "0" when the settings are valid and "-1" otherwise. On failure, ErIndex is the
	''' 1-based box number, or 0 when the print text is blank. Boxes are checked in order and only
	''' the first error is reported; the step value in box 4 is never checked.
	''' </summary>
	Public Function CheckSnData(ByRef PrDt As String, ByRef ErIndex As Short, ByRef f As frmVar) As String
		On Error GoTo ErrorHandle
		Dim PrDtLen As Short
		Dim i As Short
		Dim ErChar As String
		Dim ErFlag As Short
		Dim v As Single
		Dim iLen As Single

		With f
			PrDtLen = Len(RTrim(PrDt))
			If PrDtLen < 1 Then
				Beep()
				ErChar = "入力内容が異常です" & vbCrLf & "(初期値を入力してください)"
				MsgBox(ErChar, MsgBoxStyle.Critical)
				ErIndex = 0
				CheckSnData = CStr(-1)
				Exit Function
			End If
			i = 1
			' The digit count is read before the loop, with i already set to 1, so non-numeric
			' text here reports box 2.
			iLen = .txtSN(1).Text
			ErFlag = 0
			ErChar = ""
			For i = 0 To 5
				v = CSng(.txtSN(i).Text)
				Select Case i
					Case 0 '開始位置
						If v <= 0 Then
							ErChar = "１以上が必要"
						ElseIf v > PrDtLen Then 
							ErChar = "印字内容の桁数以下が必要"
						End If
					Case 1 '桁数
						If v <= 0 Then
							ErChar = "１以上が必要"
						ElseIf v > 10 Then 
							ErChar = "最大" & Format(10S, "") & "桁"
						End If
					Case 2, 3 '最小,最大
						If v < 0 Then
							ErChar = "０以上が必要"
						ElseIf v > Val(New String("9", CInt(iLen))) Then 
							ErChar = "連番桁数以内が必要"
						ElseIf IsNumeric(.txtSN(3).Text) AndAlso CSng(.txtSN(2).Text) > CSng(.txtSN(3).Text) Then 
							ErChar = "最小値が最大値より大"
						End If
					Case 4 '増減(マイナス可)
					Case 5 '繰り返し
						If v <= 0 Then
							ErChar = "１以上が必要"
						End If
				End Select
				If ErChar <> "" Then
					Beep()
					ErChar = "入力内容[" & .lblSN(i).Text & "]が異常です" & vbCrLf & "（ " & ErChar & " ）"
					MsgBox(ErChar, MsgBoxStyle.Critical)
					ErIndex = i + 1
					ErFlag = -1
					Exit For
				End If
			Next i
		End With
		CheckSnData = CStr(ErFlag)
		Exit Function
		
' Non-numeric text in a box lands here, and the box currently being checked (i+1) is reported.
ErrorHandle: Beep()
		MsgBox("入力内容が異常です", MsgBoxStyle.Critical)
		ErIndex = i + 1
		CheckSnData = CStr(-1)
	End Function

	''' <summary>
	''' nm is 1-based. The grid's current cell shows VarDspMark(flag) for a variable field and is
	''' cleared for flag 0.
	''' </summary>
	Public Sub VarFlagOnOff(ByRef nm As Short, ByRef flag As Short)
		WkPRSN.VarType_Renamed(nm - 1) = flag
		With frmFM.FmGrid
			If flag > 0 Then
				.CurrentCell.Value = VarDspMark(flag)
			Else
				.CurrentCell.Value = ""
			End If
		End With
		
	End Sub

	''' <summary>
	''' Resets field nm (1-based) to empty text, plain type and default serial settings.
	''' </summary>
	Private Sub GetNewFldPrSn(ByRef PRSN As PrSnStrct, ByRef nm As Short)
		PRSN.PrDt(nm - 1) = ""
        PRSN.RealDt(nm - 1) = ""
		PRSN.VarType_Renamed(nm - 1) = 0
		SnClear(PRSN.SnData(nm - 1))
	End Sub

	''' <summary>
	''' Text without a leading Chr(22) is plain, type 0, and PrDt is left unchanged. The form
	''' Chr(22)~type~text~vardata sets the type, PrDt and VarDt: Chr(22)&amp;"~3~ABC~2" gives type
	''' 3, "ABC" and "2". Any other text after Chr(22) is a serial field, type 1.
	''' </summary>
	Private Sub GetVarData(ByRef PrDt As String, ByRef PRSN As PrSnStrct, ByRef i As Short)
		Dim sDelim As String
		Dim rPrDt As String
		Dim VarPrDt As String
		Dim VarDtLen As Short
		Dim DtPos As Short
		Dim flagPos As Short
		Const SEPA As String = "~"

        sDelim = Chr(22)
		rPrDt = PrDt
        VarDtLen = Len(SEPA)
        If Left(PrDt, 1) = sDelim Then
            If Mid(PrDt, 2, 1) = SEPA Then
                ' The search starts at character 4 so that it skips the "~" at position 2 and
                ' finds the separator that ends the type number.
                flagPos = InStr(4, PrDt, SEPA)
                PRSN.VarType_Renamed(i - 1) = Val(Mid(PrDt, 3, flagPos - 3))
                VarPrDt = Mid(PrDt, flagPos + 1)
                flagPos = InStr(VarPrDt, SEPA)
                ' A separator at position 1 means empty text. No separator at all also empties
                ' PrDt, and the whole remainder then becomes VarDt.
                If flagPos < 2 Then
                    PrDt = ""
                Else
                    PrDt = Left(VarPrDt, flagPos - 1)
                End If
                PRSN.VarDt(i - 1) = Mid(VarPrDt, flagPos + 1)
            Else
                PRSN.VarType_Renamed(i - 1) = 1
            End If
        Else
            PRSN.VarType_Renamed(i - 1) = 0
            Exit Sub
        End If
        '通常変数（連番変数）のデータ抽出
        If PRSN.VarType_Renamed(i - 1) = 1 Then
            With PRSN.SnData(i - 1)
                DtPos = Len(sDelim) + 1
                flagPos = InStr(DtPos, rPrDt, SEPA)
                PrDt = Mid(rPrDt, DtPos, flagPos - DtPos)
                DtPos = flagPos + VarDtLen
                flagPos = InStr(DtPos, rPrDt, SEPA)
                .SnMin = Mid(rPrDt, DtPos, flagPos - DtPos)
                DtPos = flagPos + VarDtLen
                flagPos = InStr(DtPos, rPrDt, SEPA)
                .SnMax = Mid(rPrDt, DtPos, flagPos - DtPos)
                DtPos = flagPos + VarDtLen
                flagPos = InStr(DtPos, rPrDt, SEPA)

                .SnStep = Mid(rPrDt, DtPos, flagPos - DtPos)
                DtPos = flagPos + VarDtLen
                flagPos = InStr(DtPos, rPrDt, SEPA)
                .SnRepeat = Mid(rPrDt, DtPos, flagPos - DtPos)
                DtPos = flagPos + VarDtLen
                flagPos = InStr(DtPos, rPrDt, SEPA)
                .SnStartPos = Mid(rPrDt, DtPos, flagPos - DtPos)
                DtPos = flagPos + VarDtLen
                .SnSp = Mid(rPrDt, DtPos)
            End With
        End If
    End Sub

	''' <summary>
	''' Writes the parts in the same order that GetVarData reads them back: text, min, max, step,
	''' repeat, start, SnSp.
	''' </summary>
	Public Sub SetSnData(ByRef PrDt As String, ByRef SN As SnStrct)
		Dim PrDtData As String
        Dim sDelim As String
        sDelim = Chr(22)
		PrDtData = sDelim & PrDt
		PrDtData = PrDtData & "~" & Format(SN.SnMin, "")
		PrDtData = PrDtData & "~" & Format(SN.SnMax, "")
		PrDtData = PrDtData & "~" & Format(SN.SnStep, "")
		PrDtData = PrDtData & "~" & Format(SN.SnRepeat, "")
		PrDtData = PrDtData & "~" & Format(SN.SnStartPos, "")
		PrDtData = PrDtData & "~" & Format(SN.SnSp, "")
		PrDt = PrDtData
	End Sub

	''' <summary>
	''' Flag 1 uses the serial layout. Any other flag, 0 included, uses ~flag~text~vardata, and
	''' reading "~0~" back gives type 0 again.
	''' </summary>
	Public Sub SetVarData(ByRef flag As Short, ByRef PrDt As String, ByRef SN As SnStrct, ByRef VarDt As String)
		Dim PrDtData As String
		Dim sDelim As String
        sDelim = Chr(22)
		If flag = 1 Then
			SetSnData(PrDt, SN)
		Else
			PrDtData = sDelim & "~" & Format(flag, "") & "~" & PrDt & "~" & VarDt
			PrDt = PrDtData
		End If
	End Sub

	''' <summary>
	''' Fills every one of MaxFldQ fields with fixed sample data: a bold text field, a rotated
	''' 20-point text field, and two barcodes (FldType 1) with different rotations. The remaining
	''' fields are labelled "Line n".
	''' </summary>
	Public Sub GetTestFM(ByRef FM As mdlDvPr.FmDvStrct, ByRef PRSN As PrSnStrct)
		Dim i As Short
		Dim j As Short
		With FM
			.FmNam = LeftAsc("TEST-FM1", 30)
			.Lx = 200
			.Ly = 100
			.fldQ = MaxFldQ
			ReDim .FldDt(MaxFldQ - 1)
			i = 0
			PRSN.PrDt(i) = "ABCDEFG"
			PRSN.VarType_Renamed(i) = 0
			Call DrvPrDefault(.FldDt(i))
			With .FldDt(i)
				.FldType = 0
				.x = 10
				.y = 10
				.Rot = 0
				.FontBold = True
			End With
			
			i = i + 1
			PRSN.PrDt(i) = "印刷テスト"
			PRSN.VarType_Renamed(i) = 0
			Call DrvPrDefault(.FldDt(i))
			With .FldDt(i)
				.FldType = 0
				.x = 20
				.y = 20
				.Rot = 1
				.FontSize = 20
			End With
			
			i = i + 1
			PRSN.PrDt(i) = "123456789012"
			PRSN.VarType_Renamed(i) = 0
			Call DrvPrDefault(.FldDt(i))
			With .FldDt(i)
				.FldType = 1
				.x = 30
				.y = 30
				.Rot = 0
				.BcType = 1
				.BarHeight = 10
			End With
			
			i = i + 1
			PRSN.PrDt(i) = "123456789012"
			PRSN.VarType_Renamed(i) = 0
			Call DrvPrDefault(.FldDt(i))
			With .FldDt(i)
				.FldType = 1
				.x = 30
				.y = 50
				.Rot = 2
				.BcType = 1
				.BarHeight = 10
			End With
			
			For j = i + 1 To MaxFldQ - 1
				Call DrvPrDefault(.FldDt(j))
				With .FldDt(j)
					' Remaining fields are laid out in columns of 20, 5 apart: with i=3, j=4 goes
					' to (50,5) and j=23 starts a new column at (70,0).
					.x = 50 + 20 * ((j - i) \ 20)
					.y = (j - i) Mod 20 * 5
				End With
				PRSN.PrDt(j) = "Line " & Format(j + 1, "")
			Next 
		End With
	End Sub

	''' <summary>
	''' Resolves each field's printed text into RealDt, using a single space when the text is blank.
	''' Dates (type 3) are built from VarDt and also replace PrDt. Type 4 goes through
	''' DvPrConvVarData and falls back to the text when the result is empty. Types outside 0 to 4
	''' leave RealDt as it was.
	''' </summary>
	Public Sub GetRealPrDt(ByRef FM As mdlDvPr.FmDvStrct, ByRef PRSN As PrSnStrct)
		Dim ercode As Short
		Dim DtQ As Short
		Dim NestCopyF As Boolean
		Dim OtherChar As String
		Dim i As Short
		Dim RTrimPrDt As String
		Dim Q As Short
		
		OtherChar = ""
		With FM
			DtQ = .fldQ
			NestCopyF = False '入れ子のコピーフィールドが無い
			For Q = 0 To DtQ - 1
				RTrimPrDt = RTrim(PRSN.PrDt(Q))
				If RTrimPrDt = "" Then RTrimPrDt = " "
				Select Case PRSN.VarType_Renamed(Q)
					Case 0
						PRSN.RealDt(Q) = RTrimPrDt
					Case 1
						PRSN.RealDt(Q) = RTrimPrDt
					Case 2
						NestCopyF = True
					Case 3 '日付変数は使用済日付タイプを格納している
						PRSN.RealDt(Q) = ConvVarDate(PRSN.VarDt(Q))
						PRSN.PrDt(Q) = PRSN.RealDt(Q)
					Case 4
                        PRSN.RealDt(Q) = DvPrConvVarData(PRSN.VarDt(Q))
                        If PRSN.RealDt(Q) = "" Then PRSN.RealDt(Q) = RTrimPrDt
				End Select
			Next 
			' Copy fields (type 2) are handled only after the first pass, because ConvCopyData is
			' given the whole RealDt array. On success the result replaces both RealDt and PrDt;
			' on failure the untrimmed PrDt is used.
			If NestCopyF Then
				For i = 1 To DtQ
					If PRSN.VarType_Renamed(i - 1) = 2 Then
						ercode = ConvCopyData(DtQ, i, PRSN.RealDt, PRSN.VarDt(i - 1), OtherChar)
						If ercode = 0 Then
							PRSN.RealDt(i - 1) = OtherChar
							PRSN.PrDt(i - 1) = PRSN.RealDt(i - 1)
						Else
							PRSN.RealDt(i - 1) = PRSN.PrDt(i - 1)
						End If
					End If
				Next 
			End If
		End With
	End Sub

	''' <summary>
	''' Dtype is a number as text, 1 to 7, and selects a format for today's date; any other value
	''' returns "". Cases 3 and 7 add 12 to the two-digit year. Case 3 puts that number into the
	''' format string, where digits are copied literally, and cases 6 and 7 are converted to
	''' full-width characters.
	''' </summary>
	Public Function ConvVarDate(ByRef Dtype As String) As String
		Dim Datetype As Short
		Dim year As String
		Dim NewDt As String
		NewDt = ""
		Datetype = Val(Dtype)
		Select Case Datetype
			Case 1
				NewDt = Format(Today, "yyMMdd")
			Case 2
				NewDt = Format(Today, "yyyyMMdd")
			Case 3
				year = Format(Val(Format(Today, "yy")) + 12, "00")
				NewDt = Format(Today, year & "MMdd")
			Case 4
				NewDt = Format(Today, "yy/MM/dd")
			Case 5
				NewDt = Format(Today, "yyyy/MM/dd")
			Case 6
				NewDt = StrConv(Format(Today, "yyyy年M月d日"), VbStrConv.Wide)
			Case 7
				year = Format(Val(Format(Today, "yy")) + 12, "")
				NewDt = StrConv(Format(Today, "平成" & year & "年M月d日"), VbStrConv.Wide)
		End Select
		ConvVarDate = NewDt
	End Function
	
	''' <summary>
	''' Returns the variable type of field nm (1-based).
	''' </summary>
	Public Function GetVarFlag(ByRef nm As Short) As Short
		GetVarFlag = WkPRSN.VarType_Renamed(nm - 1)
	End Function
	
	Public Sub SetWkFldNm(ByRef nm As Short)
		WkFldNm = nm
	End Sub
End Module
