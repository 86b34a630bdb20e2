' Lets the user pick, move and resize fields on a format layout canvas, then stores the result in
' the working format data. DspFld holds each field's on-screen pixel rectangle and WkFm.FldDt its
' stored data; both are indexed by the 1-based field number minus one and must stay aligned.
' GetFldNm finds the field under the pointer and GetFldLinePoint picks the grabbed handle.
' DspFldMove applies a drag using the same handle numbering as LineDrawFlag, with outlines drawn
' in XOR so redrawing erases them. The module also builds an index file from a format file's
' records and converts pixels or twips to millimetres.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileSystem
Partial Module mdlFM

	''' <summary>
	''' Describes a register layout. VBFixedArray only sizes arrays for file I/O, so Initialize must
	''' be called to allocate the two-element (index 0 to 1) count arrays before use.
	''' </summary>
	Public Structure FmMxStrct
		Dim RegName As String
		Dim DataName As String
		<VBFixedArray(1)> Dim MaxDataQ() As Short
		<VBFixedArray(1)> Dim DataQ() As Short
		<VBFixedArray(1)> Dim ItemQ() As Short
		<VBFixedArray(1)> Dim DspLinQ() As Short
		Dim ItSpc(,) As Short
		Dim ItName(,) As String
		Dim LineName(,) As String
		Dim ItKflg(,) As Short
		Dim ItCheck(,,) As String
		Dim MainKey As Short
		Dim SortF As Short
		Dim DelChr As String

		Public Sub Initialize()
			ReDim MaxDataQ(1)
			ReDim DataQ(1)
			ReDim ItemQ(1)
			ReDim DspLinQ(1)
		End Sub
	End Structure

#Region "Dsp"
												
	''' <summary>
	''' Moves the field (LineDrawFlag 0) or drags one of its eight handles (1 to 8), redraws its
	''' outline, and writes position and size back to WkFm in millimetres. Returns -1 if the shifted
	''' centre leaves the picture or an error occurs, otherwise 0. moveY is ByRef because aspect
	''' correction can change it for the caller.
	''' </summary>
	Function DspFldMove(ByRef PB As PictureBox, ByVal nm As Short, ByVal moveX As Single, ByRef moveY As Single, ByVal Fcol As Color, Optional ByVal LineDrawFlag As Integer = 0) As Short
		
		On Error GoTo Err_Renamed
		
		Dim WdX, WdY As Single
		Dim GolW, GolH As Single
		Dim Col As Color
		Dim TypeNo As Short
		Dim RatioH, kW As Single
		Dim kSig As Integer
		Dim dlt_Sw As Single
		Dim wk As Single
		
		With DspFld(nm - 1)
			WdX = .X + moveX
			WdY = .Y + moveY
			
			'画面外チェック
			If (WdX + .Width / 2 < 0) Or (WdX + .Width / 2 > PB.Width) Or (WdY + .Height / 2 < 0) Or (WdY + .Height / 2 > PB.Height) Then
				DspFldMove = -1
				Exit Function
			End If
			
			'消去
			Col = Color.White
			' XOR-draws the current outline again to erase it before the rectangle changes.
			DrawXorBox(PB, .X, .Y, .Width, .Height, Col, 1, 2)
			
			'元サイズ化
			Select Case LineDrawFlag
				Case 4, 5, 6
					If LineDrawFlag <> 6 Then GolW = moveX
					If LineDrawFlag <> 4 Then GolH = moveY
					
				Case 1, 2, 8
					If LineDrawFlag <> 2 Then
						DspFld(nm - 1).X = DspFld(nm - 1).X + moveX
						GolW = -moveX
					End If
					If LineDrawFlag <> 8 Then
						DspFld(nm - 1).Y = DspFld(nm - 1).Y + moveY
						GolH = -moveY
					End If
					
				Case 3
					GolW = moveX
					GolH = -moveY
					DspFld(nm - 1).Y = DspFld(nm - 1).Y + moveY
					
				Case 7
					GolW = -moveX
					GolH = moveY
					DspFld(nm - 1).X = DspFld(nm - 1).X + moveX
					
				Case 0 'パターンチェンジ
					GoTo Label_PatChange
					
			End Select
			
			'最小サイズ
			TypeNo = GetFldType(nm)
			' Only line fields (type 2) are kept from going negative: the X or Y shift is undone
			' and that size change is dropped. Other types may flip, which GetFldNm handles.
			If (WkFm.FldDt(nm - 1).FldType = 2) Then
				If DspFld(nm - 1).Width + GolW < 0 Then
					If LineDrawFlag = 1 Or LineDrawFlag = 7 Or LineDrawFlag = 8 Then DspFld(nm - 1).X = DspFld(nm - 1).X - moveX
					GolW = 0
				End If
				If DspFld(nm - 1).Height + GolH < 0 Then
					If LineDrawFlag = 1 Or LineDrawFlag = 2 Or LineDrawFlag = 3 Then DspFld(nm - 1).Y = DspFld(nm - 1).Y - moveY
					GolH = 0
				End If
			End If
			
			' Shapes under 2 px in either direction skip the aspect lock, which also avoids
			' dividing by a near-zero width.
			If (Math.Abs(DspFld(nm - 1).Height) < 2) Or (Math.Abs(DspFld(nm - 1).Width) < 2) Then
				RatioH = 0
			Else
				RatioH = Math.Abs(DspFld(nm - 1).Height / DspFld(nm - 1).Width)
			End If
			' Corner handles (1, 3, 5, 7) keep the height-to-width ratio. For width 100, height 50
			' and flag 5 with moveX=20, moveY=3: new height is 120*0.5=60, dlt_Sw=60-50-3=7, so
			' GolH and moveY both become 10.
			If RatioH > 0.01 Then
				Select Case LineDrawFlag
					Case 1, 3, 5, 7
					Case Else : GoTo UserClick
				End Select
				
				kW = DspFld(nm - 1).Width + GolW
				kSig = 1
				
				wk = DspFld(nm - 1).Height + GolH
				If wk < 0 Then kSig = -1
				
				wk = Math.Abs(kW) * RatioH * kSig
				dlt_Sw = wk - DspFld(nm - 1).Height - GolH
				GolH = GolH + dlt_Sw
				moveY = moveY + dlt_Sw
				
				Select Case LineDrawFlag
					Case 1, 3
					Case Else : GoTo UserClick
				End Select
				
				' For top corners the top edge moves, so Y is shifted back by the correction to
				' keep the bottom edge fixed.
				DspFld(nm - 1).Y = DspFld(nm - 1).Y - dlt_Sw
			End If
UserClick: 
			'展開
			DspFld(nm - 1).Width = DspFld(nm - 1).Width + GolW
			DspFld(nm - 1).Height = DspFld(nm - 1).Height + GolH
			
			DrawXorBox(PB, .X, .Y, .Width, .Height, Col, 1, 2)
			
			GoTo Label_PatChange_end
        End With
		
Label_PatChange: 
        With DspFld(nm - 1)
            '消去
            DrawXorBox(PB, WdX, WdY, .Width, .Height, Col, 1, 2)
            FldCrsOnXY(PB, .X, .Y, Fcol)
            FldCrsOnXY(PB, WdX, WdY, Fcol)
            .X = WdX
            .Y = WdY
            frmMain.CsrposOn(.X, .Y, go_picLabel)
        End With
Label_PatChange_end: 
		'フォーマット編集エリアに登録
		With WkFm.FldDt(nm - 1)
			
			Dim dc As Graphics
			dc = PB.CreateGraphics()
			
			' After a resize the absolute pixel rectangle is converted, with PicZoom removed.
			' After a plain move, only the converted delta is added to the stored position. Sizes
			' are stored at ten times millimetres.
			If LineDrawFlag <> 0 Then
				.X = PixelToMM_X(DspFld(nm - 1).X, dc) / PicZoom
				.Y = PixelToMM_Y(DspFld(nm - 1).Y, dc) / PicZoom
				
				Dim tmpW, tmpH As Single
				tmpW = DspFld(nm - 1).Width
				tmpH = DspFld(nm - 1).Height
				
				' Rotated image fields (type 3) map the screen size back to the unrotated frame.
				' With Rot 1, a screen size of w=40, h=20 is stored as width -20, height 40.
				If .FldType = 3 Then
					If .Rot = 1 Then
						wk = tmpW
						tmpW = -tmpH
						tmpH = wk
					ElseIf .Rot = 2 Then 
						tmpW = -tmpW
						tmpH = -tmpH
					ElseIf .Rot = 3 Then 
						wk = tmpW
						tmpW = tmpH
						tmpH = -wk
					End If
				End If
				
				.ImgWidth = PixelToMM_X(tmpW, dc) * 10 / PicZoom
				
				.ImgHeight = PixelToMM_Y(tmpH, dc) * 10 / PicZoom
			Else 
				.X = .X + PixelToMM_X(moveX, dc) / PicZoom
				.Y = .Y + PixelToMM_Y(moveY, dc) / PicZoom
			End If
			
			dc.Dispose()
			
		End With
		
		Exit Function
Err_Renamed: 
		DspFldMove = -1
		
	End Function
	
#End Region
#Region "FldCrosslineOn: フィールドに近接したグラフィックソース"
	''' <summary>
	''' XOR-draws full-height and full-width crosshair lines through the field's origin. Calling it
	''' again removes them.
	''' </summary>
	Sub FldCrsOn(ByRef PB As PictureBox, ByRef nm As Short, ByRef Fcol As Color)
        FldCrsOnXY(PB, DspFld(nm - 1).X, DspFld(nm - 1).Y, Fcol)
	End Sub
	
	Sub FldCrsOnXY(ByRef PB As PictureBox, ByRef X As Single, ByRef Y As Single, ByRef Fcol As Color)
		DrawXorLine(PB, X, 0, X + 0, 0 + PB.Height, Fcol, 1, 0)
		DrawXorLine(PB, 0, Y, 0 + PB.Width, Y + 0, Fcol, 1, 0)
	End Sub
	
	''' <summary>
	''' Marks X on the horizontal ruler picture and Y on the vertical one.
	''' </summary>
	Sub FldScaleOn(ByRef PBh As PictureBox, ByRef PBv As PictureBox, ByRef X As Single, ByRef Y As Single, ByRef Fcol As Color)
		With PBh
			DrawXorLine(PBh, X, 0, X + 0, 0 + .Height, Fcol, 2, 0)
		End With
		With PBv
			DrawXorLine(PBv, 0, Y, 0 + .Width, Y + 0, Fcol, 2, 0)
		End With
	End Sub
#End Region
	
#Region "フィールド属性"
	Function GetFldAtrbt(ByVal FldNm As Short) As Object
		GetFldAtrbt = WkFm.FldDt(FldNm - 1).Atrbt
	End Function
	
	''' <summary>
	''' Scans from the last field to the first, so the one drawn on top wins, and returns 0 if
	''' nothing is hit. Negative sizes are normalised first. Lines only respond within 6 px of an
	''' edge, type 3 gets a 6 px margin, and other types need an exact inside hit.
	''' </summary>
	Function GetFldNm(ByRef NowX As Single, ByRef NowY As Single) As Short
		Dim ix As Short
		Dim nw_FldX, nw_FldEX, nw_FldY, nw_FldEY As Single
		Dim wWidth As Single
		
		GetFldNm = 0
		For ix = DspFldQ To 1 Step -1
			
			With DspFld(ix - 1)
				
				If .Width > 0 Then
					nw_FldX = .X
					nw_FldEX = .X + .Width
				Else
					nw_FldEX = .X
					nw_FldX = .X + .Width
				End If
				
				If .Height > 0 Then
					nw_FldY = .Y
					nw_FldEY = .Y + .Height
				Else
					nw_FldEY = .Y
					nw_FldY = .Y + .Height
				End If
			End With
			
			If WkFm.FldDt(ix - 1).FldType = 2 Then
				wWidth = 6
				
				If (Math.Abs(NowX - nw_FldX) <= wWidth) Or (Math.Abs(NowX - nw_FldEX) <= wWidth) Then
					If (NowY >= nw_FldY - wWidth) And (NowY <= nw_FldEY + wWidth) Then
						GetFldNm = ix
						Exit For
					End If
				ElseIf (Math.Abs(NowY - nw_FldY) <= wWidth) Or (Math.Abs(NowY - nw_FldEY) <= wWidth) Then 
					If (NowX >= nw_FldX - wWidth) And (NowX <= nw_FldEX + wWidth) Then
						GetFldNm = ix
						Exit For
					End If
				End If
				
			Else 
				If WkFm.FldDt(ix - 1).FldType = 3 Then
					wWidth = 6
				Else
					wWidth = 0
				End If
				
				If (NowX >= nw_FldX - wWidth) And (NowX <= nw_FldEX + wWidth) Then
					If (NowY >= nw_FldY - wWidth) And (NowY <= nw_FldEY + wWidth) Then
						GetFldNm = ix
						Exit For
					End If
				End If
			End If
		Next ix
	End Function
	
	''' <summary>
	''' Handle codes run 1 top-left, 2 top-centre, 3 top-right, 4 right-middle, 5 bottom-right, 6
	''' bottom-centre, 7 bottom-left, 8 left-middle, each within 6 px; 0 means none. Only types 2
	''' and 3 have handles.
	''' </summary>
	Function GetFldLinePoint(ByVal FldNm As Short, ByVal NowX As Single, ByVal NowY As Single) As Integer
		Dim wType As Short
		Dim Lft, Ctr, Rgt, Top, Mdl, Btm As Single
		Dim wWidth As Short
		
		wType = GetFldType(FldNm)
		If (wType <> 2) And (wType <> 3) Then
			GetFldLinePoint = 0
			Exit Function
		End If
		
		GetFldLinePoint = 0
		
		With DspFld(FldNm - 1)
			Lft = .X
			Top = .Y
			' Centre handles are disabled by placing them at -30000 when the span is 16 px or
			' less, so they cannot overlap the corners.
			If Math.Abs(.Width) > 16 Then
				Ctr = .X + .Width / 2
			Else
				Ctr = -30000
			End If
			If Math.Abs(.Height) > 16 Then
				Mdl = .Y + .Height / 2
			Else
				Mdl = -30000
			End If
			Rgt = .X + .Width
			Btm = .Y + .Height
			
			wWidth = 6
			
			If (NowY >= Top - wWidth) And (NowY <= Top + wWidth) Then
				If (NowX >= Lft - wWidth) And (NowX <= Lft + wWidth) Then
					GetFldLinePoint = 1
					
				ElseIf (NowX >= Ctr - wWidth) And (NowX <= Ctr + wWidth) Then 
					GetFldLinePoint = 2
					
				ElseIf (NowX >= Rgt - wWidth) And (NowX <= Rgt + wWidth) Then 
					GetFldLinePoint = 3
				End If
				
			ElseIf (NowY >= Mdl - wWidth) And (NowY <= Mdl + wWidth) Then 
				If (NowX >= Lft - wWidth) And (NowX <= Lft + wWidth) Then
					GetFldLinePoint = 8
					
				ElseIf (NowX >= Rgt - wWidth) And (NowX <= Rgt + wWidth) Then 
					GetFldLinePoint = 4
				End If
				
			ElseIf (NowY >= Btm - wWidth) And (NowY <= Btm + wWidth) Then 
				If (NowX >= Lft - wWidth) And (NowX <= Lft + wWidth) Then
					GetFldLinePoint = 7
					
				ElseIf (NowX >= Ctr - wWidth) And (NowX <= Ctr + wWidth) Then 
					GetFldLinePoint = 6
					
				ElseIf (NowX >= Rgt - wWidth) And (NowX <= Rgt + wWidth) Then 
					GetFldLinePoint = 5
				End If
			End If
			
			
			' A near-vertical line folds its corners onto handles 2 and 6 and drops the side
			' handles. A near-horizontal line folds onto 8 and 4 and drops the centres.
			If wType = 2 Then
				If Math.Abs(.Width) < 2 Then
					Select Case GetFldLinePoint
						Case 4, 8
							GetFldLinePoint = 0
						Case 1 To 3
							GetFldLinePoint = 2
						Case 5 To 7
							GetFldLinePoint = 6
					End Select
					
				ElseIf Math.Abs(.Height) < 2 Then 
					Select Case GetFldLinePoint
						Case 2, 6
							GetFldLinePoint = 0
						Case 1, 7, 8
							GetFldLinePoint = 8
						Case 3 To 5
							GetFldLinePoint = 4
					End Select
				End If
			End If
			
		End With
		
	End Function
#End Region
	
#Region "フォーマットファイルからインデックス・ファイル作成"
	''' <summary>
	''' Reads fixed-length records from the format file, registers each record's FmNam with IdStore
	''' under its record number, and writes the index with IdWrite. Returns -1 if FileCheck fails,
	''' showing a message only when it returns 1, otherwise the record count.
	''' </summary>
	Function MakeFmIndex(ByRef FmFile As String, ByRef IdFile As String) As Short
		Dim FMsz As Short
		Dim FlN As Short
		Dim ExCode As Short
		
		'項目リストファイル
		Const MAX_ID = 5000
		
		'項目リストファイル
		Dim IdDt As IdStrct
		
		Dim dt As FmDvStrct
		Dim dummy() As Byte
		Dim q As Short
		Dim qtmp As Object
		Dim wrd As String
		Dim msg As String
		Dim udt As Short

		ExCode = 0
		wrd = "フォーマットファイル読込エラー ( " & FmFile & " )"
		
		'ＩＤファイル初期設定
		With IdDt
			.NamLen = 30
			.flnam = LeftAsc(IdFile, .NamLen)
			.IdLen = .NamLen + 2
			.maxq = MAX_ID
			.dtQ = 0
			.regQ = 0
		End With
		
		FlN = FileCheck(FmFile)
		If FlN <> 0 Then
			If FlN = 1 Then
				msg = "フォーマットデータがありません。" & "作業を中止します。"
				FlN = MsgBox(msg, MsgBoxStyle.Exclamation, wrd)
			End If
			MakeFmIndex = -1
		Else
			
			FMsz = GetFmFileLen()
			FlN = FreeFile
			FileOpen(FlN, FmFile, OpenMode.Random, , , FMsz)
			
			' A trailing partial record counts only if it exceeds half a record. With a record
			' size of 100, a length of 250 gives 2 records and 260 gives 3.
			qtmp = LOF(FlN) \ FMsz
			If LOF(FlN) Mod FMsz > FMsz / 2 Then qtmp = qtmp + 1
			
			
			For q = 1 To qtmp
				
				frmMSG.MsgOn("データ変換中... No." & CStr(q) & "/" & qtmp, "ファイル変換 ( " & FmFile & " )")
				'フォーマット取得
				FileGet(FlN, dt, q)
				
				With dt
					
					udt = q
					Call IdStore(IdDt, dummy, udt, .FmNam, q)
					
					' The stored and registered counts follow udt after each IdStore call.
					IdDt.dtQ = udt
					IdDt.regQ = udt
				End With
			Next q
			
			FileClose(FlN)
			
			ExCode = IdWrite(IdDt, dummy)
			
			frmMSG.MsgOff()
			
			wrd = "インデックスの作成"
			Call frmMSG.MsgOK("完了しました。" & qtmp & "ﾌｧｲﾙ ( " & IdFile & " )", wrd, frmMSG, 0, 0)
			MakeFmIndex = qtmp
		End If
		
	End Function
#End Region
	
#Region "単位変換"
	Private Function ConvPixeltoMM(ByRef px As Single) As Single
		' 25.4 mm divided by 96 pixels per inch is about 0.265 mm per pixel.
		ConvPixeltoMM = px * 0.265 '1/96inch
	End Function
	
	Private Function ConvTwipstoMM(ByRef tp As Single) As Single
		' 25.4 mm divided by 1440 twips per inch is about 0.0176 mm per twip.
		ConvTwipstoMM = tp * 0.0176 ' 1/567Inch
	End Function
#End Region
End Module
