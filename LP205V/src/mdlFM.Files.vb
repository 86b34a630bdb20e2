' Keeps print formats and their print content in fixed-length random-access files, with an
' in-memory index (an ID structure plus byte buffer) that maps registration numbers to record
' numbers. Get/Put routines turn a registration number into a record through that index, call the
' low-level FmDv/Prdt read and write routines, and write the index back only after the data write
' succeeded. FmAllWrite and FmAllRead instead keep a format with its content in a single per-label
' file named after the label. Reads clamp the label ratio and restore the preview scroll bars on
' frmMain, so they must run after that form exists.
Option Strict Off
Option Explicit On
Partial Module mdlFM
	
	
    '印刷フォーマット
    'フォーマット管理
	
    Function GetFmDt(ByRef RegNm As Short, ByRef FmFile As String, ByRef FM As mdlDvPr.FmDvStrct, ByRef ID As mdlID.IdStrct, ByRef Bfr() As Byte) As Short
        Dim MsgBuf As String
        Dim rec As Short
        Dim RtnCode As Short
        ' Registration number 0 means a new, unsaved format, so a blank structure is built and no
        ' file is opened.
        If RegNm = 0 Then
            mdlDvPr.GetFmNewDt(FM)
            RtnCode = 0
        Else
            MsgBuf = "データ読込中、しばらくお待ち下さい"
            frmMSG.MsgOn(MsgBuf, "印刷フォーマット")
            ' The index turns the registration number into the record number in the format file.
            rec = mdlID.GetRecnm(ID, Bfr, RegNm)
            RtnCode = FmDvRead(FmFile, rec, FM)
            frmMSG.MsgOff()
        End If
        GetFmDt = RtnCode
    End Function
	
    Function GetPrDt(ByRef RegNm As Short, ByRef PrFile As String, ByRef FM As mdlDvPr.FmDvStrct, ByRef PrRegNam As String, ByRef PRSN As mdlMain.PrSnStrct, ByRef ID As mdlID.IdStrct, ByRef Bfr() As Byte) As Short
        Dim rec As Short
        Dim RtnCode As Short
        If RegNm = 0 Then
            ' With no registration, record 0 is passed to PrdtRead and PrRegNam is left as
            ' PrdtRead sets it.
            rec = 0
            RtnCode = PrdtRead(PrFile, rec, FM, PrRegNam, PRSN)
        Else
            rec = mdlID.GetRecnm(ID, Bfr, RegNm)
            RtnCode = PrdtRead(PrFile, rec, FM, PrRegNam, PRSN)
            ' For a registered entry, the caller's name is replaced by the format name held in FM
            ' after the read, with trailing nulls removed.
            PrRegNam = BaseLib205.RtrimNull(FM.FmNam)
        End If
        GetPrDt = RtnCode
    End Function
	
    Function PutFmDt(ByRef RegNm As Short, ByRef FmFile As String, ByRef FM As mdlDvPr.FmDvStrct, ByRef ID As mdlID.IdStrct, ByRef Bfr() As Byte, ByRef Smode As Short) As Short
        Dim DbgName As String
        Dim Msg As String
        Dim rec As Short
        Dim RtnCode As Short
        DbgName = "印刷フォーマットデータ"

        ' RegNm is ByRef, so a new entry's number (one past the current highest, e.g. regQ 7 gives
        ' 8) goes back to the caller.
        If RegNm = 0 Then   'インデックス登録作業
            rec = mdlID.GetNewRec(ID, Bfr)
            RegNm = ID.regQ + 1
        Else
            rec = mdlID.GetRecnm(ID, Bfr, RegNm) 'レコードNo.取得
        End If

        ' Record 0 is the index routines' failure value, and the file is left untouched.
        If rec = 0 Then
            Msg = "インデックス処理に失敗しました。作業を中止します。"
            MsgBox(Msg, MsgBoxStyle.Exclamation, DbgName)
            PutFmDt = -1  'False
            Exit Function
        End If

		Msg = "データ書込中、しばらくお待ち下さい"
        frmMSG.MsgOn(Msg, DbgName)
        RtnCode = FmDvWrite(FmFile, rec, FM)
        If RtnCode = 0 Then
            ' The index entry is stored only after the record write returned 0. The data and
            ' registration counts are then raised to at least RegNm, so overwriting an old entry
            ' never lowers them.
            mdlID.IdStore(ID, Bfr, RegNm, FM.FmNam, rec)
            ID.dtQ = BaseLib205.IsMax(ID.dtQ, RegNm)
            ID.regQ = BaseLib205.IsMax(ID.regQ, RegNm)
            If Smode > 0 Then
                mdlID.IdSort(ID, Bfr, Smode)
                ' After sorting, entries have moved, so the entry is looked up again by name; any
                ' nonzero result stops the save before the index is written.
                If mdlID.IdSrch(ID, Bfr, FM.FmNam, 0, RegNm, rec) <> 0 Then
                    Msg = "インデックス処理に失敗しました。作業を中止します。"
                    frmMSG.MsgOff()
                    MsgBox(Msg, MsgBoxStyle.Exclamation, DbgName)
                    PutFmDt = -1  'False
                    Exit Function
                End If
            End If
            ' On success the return value is the index write's result, not the data write's.
            RtnCode = mdlID.IdWrite(ID, Bfr)
        End If
        frmMSG.MsgOff()
        PutFmDt = RtnCode
    End Function
	
    Function PutPrDt(ByRef RegNm As Short, ByRef PrFile As String, ByRef FM As mdlDvPr.FmDvStrct, ByRef PrRegNam As String, ByRef PRSN As mdlMain.PrSnStrct, ByRef ID As mdlID.IdStrct, ByRef Bfr() As Byte, ByRef AtypeF As Short, ByRef Smode As Short) As Short
        Dim DbgName As String
        Dim Msg As String
        Dim rec As Short
        Dim RtnCode As Short
        DbgName = "印字内容データ"

		'印字内容書込 PR
		
		If (RegNm = 0) Then  'インデックス登録作業
            ' Same numbering rules as PutFmDt: 0 asks for a new record and a number one past regQ.
            rec = mdlID.GetNewRec(ID, Bfr)
            RegNm = ID.regQ + 1
        Else
            rec = mdlID.GetRecnm(ID, Bfr, RegNm) 'レコードNo.取得
        End If
		
		If (rec = 0) Then
            Msg = "インデックス処理に失敗しました。作業を中止します。"
            RtnCode = MsgBox(Msg, MsgBoxStyle.Exclamation, DbgName)
            PutPrDt = -1
            Exit Function
        End If
		
		Msg = "データ書込中、しばらくお待ち下さい"
        frmMSG.MsgOn(Msg, DbgName)
		
		' The data record is written whatever AtypeF is. The index is updated only after this
		' write succeeded, and the function returns the result of the last write.
		RtnCode = PrdtWrite(PrFile, rec, FM, PrRegNam, PRSN)
        If (RtnCode = 0 AndAlso AtypeF = 0) Then
            ' Besides the name, the index entry keeps FM.rec, which ties this print content to its
            ' format record.
            mdlID.IdStore2(ID, Bfr, RegNm, PrRegNam, FM.rec, rec)  'インデックス整理
			ID.dtQ = BaseLib205.IsMax(ID.dtQ, RegNm)
            ID.regQ = BaseLib205.IsMax(ID.regQ, RegNm)
			If (Smode > 0) Then
                mdlID.IdSort(ID, Bfr, Smode)
                If (mdlID.IdSrch(ID, Bfr, PrRegNam, 0, RegNm, rec) <> 0) Then
                    Msg = "インデックス処理に失敗しました。作業を中止します。"
                    frmMSG.MsgOff()
                    MsgBox(Msg, MsgBoxStyle.Exclamation, DbgName)
                    PutPrDt = -1  'False
                    Exit Function
                End If
			End If
			RtnCode = mdlID.IdWrite(ID, Bfr)
		End If
		
		frmMSG.MsgOff()
		PutPrDt = RtnCode
	End Function
	
    Function FmRgstSel(ByRef FmFile As String, ByRef PrFile As String, ByRef ID As mdlID.IdStrct, ByRef Bfr() As Byte, ByRef Smode As Short, ByRef RegNm As Short) As Short
        ' Static, so the list reopens at the last chosen position on later calls; it is updated
        ' only when a choice is made.
        Static LstRegNm As Short
        Dim MsgBuf As String
        Dim HitF As Boolean
        Dim RtnCode As Short
        Dim RtnCode2 As Short
		
		Do 
			RegNm = LstRegNm  '前回の続きから表示
			RtnCode = mdlID.IdList(ID, Bfr, "印刷フォーマット登録", RegNm, Smode)
			Select Case RtnCode
				Case -1, 0      'キャンセル
					HitF = True
				Case 1, 2       '選択完了
                    LstRegNm = RegNm  '前回の表示場所を記憶
                    HitF = True
                ' Deletion does not set HitF, so the list shows again after the entry is removed.
                Case 3      'データの削除
                    mdlID.RegDataDel(FmFile, ID, Bfr, RegNm)
                    ' With no format data left, the print data file is deleted as well. That file
                    ' must exist here, or Kill raises an error.
                    If ID.dtQ = 0 Then
                        Kill(PrFile)    'フォーマットデータが１件もなくなったらプリントデータファイル削除
                    End If
                Case 4  '変更書込み
                    RtnCode2 = mdlID.IdWrite(ID, Bfr)
			End Select
			' Once no registrations remain, the loop ends and returns 0, the same as a cancel.
			If ID.regQ < 1 Then
				RtnCode = 0
				Exit Do
			End If
		Loop Until HitF = True 
		FmRgstSel = RtnCode
		
    End Function
	
    Sub PrRgstB(ByRef PrFile As String, ByRef PRID As mdlID.IdStrct, ByRef PrBfr() As Byte, ByRef FmFile As String, ByRef FM As mdlDvPr.FmDvStrct, ByRef FMID As mdlID.IdStrct, ByRef Fmbfr() As Byte, ByRef PrRegNm As Short, ByRef PrRegNam As String, ByRef PRSN As mdlMain.PrSnStrct, ByRef AtypeF As Short, ByRef Smode As Short, ByRef RegNamLockF As Short)
        Dim HitF As Boolean
        Dim KakunF As Boolean
		Dim Printed As Boolean
        Dim RtnCode As Short
        Dim WrtRtn As Short

		' FmChngF is a module-level flag, reset here so only edits made in this session count as
		' changes.
		FmChngF = False
		Do 
            RtnCode = PrCrct(FM, PRID, PrBfr, PrRegNam, PRSN, AtypeF, RegNamLockF)
			If (RtnCode = FmSelCancel) Then
				HitF = True
			Else
				' Saving happens when a copy is requested, or when editing ends with changes made.
				' A copy resets PrRegNm to 0 so it is saved as a new registration.
				KakunF = ((FmCopyF) Or (RtnCode = FmSelEnd And FmChngF))
				If (KakunF) Then
					If (FmCopyF) Then PrRegNm = 0
					' Data type 1 saves each label as its own .lpv file under DataPath. Otherwise
					' the indexed print file is written, but only when AtypeF is nonzero.
					If (mdlMain.FmDataType = 1) Then    '個別ファイル保存
                        WrtRtn = FmAllWrite(mdlMain.DataPath, ".lpv", PrRegNam, FM, PRSN)
                    Else    ' V1.1.5 updated
                        If (AtypeF) Then WrtRtn = PutPrDt(PrRegNm, PrFile, FM, PrRegNam, PRSN, FMID, Fmbfr, AtypeF, Smode)
					End If
				End If
				Select Case RtnCode
					Case FmSelEnd
                        HitF = True
                    Case FmSelPrint
                        frmMain.FormSet(1)
                        PrDtMainSet(FM, PrRegNam, PRSN)
                        WrtRtn = mdlMain.SnglPrint(FM, PRSN, Printed)  '単票印刷プレビュー
                        ' Content is saved and pushed back to the main form only when the preview
                        ' reports that printing took place.
                        If (Printed) Then
                            If (mdlMain.FmDataType = 1) Then    '個別ファイル保存
                                WrtRtn = FmAllWrite(mdlMain.DataPath, ".lpv", PrRegNam, FM, PRSN)
                            Else    ' V1.1.5 updated
                                If (AtypeF) Then WrtRtn = PutPrDt(PrRegNm, PrFile, FM, PrRegNam, PRSN, FMID, Fmbfr, AtypeF, Smode)
                            End If
                            PrDtMainSet(FM, PrRegNam, PRSN)
                        End If

                    Case FmSelPrRsv
                        ' A zero result from the reservation means it was accepted. The
                        ' confirmation shows for half a second and is then removed.
                        If (RsvSet(PrRegNm, PrRegNam) = 0) Then 'V2.0.4O 印刷予約可能だったら
                            frmMSG.MsgOn("印刷予約しました。", "")
                            Call BaseLib205.WaitSub(0.5)
                            frmMSG.MsgOff()
                        End If
                End Select
            End If
            ' With AtypeF set and fewer than two registered formats, the loop ends after one pass.
            If ((AtypeF <> 0) AndAlso FMID.regQ < 2) Then
                Exit Do
            End If
		Loop Until HitF = True 
		
    End Sub
	
    Function PrDtSelect(ByRef PrFile As String, ByRef FmFile As String, ByRef FM As mdlDvPr.FmDvStrct, ByRef FMID As mdlID.IdStrct, ByRef Fmbfr() As Byte, ByRef PrRegNam As String, ByRef PRSN As mdlMain.PrSnStrct, ByRef LstRegNm As Short) As Short
    End Function

    Function FmDvRead(ByRef file As String, ByRef rec As Short, ByRef FM As mdlDvPr.FmDvStrct) As Short
        Dim FNum As Object
        Dim Msg As String
        Dim RecMx As Object
        Dim DbgName As String
        Dim RtnCode As Short

        DbgName = "フォーマットファイル読込エラー ( " & file & " )"

        ' FileCheck result 1 is a missing file, which gets a message. Any other nonzero result
        ' fails without one.
        RtnCode = BaseLib205.FileCheck(file)
        If RtnCode <> 0 Then
            If RtnCode = 1 Then '        ６３ :  該当するファイルがありません
                Msg = "フォーマットデータがありません。作業を中止します。"
                RtnCode = MsgBox(Msg, MsgBoxStyle.Exclamation, DbgName)
            End If
            FmDvRead = -1
            Exit Function
        End If


        FNum = FreeFile

        FileOpen(FNum, file, OpenMode.Random, , , FmDvFileLen)

        ' The record count rounds up a partial tail only when it is more than half a record. With
        ' a 1000-byte record length, a 2600-byte file gives 2 full records plus 600 bytes, and 600
        ' > 500 makes RecMx 3. A 2400-byte file stays at 2.
        RecMx = LOF(FNum) \ FmDvFileLen
        If Not ((LOF(FNum) Mod FmDvFileLen) <= FmDvFileLen / 2) Then
            RecMx = RecMx + 1
        End If
        ' Reading allows only records 1 to RecMx. Writing (FmDvWrite) also allows RecMx + 1 to
        ' append.
        If rec > RecMx Or rec < 1 Then
            FileClose(FNum)
            Msg = "レコードNo.が異常です。作業を中止します。"
            RtnCode = MsgBox(Msg, MsgBoxStyle.Exclamation, DbgName)
            FmDvRead = -1
            Exit Function
        End If

        FileGet(FNum, FM, rec)

        FileClose(FNum)

        ' The record number is stored in the structure after reading, so later writes of this
        ' format (e.g. PrdtWrite's FmRec) point back to it.
        FM.rec = rec


        ' Out-of-range ratios, below 0.1 or above MaxLabelRatio, fall back to 1 before the main
        ' form takes the value.
        If (FM.LabelRatio > MaxLabelRatio) Or (FM.LabelRatio < 0.1) Then
            FM.LabelRatio = 1
        End If
        frmMain.LabelRatio = FM.LabelRatio

        ScrlBarInitSet(FM)

        FmDvRead = 0
    End Function
	
	Private Sub TestFmDt(ByRef FM As mdlDvPr.FmDvStrct)
		Dim i As Short
		i = 0
        ' Fills field 0 with fixed image-field values: type 3, a 500 by 300 size and no rotation.
        With FM.FldDt(i)
            .FldType = 3
            .FontName = BaseLib205.LeftAsc("LpBanner.gif", 30)
            .ImgWidth = 500
            .ImgHeight = 300
            .Rot = 0
        End With
	End Sub
	
    Function GetFmRegName(ByVal file As String) As String
        Dim name, path As String
        Dim pos As Short
        path = ""
        name = ""
        Call BaseLib205.GetPathFile(file, path, name)
        ' Cuts at the first dot, so "a.b.lpv" gives "a". A name with no dot is returned whole.
        pos = InStr(name, ".")
        If pos > 0 Then name = Left(name, pos - 1)
        GetFmRegName = name
    End Function
	
    Function DeleteFmData(ByVal RegName As String) As Short
        Dim Finfo As IO.FileInfo
        Dim fpath As String

        ' Returns 0 only when the .lpv file existed and was deleted. A missing file or any
        ' exception gives -1.
        Try
            fpath = BaseLib205.LinkPathFile(DataPath, RegName & ".lpv")
            Finfo = New IO.FileInfo(fpath)
            If Finfo.Exists Then
                Finfo.Delete()
                DeleteFmData = 0
            Else
                DeleteFmData = -1
            End If
        Catch ex As Exception
            DeleteFmData = -1
        End Try

    End Function

    Function FmAllWrite(ByRef Dpath As String, ByVal Prm As String, ByRef RegName As String, ByRef FM As mdlDvPr.FmDvStrct, ByRef PRSN As mdlMain.PrSnStrct) As Short
        Dim dt As String
        Dim file As String
        Dim FNum As Integer
        Dim ALL As New mdlDvPr.FmAllStrct
        Dim i As Short
        Dim MaxFName As String
		Dim PRT As New mdlDvPr.PrdtStrct
        Dim WkStr As String
        Dim RtnCode As Short
		
		PRT.PrNam = RegName
		PRT.FmRec = 1
		' Field contents are joined with the separator Chr(3) & "1" before the first field and
		' after each field. Fields "A" and "B" become sep A sep B sep. Fields with a variable type
		' are first rewritten by SetVarData.
		dt = Chr(3) & "1"
		For i = 1 To FM.fldQ
			WkStr = PRSN.PrDt(i - 1)
			If PRSN.VarType_Renamed(i - 1) <> 0 Then
                SetVarData(PRSN.VarType_Renamed(i - 1), WkStr, PRSN.SnData(i - 1), PRSN.VarDt(i - 1))
            End If
            dt = dt & WkStr & Chr(3) & "1"
        Next
        ' The joined text is cut to PrDataLen by LeftAsc, so fields past that length are lost.
        PRT.PrData = BaseLib205.LeftAsc(dt, PrDataLen)
		
		
		ALL.FM = FM
		ALL.PR = PRT

        file = BaseLib205.LinkPathFile(Dpath, RTrim(RegName) & Prm)

        MaxFName = mdlMain.FmDispName & "書込みエラー ( " & file & " )"


        RtnCode = BaseLib205.FileCheck(file)
        ' Only a negative FileCheck result fails. A missing file (1) is fine, because opening in
        ' Random mode creates it.
        If RtnCode < 0 Then
            FmAllWrite = -1
            Exit Function
        End If

        FNum = FreeFile()

        FileOpen(FNum, file, OpenMode.Random, , , FmAllFileLen)
        ' The whole label (format plus content) is the single record 1 of its file.
        FilePut(FNum, ALL, 1)
        FileClose(FNum)

        FmAllWrite = 0
    End Function

    Function FmAllRead(ByRef Dpath As String, ByRef Prm As String, ByRef RegName As String, ByRef FM As mdlDvPr.FmDvStrct, ByRef PRSN As mdlMain.PrSnStrct) As Short
        Dim i, j As Short
        Dim MaxFName As String
        Dim file As String
        Dim FNum As Integer
        Dim WkStr As String
        Dim ALL As New mdlDvPr.FmAllStrct
        Dim path As String
        Dim name As String
        Dim FalName As String
        Dim PRT As New mdlDvPr.PrdtStrct
        Dim RtnCode As Short


        file = BaseLib205.LinkPathFile(Dpath, RTrim(RegName) & Prm)

        MaxFName = "ラベルデータ読込エラー ( " & file & " )"

        RtnCode = BaseLib205.FileCheck(file)
        If RtnCode <> 0 Then
            If RtnCode = 1 Then '        ６３ :  該当するファイルがありません
                name = "ラベルデータがありません。"
                RtnCode = MsgBox(name, MsgBoxStyle.Exclamation, MaxFName)
            End If
            FmAllRead = -1
            Exit Function
        End If

        FNum = FreeFile()
        FileOpen(FNum, file, OpenMode.Random, , , FmAllFileLen)
        FileGet(FNum, ALL, 1)
        FileClose(FNum)

        path = Nothing
        name = Nothing
        ' The file name wins over the stored format name: if they differ, FmNam is replaced by the
        ' cleaned file name, cut to 30 by LeftAsc.
        GetPathFile(file, path, name)
        FalName = ClearPrimName(name)
        If RTrim(ALL.FM.FmNam) <> FalName Then
            ALL.FM.FmNam = BaseLib205.LeftAsc(FalName, 30)
        End If

        FM = ALL.FM

        PRT = ALL.PR
        ConvPrdt(PRT)
        ' Skips the leading separator, then each pass takes the text up to the next separator as
        ' one field and drops it together with the separator.
        WkStr = Mid(PRT.PrData, Len(Chr(3) & "1") + 1)
        For j = 1 To FM.fldQ
            i = InStr(WkStr, Chr(3) & "1")
			' When the separators run out before fldQ fields are read, the remaining fields are
			' cleared and get variable type 0.
			If (i = 0) Then
                PRSN.PrDt(j - 1) = ""
                PRSN.VarType_Renamed(j - 1) = 0
            Else
                PRSN.PrDt(j - 1) = Left(WkStr, i - 1)
                GetVarData(PRSN.PrDt(j - 1), PRSN, j)
                WkStr = Mid(WkStr, i + Len(Chr(3) & "1"))
            End If
		Next 

        If (FM.LabelRatio > MaxLabelRatio) Or (FM.LabelRatio < 0.1) Then
            FM.LabelRatio = 1
        End If
        frmMain.LabelRatio = FM.LabelRatio

        ScrlBarInitSet(FM)
        ' The background image is chosen from the format name, which may have just been replaced
        ' by the file name.
        SetNowBkGrndImg(ALL.FM.FmNam)
        FmAllRead = 0
	End Function
	
    Private Sub ScrlBarInitSet(ByVal FM As mdlDvPr.FmDvStrct)
        With frmMain
            With .hscPrv
                ' Stored scroll positions outside the bar's range reset to its minimum. Values in
                ' range are truncated by Fix, e.g. 12.7 becomes 12.
                If (FM.ScrlX < .Minimum) Or (FM.ScrlX > .Maximum) Then
                    .Value = .Minimum
                Else
                    .Value = CInt(Fix(FM.ScrlX))
                End If
                .SmallChange = 1
            End With
            With .vscPrv
                If (FM.ScrlY < .Minimum) Or (FM.ScrlY > .Maximum) Then
                    .Value = .Minimum
                Else
                    .Value = CInt(Fix(FM.ScrlY))
                End If
                .SmallChange = 1
            End With
        End With

    End Sub

    Private Sub ConvPrdt(ByRef Prdt As mdlDvPr.PrdtStrct)
		Dim WkStr As String
		Dim p As Short
		Dim fld As String
		' Converts content that uses CRLF as the field separator into the Chr(3) & "1" form, and
		' only when the data begins with CRLF. CRLF "A" CRLF "B" becomes sep A sep B, which
		' matches what FmAllRead expects. Data not starting with CRLF is left unchanged.
		If (Left(Prdt.PrData, Len(vbCrLf)) = vbCrLf) Then
			WkStr = Prdt.PrData
			fld = ""
			Do 
				p = InStr(WkStr, vbCrLf)
				If (p > 0) Then
					fld = fld & Left(WkStr, p - 1) & Chr(3) & "1"
					WkStr = Mid(WkStr, p + Len(vbCrLf))
				Else
					fld = fld & WkStr
				End If
			Loop While p > 0
			Prdt.PrData = fld
		End If
	End Sub
	
    Function FmDvWrite(ByRef file As String, ByRef rec As Short, ByRef FM As mdlDvPr.FmDvStrct) As Short
        Dim FNum As Integer
        Dim Msg As String
        Dim RecMx As Integer
        Dim DbgName As String
        Dim RtnCode As Short

        DbgName = "フォーマットファイル書込みエラー ( " & file & " )"

        RtnCode = BaseLib205.FileCheck(file)
        If RtnCode < 0 Then
            FmDvWrite = -1
            Exit Function
        End If

        FNum = FreeFile()

        FileOpen(FNum, file, OpenMode.Random, , , FmDvFileLen)

        RecMx = LOF(FNum) \ FmDvFileLen
        If Not ((LOF(FNum) Mod FmDvFileLen) <= FmDvFileLen / 2) Then
            RecMx = RecMx + 1
        End If
        ' Writing allows RecMx + 1, so a record can be appended directly after the last one.
        ' Anything further out, or below 1, is refused.
        If rec > RecMx + 1 Or rec < 1 Then
            FileClose(FNum)
            Msg = "レコードNo.が異常です。作業を中止します。"
            RtnCode = MsgBox(Msg, MsgBoxStyle.Exclamation, DbgName)
            FmDvWrite = -1
            Exit Function
        End If

        ' FM.rec is set before FilePut, so the stored record carries its own record number.
        FM.rec = rec

        FilePut(FNum, FM, rec)

        FileClose(FNum)

        FmDvWrite = 0
    End Function
	
    Function PrdtWrite(ByRef file As String, ByRef rec As Short, ByRef FM As mdlDvPr.FmDvStrct, ByRef PrRegNam As String, ByRef PRSN As mdlMain.PrSnStrct) As Short
        Dim dt As String
        Dim FNum As Object
        Dim PRT As mdlDvPr.PrdtStrct
        Dim Msg As String
        Dim RecMx As Short
        Dim i As Short
        Dim WkStr As String
        Dim DbgName As String
        Dim RtnCode As Short

        DbgName = ""

        RtnCode = BaseLib205.FileCheck(file)
        If RtnCode < 0 Then
            PrdtWrite = -1
            Exit Function
        End If

        ' The name is cut to 30 by LeftAsc. FmRec links this content to the format record it was
        ' entered for.
        PRT.PrNam = BaseLib205.LeftAsc(PrRegNam, 30)
        PRT.FmRec = FM.rec
        dt = Chr(3) & "1"
        For i = 1 To FM.fldQ
            WkStr = PRSN.PrDt(i - 1)
            If PRSN.VarType_Renamed(i - 1) <> 0 Then
                SetVarData(PRSN.VarType_Renamed(i - 1), WkStr, PRSN.SnData(i - 1), PRSN.VarDt(i - 1))
            End If
            dt = dt & WkStr & Chr(3) & "1"
        Next
        PRT.PrData = BaseLib205.LeftAsc(dt, PrDataLen)

        FNum = FreeFile()
		
        FileOpen(FNum, file, OpenMode.Random, , , PrFileLen)
		
        ' Here the record count is plain integer division with no half-record rounding, and rec
        ' may be at most one past it.
        RecMx = LOF(FNum) \ PrFileLen
        If rec > RecMx + 1 Or rec < 1 Then
            FileClose(FNum)
            Msg = "レコードNo.が異常です。作業を中止します。"
            RtnCode = MsgBox(Msg, MsgBoxStyle.Exclamation, DbgName)
            PrdtWrite = -1
            Exit Function
        End If

        'Ok.. Write the printed results into a designated file.
        FilePut(FNum, PRT, rec)

        FileClose(FNum)


        PrdtWrite = 0
	End Function
End Module
