' Reads one print-content record from a fixed-length random-access file and splits its data into
' per-field strings, fills and reads back the field-setting combo boxes on frmString, and draws
' field frames on frmMain's label picture. PrdtRead loads record rec, runs ConvPrdt on it and cuts
' PrData at each Chr(3)&"1" separator into PRSN.PrDt. The SetXxx and GetXxx helpers map stored
' values to list positions, so the matching SetXxxCombo routine must fill a list before a value is
' selected in it. Frames are drawn through DrawXor routines, and FldAllOnFlag records whether all
' frames are shown so that FldFrameOnAll and FldFrameOffAll work as a pair.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module mdlFM

	'データファイルレイアウト


	Public Function PrdtRead(ByRef file As String, ByRef rec As Short, ByRef FM As FmDvStrct, ByRef PrRegNam As String, ByRef PRSN As PrSnStrct) As Short
		'印字内容ファイルから印字内容データ読込

		Dim associate As Short
		Dim dat As String
		Dim tmp As Object
		Dim FileQ As Short
		Dim p As Short
		Dim msg As String
		Dim TITLE As String

		Dim SKB As PrdtStrct
		' Record 0 means no record is chosen: the name is cleared and 0 (success) is returned
		' without opening the file or touching PRSN.
		If rec = 0 Then
			PrRegNam = ""
			PrdtRead = 0
			Exit Function
		End If

		TITLE = "印字内容ファイル読込エラー ( " & file & " )"

		'ファイルのチェック
		associate = FileCheck(file)
		' Any nonzero FileCheck result aborts with -1, but only result 1 (no data at all) shows a
		' message here.
		If associate <> 0 Then
			If associate = 1 Then
				'データが全くない場合
				msg = "印字内容データがありません。作業を中止します。"
				associate = MsgBox(msg, MsgBoxStyle.Exclamation, TITLE)
			End If
			PrdtRead = -1
			Exit Function
		End If

		'ファイルを開く
		tmp = FreeFile()
		FileOpen(tmp, file, OpenMode.Random, , , PrFileLen)
		' The record count is the file length integer-divided by PrFileLen, so a partial trailing
		' record is not counted: for example, 1000 bytes with PrFileLen 300 gives 3 records.
		FileQ = (LOF(tmp) \ PrFileLen)

		'レコードNo.の範囲をチェック
		'UPGRADE_WARNING: bit 型の優先順位が変更されました。 ご確認ください。
		If rec > FileQ Or rec < 1 Then
			' The file is closed on this error path as well before returning -1.
			FileClose(tmp)
			msg = "レコードNo.が異常です。作業を中止します。"
			associate = MsgBox(msg, MsgBoxStyle.Exclamation, TITLE)
			PrdtRead = -1
			Exit Function
		End If

		' Records are 1-based, which matches the range check above.
		FileGet(tmp, SKB, rec)

		FileClose(tmp)

		PrRegNam = SKB.PrNam '印字内容データ

		ConvPrdt(SKB)
		' PrData starts with the separator, so reading from position 3 drops it and every field
		' then ends at the next separator: Chr(3)&"1"&"AB"&Chr(3)&"1"&"C"&Chr(3)&"1" yields field
		' 1 "AB" and field 2 "C".
		dat = Mid(SKB.PrData, Len(Chr(3) & "1") + 1)

		For p = 1 To FM.fldQ

			' Once no separator is left, every remaining field gets empty data and VarType 0; text
			' after the last separator is not used.
			associate = InStr(dat, Chr(3) & "1")
			If associate = 0 Then
				'項目数分データチェック ファイルデータの方が少ない場合
				PRSN.PrDt(p - 1) = ""
				PRSN.VarType_Renamed(p - 1) = 0
			Else
				'文字列の切り出し
				PRSN.PrDt(p - 1) = Left(dat, associate - 1)
				' GetVarData receives the 1-based field number p, while the PRSN arrays are
				' indexed from 0.
				GetVarData(PRSN.PrDt(p - 1), PRSN, p)
				dat = Mid(dat, associate + Len(Chr(3) & "1"))
			End If

		Next 

		PrdtRead = 0
	End Function

	''' <summary>
	''' Refills frmVar.cboVarName from the first row of VarName and selects VarDt, returning its
	''' 1-based list position, or 0 when VarDt is blank or not in the list; an unlisted name is
	''' still shown as typed text.
	''' </summary>
	Private Function SetCboVarName(ByRef VarDt As String) As Short
		Dim vn As Short
		Dim i As Short
		Dim htVarDt As Short ''
		With frmVar.cboVarName
			.Items.Clear()
			For vn = 1 To VarNameQ
				.Items.Add(VarName(0, vn - 1))
			Next 
			If RTrim(VarDt) = "" Then
				'UPGRADE_WARNING: 値 -1 の'cboVarName.ListIndex'プロパティが設定されました。 ご確認ください。
				.SelectedIndex = -1
				htVarDt = -1
			Else
				'UPGRADE_WARNING: frmVar.cboVarName に既定のプロパティが存在しない可能性があります。 新しいプロパティを取得するには、ここをクリックしてください。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
				htVarDt = SrchTable((frmVar.cboVarName), VarDt)
				If htVarDt < 0 Then
					.Text = VarDt
				Else
					'UPGRADE_WARNING: 値 htVarDt の'cboVarName.ListIndex'プロパティが設定されました。 ご確認ください。
					.SelectedIndex = htVarDt
				End If
			End If
		End With
		' For example, a match at index 2 returns 3, while a blank or unlisted name (-1) returns
		' 0.
		SetCboVarName = htVarDt + 1
	End Function

	''' <summary>
	''' Selects position pos in cBox; pos 0 calls StrLenOff, while any other position writes FldLen
	''' into tBox and calls StrLenOn.
	''' </summary>
	Private Sub SetStrPosLen(ByRef cBox As System.Windows.Forms.ComboBox, ByRef pos As Short, ByRef tBox As System.Windows.Forms.TextBox, ByRef FldLen As Short)
		With cBox
			'UPGRADE_WARNING: 値 pos の'ListIndex'プロパティが設定されました。 ご確認ください。
			.SelectedIndex = pos
		End With
		With tBox
			'UPGRADE_WARNING: frmString.StrLen に既定のプロパティが存在しない可能性があります。 新しいプロパティを取得するには、ここをクリックしてください。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			If pos = 0 Then
				frmString.StrLenOff()
			Else
				.Text = Format(FldLen, "")
				frmString.StrLenOn()
			End If
		End With
	End Sub

	Private Sub SetFontName(ByRef Box As System.Windows.Forms.ComboBox, ByRef f As String)
		Dim FQ As Short
		Dim c As Short
		Dim dat As String
		FQ = Box.Items.Count
		' A leading "@" is removed before matching and is recorded by checking chkVtFont instead.
		dat = RtrimNull(f)
		If Left(dat, 1) = "@" Then
			dat = Mid(dat, 2)
			frmString.chkVtFont.Checked = True
		Else
			frmString.chkVtFont.Checked = False
		End If
		With Box
			For c = 1 To FQ
				'UPGRADE_WARNING: frmString.cboFontName に既定のプロパティが存在しない可能性があります。 新しいプロパティを取得するには、ここをクリックしてください。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
				If RTrim(.Items(c - 1)) = dat Then Exit For
			Next 
			' When no item matches, the loop ends with c = FQ + 1, so an empty list or an unknown
			' name clears the selection.
			If c > FQ Then
				'UPGRADE_WARNING: 値 -1 の'ListIndex'プロパティが設定されました。 ご確認ください。
				.SelectedIndex = -1
			Else
				'UPGRADE_WARNING: 値 c - 1 の'ListIndex'プロパティが設定されました。 ご確認ください。
				.SelectedIndex = c - 1
			End If
		End With
	End Sub

	''' <summary>
	''' Items look like the GetDspFontSize text, so the size is read from the text before "(". The
	''' list is ascending, so the search stops at the first larger size; for f = 17 it stops at 18
	''' and shows "17" as typed text.
	''' </summary>
	Private Sub SetFontSize(ByRef Box As System.Windows.Forms.ComboBox, ByRef f As Short)
		Dim df As Short
		Dim c As Short
		Dim s As Short
		Dim sk As Boolean
		Dim i As Short
		sk = False
		s = Box.Items.Count
		With Box
			For i = 1 To s
				'UPGRADE_WARNING: frmString.cboFontSize に既定のプロパティが存在しない可能性があります。 新しいプロパティを取得するには、ここをクリックしてください。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
				c = InStr(.Items(i - 1), "(")
				If c Then
					'UPGRADE_WARNING: frmString.cboFontSize に既定のプロパティが存在しない可能性があります。 新しいプロパティを取得するには、ここをクリックしてください。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
					df = VB.Left(.Items(i - 1), c - 1)
				Else
					'UPGRADE_WARNING: frmString.cboFontSize に既定のプロパティが存在しない可能性があります。 新しいプロパティを取得するには、ここをクリックしてください。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
					df = Val(Trim(.Items(i - 1)))
				End If
				If df = f Then
					sk = True
					Exit For
				End If
				If df > f Then
					Exit For
				End If
			Next 
			If Not sk Then
				'UPGRADE_WARNING: 値 -1 の'ListIndex'プロパティが設定されました。 ご確認ください。
				.SelectedIndex = -1
				.Text = Format(f, "")
			Else
				'UPGRADE_WARNING: 値 i - 1 の'ListIndex'プロパティが設定されました。 ご確認ください。
				.SelectedIndex = i - 1
			End If
		End With
	End Sub

	''' <summary>
	''' The index is 2 for bold plus 1 for italic, matching the SetFontStyleCombo order, so bold
	''' italic gives 3; GetFontStyle reverses this.
	''' </summary>
	Private Sub SetFontStyle(ByRef Box As System.Windows.Forms.ComboBox, ByRef Bold As Boolean, ByRef Italic As Boolean)
		Dim FontStyle As Short
		If Bold Then FontStyle = 2
		If Italic Then FontStyle = FontStyle + 1
		Box.SelectedIndex = FontStyle
	End Sub

	Private Sub SetFontWdRatio(ByRef Box As System.Windows.Forms.ComboBox, ByRef ratio As Single)
		Dim s As Short
		s = Box.Items.Count
		With Box
			' A ratio of 0 selects the first entry "自動"; any other ratio is shown as text with one
			' decimal, for example 1.2 as "1.2", and GetFontWdRatio reads it back with Val.
			If ratio = 0 Then
				'UPGRADE_WARNING: 値 0 の'ListIndex'プロパティが設定されました。 ご確認ください。
				.SelectedIndex = 0
			Else
				'UPGRADE_WARNING: frmString.cboFontWdRatio に既定のプロパティが存在しない可能性があります。 新しいプロパティを取得するには、ここをクリックしてください。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
				.Text = Format(ratio, "0.0")
			End If
		End With
	End Sub

	''' <summary>
	''' Rot is used directly as the list index, so 0 to 3 stand for the four angle entries, not for
	''' degrees.
	''' </summary>
	Private Sub SetFontRot(ByRef Box As System.Windows.Forms.ComboBox, ByRef Rot As Short)
		Dim s As Short
		s = Box.Items.Count
		With Box
			'UPGRADE_WARNING: 値 Rot の'ListIndex'プロパティが設定されました。 ご確認ください。
			.SelectedIndex = Rot
		End With
	End Sub

	''' <summary>
	''' The same four-angle list from SetFontRotCombo fills the text, barcode and image rotation
	''' boxes.
	''' </summary>
	Public Sub SetFldRegComboBox()
		With frmString
			SetStrPosCombo(.cboStrPos)
			SetFontNameCombo(.cboFontName)
			SetFontSizeCombo(.cboFontSize)
			SetFontStyleCombo(.cboFontStyle)
			SetFontWdRatioCombo(.cboFontWdRatio)
			SetFontRotCombo(.cboFontRot)
			SetBcNameCombo(.cboBcName)
			SetFontRotCombo(.cboBcRot)
			SetLineTypeCombo(.cboLineType)
			SetFontRotCombo(.cboImageRot)
			SetBcExCombo(.cboCdType, .cboStartChar, .cboStopChar)
		End With
	End Sub

	''' <summary>
	''' One array is reused: eight entries fill the first box, then the same four letters fill both
	''' the start box and the stop box.
	''' </summary>
	Public Sub SetBcExCombo(ByRef BoxCd As System.Windows.Forms.ComboBox, ByRef BoxStart As System.Windows.Forms.ComboBox, ByRef BoxStop As System.Windows.Forms.ComboBox)
		Dim i As Integer
		Dim DataQO As Integer
		Dim data(10) As String

		'バーコードタイプ
		DataQO = 8
		data(0) = "自動"
		data(1) = "ﾓｼﾞｭﾗｽ10/2ｳｴｲﾄ"
		data(2) = "ﾓｼﾞｭﾗｽ10/3ｳｴｲﾄ"
		data(3) = "ﾓｼﾞｭﾗｽ11"
		data(4) = "加重ﾓｼﾞｭﾗｽ11"
		data(5) = "ﾓｼﾞｭﾗｽ16"
		data(6) = "7ﾁｪｯｸDR"
		data(7) = "ﾙｰﾝｽﾞ(Md10W2)"
		With BoxCd
			.BeginUpdate()
			.Items.Clear()
			For i = 0 To DataQO - 1
				.Items.Add(data(i))
			Next 
			.EndUpdate()
		End With

		'印字開始・停止キャラクタ
		DataQO = 4
		data(0) = "a"
		data(1) = "b"
		data(2) = "c"
		data(3) = "d"
		With BoxStart
			.BeginUpdate()
			.Items.Clear()
			For i = 0 To DataQO - 1
				.Items.Add(data(i))
			Next 
			.EndUpdate()
		End With
		With BoxStop
			.BeginUpdate()
			.Items.Clear()
			For i = 0 To DataQO - 1
				.Items.Add(data(i))
			Next 
			.EndUpdate()
		End With

	End Sub

	Public Sub SetStrPosCombo(ByRef Box As System.Windows.Forms.ComboBox)
		Dim data(3) As String
		Dim i As Short
		data(0) = "左寄せ"
		data(1) = "中央"
		data(2) = "右寄せ"
		data(3) = "均等割付"
		With Box
			.BeginUpdate()
			.Items.Clear()
			For i = 0 To 3
				.Items.Add(data(i))
			Next 
			.EndUpdate()
		End With
	End Sub

	''' <summary>
	''' Lists the names of the font families returned for the box's own Graphics, which is disposed
	''' as soon as the list has been read.
	''' </summary>
	Public Sub SetFontNameCombo(ByRef Box As System.Windows.Forms.ComboBox)
		Dim fmfm As System.Drawing.FontFamily()
		Dim g As Graphics
		Dim l As Short
		Dim i As Short
		With Box
			g = .CreateGraphics
			fmfm = FontFamily.GetFamilies(g)
			g.Dispose()
			l = fmfm.Length
			.BeginUpdate()
			.Items.Clear()
			For i = 1 To l
				.Items.Add(fmfm(i - 1).Name)
			Next 
			.EndUpdate()
		End With
	End Sub

	Public Sub SetFontStyleCombo(ByRef Box As System.Windows.Forms.ComboBox)
		Dim data(3) As String
		Dim i As Short
		data(0) = "標準 "
		data(1) = "斜体 "
		data(2) = "太字 "
		data(3) = "太字斜体"
		With Box
			.BeginUpdate()
			.Items.Clear()
			For i = 1 To 4
				.Items.Add(data(i - 1))
			Next 
			.EndUpdate()
		End With
	End Sub

	''' <summary>
	''' Adds 34 sizes in ascending order (1 to 16, 18 to 30 in steps of 2, and 40 to 140 in steps of
	''' 10), which the early exit in SetFontSize relies on.
	''' </summary>
	Public Sub SetFontSizeCombo(ByRef Box As System.Windows.Forms.ComboBox)
		Dim i As Short
		With Box
			.BeginUpdate()
			.Items.Clear()
			For i = 1 To 16
				.Items.Add(GetDspFontSize(i))
			Next 
			For i = 18 To 30 Step 2
				.Items.Add(GetDspFontSize(i))
			Next 
			For i = 40 To 140 Step 10
				.Items.Add(GetDspFontSize(i))
			Next 
			.EndUpdate()
		End With
	End Sub

	Public Sub SetBcNameCombo(ByRef Box As System.Windows.Forms.ComboBox)
		Dim i As Short
		With Box
			.BeginUpdate()
			.Items.Clear()
			For i = 1 To 6
				.Items.Add(BcTypeName(i))
			Next 
			.EndUpdate()
		End With
	End Sub

	Private Function GetDspFontSize(ByRef pt As Short) As String
		' Converts points to millimetres at 0.35278 mm per point, so 10 pt shows 3.5278 rounded to
		' "3.5" after the padded point value.
		GetDspFontSize = RightAsc(pt, 3) & " (" & Format(pt * 0.35278!, "0.0") & ")"
	End Function

	Public Sub SetFontWdRatioCombo(ByRef Box As System.Windows.Forms.ComboBox)
		Dim f As Single
		Dim l As Short
		l = 20
		With Box
			.BeginUpdate()
			.Items.Clear()
			.Items.Add("自動")
			' The limits 1.51 and 3.1 lie just past the last wanted value, so Single rounding in
			' the repeated steps cannot drop 1.5 or 3.0; this gives 0.5 to 1.5 in steps of 0.1,
			' then 1.6 to 3.0 in steps of 0.2.
			For f = 0.5 To 1.51 Step 0.1
				.Items.Add(Format(f, "0.0"))
			Next 
			For f = 1.6 To 3.1 Step 0.2
				.Items.Add(Format(f, "0.0"))
			Next 
			.EndUpdate()
		End With

	End Sub

	Public Sub SetFontRotCombo(ByRef Box As System.Windows.Forms.ComboBox)
		With Box
			.BeginUpdate()
			.Items.Clear()
			.Items.Add(" 0°")
			.Items.Add(" 90°")
			.Items.Add(" 180°")
			.Items.Add(" 270°")
			.EndUpdate()
		End With
	End Sub

	Public Sub SetLineTypeCombo(ByRef Box As System.Windows.Forms.ComboBox)
		With Box
			.BeginUpdate()
			.Items.Clear()
			.Items.Add("実線")
			.Items.Add("鎖線")
			.Items.Add("点線")
			.Items.Add("一点鎖線")
			.Items.Add("二点鎖線")
			.EndUpdate()
		End With
	End Sub

	''' <summary>
	''' Reverses SetFontStyle: an index above 1 means bold and an odd index means italic, so index 3
	''' gives both.
	''' </summary>
	Private Sub GetFontStyle(ByRef FontBold As Boolean, ByRef FontItalic As Boolean)
		Dim FontStyle As Short
		With frmString.cboFontStyle
			FontStyle = .SelectedIndex
			If FontStyle > 1 Then
				FontBold = True
			Else
				FontBold = False
			End If
			If FontStyle Mod 2 Then
				FontItalic = True
			Else
				FontItalic = False
			End If
		End With
	End Sub

	Private Function GetFontWdRatio() As Single
		With frmString.cboFontWdRatio
			'UPGRADE_WARNING: frmString.cboFontWdRatio に既定のプロパティが存在しない可能性があります。 新しいプロパティを取得するには、ここをクリックしてください。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			If .SelectedIndex = 0 Then
				GetFontWdRatio = 0
			Else
				GetFontWdRatio = Val(.Text)
			End If
		End With
	End Function

	''' <summary>
	''' Returns the 0-based position of the first item whose right-trimmed text equals dtx, or -1
	''' when dtx is blank after RtrimNull or is not found.
	''' </summary>
	Public Function SrchTable(ByRef tbl As System.Windows.Forms.ComboBox, ByRef dtx As String) As Short
		'項目名称テーブルから配列のポインタを返す
		'  tbl:項目名称テーブル名
		'  dt :検索用文字列
		Dim i As Short
		Dim dt As String
		dt = RtrimNull(dtx)
		If Len(dt) = 0 Then
			SrchTable = -1
			Exit Function
		End If

		For i = 0 To tbl.Items.Count - 1
			'UPGRADE_WARNING: System.Windows.Forms.ComboBox はプロパティを持ちます。Collection はサポートしません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			If RTrim(tbl.Items(i)) = dt Then Exit For
		Next 
		' A loop that finds no match ends with i equal to Count; an empty list gives i = 0, which
		' is also above Count - 1.
		If i > tbl.Items.Count - 1 Then
			SrchTable = -1
		Else
			SrchTable = i
		End If
	End Function

	''' <summary>
	''' Grows RegDt to index regQ after incrementing it, so entries start at index 1 when regQ
	''' starts at 0; any error returns -1.
	''' </summary>
	Public Function TblAdd(ByRef regQ As Short, ByRef RegDt() As String, ByRef dt As String) As Short
		On Error GoTo ErrExit
		regQ = regQ + 1
		ReDim Preserve RegDt(regQ)
		RegDt(regQ) = dt
		TblAdd = 0
		Exit Function
		'レジストリ追加でエラー
ErrExit:
		TblAdd = -1
	End Function

	Public Function TblAdd2(ByRef regQ As Short, ByRef RegDt(,) As String, ByRef dt1 As String, ByRef dt2 As String) As Short

		On Error GoTo ErrExit
		regQ = regQ + 1
		' ReDim Preserve can only resize the last dimension, so an empty table is made anew.
		' Pairs go in rows 0 and 1, entry n in column n-1, as MxRead and MxWrite keep them.
		If regQ = 1 Then ReDim RegDt(1, 0) Else ReDim Preserve RegDt(1, regQ - 1)
		RegDt(0, regQ - 1) = dt1
		RegDt(1, regQ - 1) = dt2
		TblAdd2 = 0
		Exit Function
		'レジストリ追加でエラー
ErrExit:
		TblAdd2 = -1
	End Function

	Public Sub FldFrameOnAll()
		Dim i As Short
		With frmMain
			' Frames are drawn only when the flag is 0, so a second call does not draw them again.
			If .FldAllOnFlag = 0 Then
				For i = 1 To DspFldQ
					FldFrameOn(.picLabel, i, GetFldFrmColor(i))
					' Each frame also shows its field number in the matching lblFldNm2 label at
					' its top-left corner.
					FldNmOn(i, DspFld(i - 1).x, DspFld(i - 1).y)
				Next 
				.FldAllOnFlag = 1
			End If
		End With
	End Sub

	Public Function GetFldFrmColor(ByVal FldNm As Short) As Color
		Dim Atrbt As Short
		' A variable field takes FldFrmVarColor whatever its attribute; otherwise Atrbt 10 or
		' more, 1, 2 and any other value choose the four remaining colours in that order.
		If WkPRSN.VarType_Renamed(FldNm - 1) Then
			GetFldFrmColor = FldFrmVarColor
			Exit Function
		End If
		Atrbt = WkFm.FldDt(FldNm - 1).Atrbt
		If Atrbt >= 10 Then
			GetFldFrmColor = FldFrmNoPrColor
		ElseIf Atrbt = 1 Then 
			GetFldFrmColor = FldFrmFixColor
		ElseIf Atrbt = 2 Then 
			GetFldFrmColor = FldFrmBgColor
		Else
			GetFldFrmColor = FldFrmColor
		End If
	End Function

	Public Sub FldFrameOffAll()
		Dim i As Short
		With frmMain
			If .FldAllOnFlag Then
				For i = 1 To DspFldQ
					' Each frame is redrawn with the colour GetFldFrmColor gives it, the same call
					' FldFrameOnAll uses, before its number label is hidden.
					FldFrameOff((frmMain.picLabel), i, GetFldFrmColor(i))
					frmMain.lblFldNm2(i - 1).Visible = False
				Next 
				.FldAllOnFlag = 0
			End If
		End With
	End Sub

	Public Sub FldNmOn(ByRef nm As Short, ByRef x As Single, ByRef y As Single)
		With frmMain.lblFldNm2(nm - 1)
			' The label sits one unit right of and below the frame's top-left corner.
			.Top = y + 1
			.Left = x + 1
			.Text = Format(nm, "")
			.Visible = True
		End With
	End Sub

	Public Sub FldFrameOn(ByVal PB As System.Windows.Forms.PictureBox, ByVal nm As Short, ByVal Fcol As Color)
		On Error Resume Next
		'フィールドの枠を描く
		If nm < 1 Then Exit Sub
		With DspFld(nm - 1)
			FldFrameDraw(PB, .x, .y, .width, .height, Fcol, True)
		End With

		FldFrameMarkOn(PB, nm, Fcol)
	End Sub

	Public Sub FldFrameOn2(ByVal PB As System.Windows.Forms.PictureBox, ByVal nm As Short, ByVal Fcol As Color)
		On Error Resume Next
		'フィールドの枠を描く
		With DspFld(nm - 1)
			FldFrameDraw(PB, .x, .y, .width, .height, Fcol, False)
		End With

		FldFrameMarkOn(PB, nm, Fcol)
	End Sub


	Private Sub FldFrameMarkOn(ByVal PB As System.Windows.Forms.PictureBox, ByVal nm As Short, ByVal Fcol As Color)
		Dim ft As Short
		Const Sz As Single = 8 '2003/8/19
		' Handle marks are drawn only for field types 2 and 3 whose attribute ends in 0.
		If GetFldAtrbt(nm) Mod 10 > 0 Then Exit Sub
		ft = GetFldType(nm)
		If ft = 2 Or ft = 3 Then
			With DspFld(nm - 1)
				ImgFrameMarkOn(PB, .x, .y, Sz, Fcol)
				' Corner marks need a side longer than 2 (Sz / 4) and mid-side marks a side longer
				' than 16 (Sz * 2): a 10 by 1 field gets marks only at (x, y) and (x + 10, y). Abs
				' is used because width and height can be negative.
				If Math.Abs(.width) > Sz / 4 Then
					ImgFrameMarkOn(PB, .x + .width, .y, Sz, Fcol)
				End If
				If Math.Abs(.height) > Sz / 4 Then
					ImgFrameMarkOn(PB, .x, .y + .height, Sz, Fcol)
				End If
				If Math.Abs(.width) > Sz / 4 And Math.Abs(.height) > Sz / 4 Then
					ImgFrameMarkOn(PB, .x + .width, .y + .height, Sz, Fcol)
				End If
				If Math.Abs(.width) > Sz * 2 Then
					ImgFrameMarkOn(PB, .x + .width / 2, .y, Sz, Fcol)
					ImgFrameMarkOn(PB, .x + .width / 2, .y + .height, Sz, Fcol)
				End If
				If Math.Abs(.height) > Sz * 2 Then
					ImgFrameMarkOn(PB, .x + .width, .y + .height / 2, Sz, Fcol)
					ImgFrameMarkOn(PB, .x, .y + .height / 2, Sz, Fcol)
				End If
			End With
		End If
	End Sub

	Private Sub ImgFrameMarkOn(ByVal PB As System.Windows.Forms.PictureBox, ByVal x As Single, ByVal y As Single, ByVal Sz As Single, ByVal Fcol As Color)
		' Draws an Sz by Sz square centred on (x, y).
		DrawXorBox(PB, x - Sz / 2, y - Sz / 2, Sz, Sz, Fcol, 1, 0)
	End Sub

	Public Sub FldFrameOff(ByVal PB As System.Windows.Forms.PictureBox, ByVal nm As Short, ByVal Fcol As Color)
		On Error Resume Next
		' The comment marks this as XOR drawing, which FldFrameOff relies on to remove a frame by
		' drawing it again.
		FldFrameOn(PB, nm, Fcol) 'XOR
	End Sub

	Public Sub FldFrameDraw(ByRef PB As System.Windows.Forms.PictureBox, ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single, ByVal col As Color, ByVal RedrawF As Boolean)
		On Error Resume Next
		With PB
			' Sides shorter than 2 collapse to 0, so a 100 by 1.5 field is drawn as a line from
			' (x, y) to (x + 100, y) instead of a box.
			If Math.Abs(h) < 2 Then h = 0
			If Math.Abs(w) < 2 Then w = 0

			If h = 0 Or w = 0 Then
				DrawXorLine(PB, x, y, x + w, y + h, col, 1, 0)
			Else
				DrawXorBox(PB, x, y, w, h, col, 1, 0)
			End If
		End With
	End Sub

	Public Function GetFldType(ByVal nm As Short) As Short
		' nm is the 1-based field number, so it reads WkFm.FldDt(nm - 1), as GetFldRot does.
		GetFldType = WkFm.FldDt(nm - 1).FldType
	End Function

	Public Function GetFldRot(ByVal nm As Short) As Short
		GetFldRot = WkFm.FldDt(nm - 1).Rot
	End Function

End Module
