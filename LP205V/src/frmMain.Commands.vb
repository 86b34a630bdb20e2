' Handles the main form's commands. WorkSelPrcs takes the pending menu code (MenuSel) or work mode
' (WorkSelF), first offers to save an edited label, then turns the menu code into a work mode and
' dispatches to printing, print reservation, correction, label registration or label-status work.
' AllEndPrcs is the single shutdown path: it may ask to save, writes window position and the
' current selection through InitWrite, writes reservations if they changed, and calls
' Application.Exit. WorkSelPrcs uses it for menu 1800 and after any trapped error. ErrTrapPrcs
' reports the failing routine's tag and saves a timestamped backup of unsaved file-type data. The
' form event handlers keep size and position within limits, confirm a user close, and map Ctrl+Z
' to the undo button.
Option Strict Off
Option Explicit On

Imports BaseLib205
Imports DataGrid205

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "宣言"

    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    '■ 機能:ワークセレクト処理
    '■ 戻値:
    '■ 備考:
    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    Private Sub WorkSelPrcs()

        ' Any runtime error jumps to ErrorHandler, which reports through ErrTrapPrcs and then runs
        ' AllEndPrcs, whose save prompt can still stop the exit.
        On Error GoTo ErrorHandler

        Dim Rslt As Short

        ' In the WorkSelPrint branch, 1 is single print (SnglPrint), 2 reservation print
        ' (RsvPrint) and 3 file print (FilePrint). In WorkSelLblRgst it holds the selection
        ' result: -1 cancels, 0 or 1 loads an existing label, and 2 creates a new one.
        Dim PrintMode As Short
        ' True when the menu code already fixed PrintMode, so the print-kind question is skipped.
        ' For menu 1200 it also makes WorkSelLblRgst skip the file or label chooser and go
        ' straight to the new-label branch with PrintMode 2.
        Dim PrintModeSet As Boolean
        Dim LabelStat As Boolean
        ' 0 means nothing to save, 1 means save without asking, and 2 means ask first through
        ' SelectLblSave. Menu codes listed without an assignment leave it at 0.
        Dim LabelOk As Short
        Dim SortMod As Short
        Dim MsgBuf As String
        Dim RtnBuf As String
        Dim Len As Integer
        Dim Recnm As Short
        Dim Idd As IdStrct
        Dim IDDd() As Byte

        ' LblSel may change SortMod, as the check after that call shows, so the value is written
        ' back to IT.PrdtSortF at the end.
        SortMod = IT.PrdtSortF

        FldFrameOffAll()
        CsrLineOff()

        ' Position is recorded only in the Normal state, so a maximized or minimized window does
        ' not overwrite the stored coordinates.
        With Me
            If .WindowState = System.Windows.Forms.FormWindowState.Normal Then
                IT.FormPosX(0) = .Left
                IT.FormPosY(0) = .Top
            End If
        End With

        ' With unsaved edits, ChangeFmPr runs before the zoom and scroll comparisons below.
        If FmChangeF = True Then
            ChangeFmPr(FMDV, PRSN)
        End If

        ' A zoom change since the last check counts as an edit: FMDV gets the new ratio and
        ' FmChangeF is raised, so the save handling below runs.
        If KpRatio <> Me.LabelRatio Then
            FMDV.LabelRatio = Me.LabelRatio
            KpRatio = Me.LabelRatio
            FmChangeF = True
        End If
        ' Scroll positions go into FMDV in SmallChange units, e.g. a Value of 120 with SmallChange
        ' 20 stores 6. The raw Values are kept in KpScrlX and KpScrlY for the next comparison.
        If KpScrlX <> Me.hscPrv.Value Or KpScrlY <> Me.vscPrv.Value Then
            FMDV.ScrlX = Me.hscPrv.Value / Me.hscPrv.SmallChange
            FMDV.ScrlY = Me.vscPrv.Value / Me.vscPrv.SmallChange
            KpScrlX = Me.hscPrv.Value
            KpScrlY = Me.vscPrv.Value
            FmChangeF = True
        End If

        ' The menu code decides how unsaved changes are handled. 1400 saves silently; 1100, 1200,
        ' 1800 and unlisted codes ask first; the other listed codes leave the changes alone.
        ' Without a menu code, only label registration asks.
        If FmChangeF = True Then
            ' WkFm keeps the view too: ChangeFmPr hands it back to FMDV at the next field change.
            ChangeFmPr2(FMDV, PRSN)

            If MenuSel <> 0 Then
                Select Case MenuSel
                    Case 1400
                        LabelOk = 1
                    Case 1500
                    Case 1100, 1200
                        LabelOk = 2
                    Case 1800
                        LabelOk = 2
                    Case 1300, 2100
                    Case 2500, 2700, 4100, 4300
                    Case Else
                        LabelOk = 2
                End Select
            Else
                Select Case WorkSelF
                    Case WorkSelLblRgst
                        LabelOk = 2
                    Case Else
                End Select
            End If

            If LabelOk <> 0 Then
                If LabelOk = 2 Then
                    ' A result of 1 means save and 0 means continue without saving. Any other
                    ' value cancels the whole command: MenuSel is cleared and WorkSelF becomes -1,
                    ' so later steps fall through to Case Else.
                    Rslt = mdlMain.SelectLblSave()
                    If Rslt = (1) Then
                        LabelOk = 1
                    ElseIf Rslt = (0) Then
                        LabelOk = 0
                    Else
                        LabelOk = 0
                        MenuSel = 0
                        WorkSelF = -1
                    End If
                End If

                If LabelOk = 1 Then
                    ' Only a 0 result counts as success: the change flag is cleared and SaveMsgOn
                    ' runs. On failure FmChangeF stays True, so the next command asks again. The
                    ' beep sounds in both cases.
                    Rslt = FmDtSave(RegName, PRSN, PrdtRegNm)
                    Beep()
                    If Rslt = 0 Then
                        FmChangeF = False
                        LabelOk = 0
                        SaveMsgOn()
                    End If
                End If
            End If
        End If

        ' WorkSelF is reset to -1 first, so menu codes that do their work inline and set no work
        ' mode end the routine at the check below.
        If MenuSel <> 0 Then
            WorkSelF = -1
            Select Case MenuSel
                Case 1100 'ﾗﾍﾞﾙ登録ﾒﾆｭｰ
                    WorkSelF = WorkSelLblRgst
                Case 1200 'ﾗﾍﾞﾙ上書保存
                    WorkSelF = WorkSelLblRgst '保存処理
                    PrintModeSet = True
                    PrintMode = 2
                Case 1300 '補正スタート（補正データ保存）
                    WorkSelF = WorkSelCrct
                Case 1400 '終了画面
                    MenuSel = 0
                    WorkSelF = -1
                Case 1500 '新規保存
                    ' A successful new save also becomes the title-bar name. On failure the label
                    ' stays marked as changed.
                    Rslt = FmNewSave(RegName, FMDV, PRSN)
                    If Rslt = 0 Then
                        IT.FmDataName = RegName 'タイトルバー用
                        FmChangeF = False
                    End If
                    MenuSel = 0
                    WorkSelF = -1
                Case 1600 'データパス変更
                    ' After a successful data path change the whole startup (StartPrcs) runs
                    ' again, and a negative result from it shuts the program down.
                    Rslt = ChangeDataPath()
                    If Rslt = 0 Then
                        SystemChangeF = True
                        If StartPrcs() < 0 Then
                            AllEndPrcs()
                            Exit Sub
                        End If
                    End If
                    MenuSel = 0
                    WorkSelF = -1
                Case 1800 '終了
                    ' The save question for this code was already handled above through LabelOk 2.
                    ' Clearing the flag stops AllEndPrcs from asking a second time.
                    FmChangeF = False
                    AllEndPrcs()
                    Exit Sub
                Case 2100 'ﾗﾍﾞﾙ印刷 
                    WorkSelF = WorkSelPrint
                    PrintModeSet = True
                    PrintMode = 1
                Case 2200 '予約印刷
                    ' Reservation printing needs at least one reserved entry in RsvQ. Otherwise
                    ' only a message is shown and WorkSelF stays -1.
                    If RsvQ < 1 Then
                        Beep()
                        MsgBox("印刷予約データがありません。", MsgBoxStyle.OkOnly, "予約印刷")
                    Else
                        WorkSelF = WorkSelPrint
                        PrintModeSet = True
                        PrintMode = 2
                    End If
                Case 2300 '印刷［ファイル指定］
                    WorkSelF = WorkSelPrint
                    PrintModeSet = True
                    PrintMode = 3
                Case 2500 '印刷予約設定
                    WorkSelF = WorkSelPrRsv
                Case 2700 'ラベルサイズ
                    ' Only when PrinterSetCDL returns 1 are the paper sizes reloaded and the size
                    ' combo box on frmLabelStat2 cleared before PpSizeSet fills it again.
                    If PrinterSetCDL() = 1 Then
                        PPSZQ = InitPaperSize(PPSZ)
                        With frmLabelStat2.cboStSize
                            .Items.Clear()
                        End With
                        PpSizeSet(frmLabelStat2.cboStSize) 'mdlMain
                    End If
                ' Utility codes clear FmChangeF and call UndoFM before Utility runs with the code.
                ' If SystemChangeF is set afterwards, startup runs again.
                Case 3000 To 3900
                    FmChangeF = False
                    UndoFM()
                    Utility(MenuSel)
                    If SystemChangeF = True Then
                        If StartPrcs() < 0 Then
                            AllEndPrcs()
                            Exit Sub
                        End If
                    End If

                Case 4100
                    'ﾍﾙﾌﾟ
                    ShowHhelp(Me.Handle.ToInt32, HelpFile)

                Case 4300 'バージョン情報ウィンドウオープン
                    With frmSplash
                        .SplashOn(ProgramName, ProgramFile, Version, Provider, 1)
                    End With
            End Select

            ' MenuSel is consumed here so the same command is not handled twice. A WorkSelF still
            ' at -1 means the command is finished.
            MenuSel = 0

            If WorkSelF = -1 Then
                Exit Sub
            End If
        End If

        ' Printing, reservation and correction need at least one field on the label (FMDV.fldQ).
        ' With none, the user is told to register content and the work mode is cancelled.
        Select Case WorkSelF
            Case WorkSelPrint, WorkSelPrRsv, WorkSelCrct
                If FMDV.fldQ < 1 Then
                    MsgBuf = "印字内容を登録してください。（ラベル上で右クリック）"
                    Rslt = MsgBox(MsgBuf, MsgBoxStyle.Exclamation, "ﾌｨｰﾙﾄﾞ未登録ｴﾗｰ")
                    WorkSelF = -1
                    Exit Sub
                End If

        End Select

        Select Case WorkSelF
            Case WorkSelPrint

                ' The print kind is asked only when reservations exist and are not disabled, or
                ' when file printing is enabled; otherwise it is a single print. Because And binds
                ' tighter than Or, IT.FilePrSelMode > 0 alone is enough to show the question.
                If PrintModeSet <> True Then
                    If NoRsvPrFlag = False And RsvQ > 0 Or IT.FilePrSelMode > 0 Then
                        PrintMode = SelectPr(RsvQ, IT.FilePrSelMode)
                        LabelScaleOn(1, 1)
                    Else
                        PrintMode = 1
                    End If
                    ' Reservation and file printing end with UndoFM, and reservation printing also
                    ' reloads the label, so unsaved edits are offered for saving first. A cancel
                    ' (neither 1 nor 0) abandons the print.
                    If FmChangeF = True And (PrintMode = 2 Or PrintMode = 3) Then
                        Rslt = SelectLblSave()
                        If Rslt = (1) Then
                            Rslt = FmDtSave(RegName, PRSN, PrdtRegNm)
                            If Rslt = 0 Then
                                FmChangeF = False
                            End If
                        ElseIf Rslt <> (0) Then
                            PrintMode = 0
                            MenuSel = 0
                            WorkSelF = -1
                            Exit Sub
                        End If
                    End If
                End If

                Select Case PrintMode
                    Case 1
                        Rslt = SnglPrint(FMDV, PRSN, LabelStat) 'メイン印刷
                        PrDtMainSet(FMDV, RegName, PRSN) 'ﾊﾟﾗﾒｰﾀメイン画面設定
                    Case 2
                        ' Unless RsvPrint returns -2, the label is reloaded afterwards. File-type
                        ' data (FmDataType 1) rereads the .lpv set named by RegName; other data is
                        ' reread through GetPrDt by PrdtRegNm.
                        Rslt = RsvPrint(RsvQ, RSV, FMDV, FMID, Fmbfr) 'メイン印刷
                        If Rslt <> -2 Then
                            UndoFM()
                            If FmDataType = 1 Then
                                FmAllRead(DataPath, ".lpv", RegName, FMDV, PRSN)
                            Else
                                'ﾌｫｰﾏｯﾄﾃﾞｰﾀ
                                Rslt = GetPrDt(PrdtRegNm, PrFile, FMDV, RegName, PRSN, FMID, Fmbfr)
                            End If
                        End If
                        PrDtMainSet(FMDV, RegName, PRSN) 'ﾊﾟﾗﾒｰﾀメイン画面設定
                    Case 3
                        ' A -2 result skips UndoFM. The label view and the variable-field frames
                        ' are redrawn either way.
                        Rslt = FilePrint(FMDV, PRSN, LabelStat) 'メイン印刷
                        If Rslt <> -2 Then UndoFM()
                        LabelScaleOn(1, 1) 'ﾗﾍﾞﾙ画面（クリア・枠も）
                        VarStrFrameOn() '変化項目枠表示
                End Select

            Case WorkSelPrRsv
                ' A 0 result from RsvSet goes straight on to RsvPrint, with the same reload as
                ' reservation printing. Any other result only redraws the variable-field frames.
                Rslt = RsvSet(PrdtRegNm, RegName) '登録モードセット
                LabelScaleOn(1, 1) 'ﾗﾍﾞﾙ画面（クリア・枠も）
                If Rslt = 0 Then '登録されていても一度印刷画面へ
                    Rslt = RsvPrint(RsvQ, RSV, FMDV, FMID, Fmbfr) 'メイン印刷
                    If Rslt <> -2 Then
                        UndoFM()
                        If FmDataType = 1 Then
                            FmAllRead(DataPath, ".lpv", RegName, FMDV, PRSN)
                        Else
                            'ﾌｫｰﾏｯﾄﾃﾞｰﾀ
                            Rslt = GetPrDt(PrdtRegNm, PrFile, FMDV, RegName, PRSN, FMID, Fmbfr)
                        End If
                    End If
                    PrDtMainSet(FMDV, RegName, PRSN) 'ﾊﾟﾗﾒｰﾀメイン画面設定
                Else
                    VarStrFrameOn() '変化項目枠表示
                End If
            Case WorkSelCrct
                ' Correction runs UndoFM(1), then PrRgstB with the current sort mode, then
                ' refreshes the main parameter panel.
                UndoFM(1)
                PrRgstB(PrFile, Idd, IDDd, FmFile, FMDV, FMID, Fmbfr, PrdtRegNm, RegName, PRSN, 1, SortMod, 1)
                PrDtMainSet(FMDV, RegName, PRSN) 'ﾊﾟﾗﾒｰﾀメイン画面設定

            Case WorkSelLblRgst
                If PrintModeSet <> True Then '印刷時は上書保存・登録処理ﾊﾟｽ
                    ' DataPath is kept in RtnBuf, so a negative GetFmFileName result restores it.
                    ' A changed folder is passed on to the image path, the stored data path, the
                    ' file names and the INI file.
                    If FmDataType = 1 Then
                        RtnBuf = DataPath
                        Rslt = GetFmFileName(RegName)
                        If Rslt < 0 Then
                            DataPath = RtnBuf
                        Else
                            If RtnBuf <> DataPath Then
                                ImageFilePath = DataPath & "images\"
                                DataPathWrite()
                                FileNamSet()
                                FmFileNamSet()
                                IT.FmDataName = RegName 'タイトルバー用
                                InitWrite(InitFile, IT) 'INIファイル書出
                            End If
                        End If
                        ' The chooser result maps to a mode: negative gives -1 (cancel), 1 gives 2
                        ' (new label), and anything else gives 1 (load existing).
                        If Rslt < 0 Then
                            PrintMode = -1
                        ElseIf Rslt = 1 Then
                            PrintMode = 2
                        Else
                            PrintMode = 1
                        End If
                    Else
                        'ﾌｫｰﾏｯﾄ
                        KpSortMode = SortMod
                        ' For format data LblSel returns the mode directly. If it changed the sort
                        ' mode to a positive value, the index is sorted and written again, then
                        ' the selected entry is searched again by name. A non-zero IdSrch result
                        ' cancels with PrintMode -1.
                        PrintMode = LblSel(FmFile, PrFile, FMID, Fmbfr, SortMod, PrdtRegNm)
                        If KpSortMode <> SortMod And SortMod > 0 Then
                            frmMSG.MsgOn("データ書込中、しばらくお待ち下さい", "ﾌｫｰﾏｯﾄﾃﾞｰﾀのｿｰﾄ")
                            Len = FMID.IdLen
                            ' The name is read before IdSort changes the order. Entry n starts at
                            ' byte IdLen*(n-1)+1, e.g. IdLen 40 and entry 3 start at byte 81, and
                            ' NamLen bytes are taken from there.
                            RegName = ConvToUnicode(MidByte(Fmbfr, Len * (PrdtRegNm - 1) + 1, FMID.NamLen))
                            IdSort(FMID, Fmbfr, SortMod)
                            Rslt = IdWrite(FMID, Fmbfr)
                            If IdSrch(FMID, Fmbfr, RegName, 0, PrdtRegNm, Recnm) <> 0 Then
                                MsgBox("インデックス処理に失敗しました。作業を中止します。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ﾃﾞｰﾀのｿｰﾄ")
                                PrintMode = -1
                            End If
                            frmMSG.MsgOff()
                        End If
                    End If
                End If
                ' Every outcome except cancel starts from UndoFM before the label is loaded or
                ' created.
                If PrintMode <> -1 Then
                    UndoFM()
                End If
                Select Case PrintMode
                    Case -1
                        PrDtMainSet(FMDV, RegName, PRSN) 'ﾊﾟﾗﾒｰﾀメイン画面設定
                    Case 0, 1
                        ' File-type data loads through FmDtDspSet and stops on a non-zero result
                        ' without clearing the change flag. Format data clamps PrdtRegNm into
                        ' 1..FMID.regQ, e.g. 0 becomes 1 and regQ+5 becomes regQ, then maps it to
                        ' a record number with GetRecnm before FmDvRead.
                        If FmDataType = 1 Then
                            Rslt = FmDtDspSet(PrdtRegNm, FmFile, PrFile, FMDV, FMID, Fmbfr, PRSN, RegName)
                            If Rslt <> 0 Then
                                Exit Select
                            End If
                            FmChangeF = False
                            KpRatio = LabelRatio
                            IT.FmDataName = RegName 'タイトルバー用
                        Else
                            If PrdtRegNm < 1 Then
                                PrdtRegNm = 1
                            ElseIf PrdtRegNm > FMID.regQ Then
                                PrdtRegNm = FMID.regQ
                            End If
                            Recnm = GetRecnm(FMID, Fmbfr, PrdtRegNm)
                            Rslt = FmDvRead(FmFile, Recnm, FMDV)
                            FmChangeF = False
                            Rslt = GetPrDt(PrdtRegNm, PrFile, FMDV, RegName, PRSN, FMID, Fmbfr)
                            PrDtMainSet(FMDV, RegName, PRSN) 'ﾊﾟﾗﾒｰﾀメイン画面設定
                            KpRatio = LabelRatio
                        End If
                    Case 2
                        ' The current label is copied so it can be put back if LabelStatRgst
                        ' returns a negative result.
                        Dim StoreStrct As FmDvStrct
                        CopyFMStrct(StoreStrct, FMDV)

                        ' A blank label with no fields is prepared. Its name comes from RegName
                        ' only for file-type data reached through the chooser, not for menu 1200.
                        GetFmNewDt(FMDV)
                        If FmDataType = 1 And Not PrintModeSet Then FMDV.FmNam = RegName
                        FMDV.fldQ = 0
                        ChangeFmPr2(FMDV, PRSN)
                        PrDtMainSet(FMDV, RegName, PRSN) 'ﾊﾟﾗﾒｰﾀメイン画面設定

                        ' A negative result restores the saved label. Otherwise the new label is
                        ' stored under FMDV.FmNam: file-type data as an .lpv set, format data
                        ' through PutFmDt and then PrdtWrite at FMDV.rec.
                        Rslt = LabelStatRgst(FMID, Fmbfr, 1)
                        If Rslt < 0 Then
                            CopyFMStrct(FMDV, StoreStrct)
                            ChangeFmPr2(FMDV, PRSN)
                            RegName = RtrimNull(FMDV.FmNam)
                            PrDtMainSet(FMDV, RegName, PRSN) 'ﾊﾟﾗﾒｰﾀメイン画面設定
                        ElseIf Rslt >= 0 Then
                            ChangeFmPr(FMDV, PRSN)
                            RegName = RtrimNull(FMDV.FmNam)
                            If FmDataType = 1 Then
                                Rslt = mdlFM.FmAllWrite(DataPath, ".lpv", RegName, FMDV, PRSN)
                                If Rslt = 0 Then
                                    IT.FmDataName = RegName 'タイトルバー用
                                    FmChangeF = False
                                End If
                            Else
                                ' 0 is passed to PutFmDt for a new entry; the overwrite path in
                                ' Case WorkSelLblStat passes the current number.
                                PrdtRegNm = 0
                                Rslt = PutFmDt(PrdtRegNm, FmFile, FMDV, FMID, Fmbfr, SortMod)
                                If Rslt = 0 Then
                                    PrdtWrite(PrFile, FMDV.rec, FMDV, RegName, PRSN)
                                    FmChangeF = False
                                End If
                            End If
                            PrDtMainSet(FMDV, RegName, PRSN) 'ﾊﾟﾗﾒｰﾀメイン画面設定
                        End If
                    Case Else

                End Select
            ' FmChangeF is raised first, so a result of 0 leaves the label marked as changed. 1
            ' stores a new entry (PrdtRegNm 0 for format data) and 2 overwrites the current one.
            Case WorkSelLblStat
                Rslt = LabelStatRgst(FMID, Fmbfr, 0)
                If Rslt >= 0 Then
                    FmChangeF = True
                    ChangeFmPr(FMDV, PRSN)
                    RtnBuf = RegName
                    RegName = RtrimNull(FMDV.FmNam)
                    If Rslt = (1) Then '書込
                        If FmDataType = 1 Then
                            Rslt = mdlFM.FmAllWrite(DataPath, ".lpv", RegName, FMDV, PRSN)
                            If Rslt = 0 Then
                                IT.FmDataName = RegName 'タイトルバー用
                                FmChangeF = False
                            End If
                        Else
                            PrdtRegNm = 0
                            Rslt = PutFmDt(PrdtRegNm, FmFile, FMDV, FMID, Fmbfr, SortMod)
                            If Rslt = 0 Then
                                PrdtWrite(PrFile, FMDV.rec, FMDV, RegName, PRSN)
                                FmChangeF = False
                            End If
                        End If
                    ElseIf Rslt = (2) Then '上書保存
                        ' Overwriting file-type data writes under the possibly new name, then
                        ' calls DeleteFmData with the previous name kept in RtnBuf.
                        If FmDataType = 1 Then
                            Rslt = mdlFM.FmAllWrite(DataPath, ".lpv", RegName, FMDV, PRSN)
                            If Rslt = 0 Then
                                FmChangeF = False
                                IT.FmDataName = RegName 'タイトルバー用
                                Rslt = DeleteFmData(RtnBuf)
                            End If
                        Else
                            Rslt = PutFmDt(PrdtRegNm, FmFile, FMDV, FMID, Fmbfr, SortMod)
                            If Rslt = 0 Then
                                FmChangeF = False
                            End If
                        End If
                    End If
                    PrDtMainSet(FMDV, RegName, PRSN) 'ﾊﾟﾗﾒｰﾀメイン画面設定
                End If
            ' Registration defaults are applied and the main panel is shown with an empty name.
            Case WorkSelSet 'データ登録時デフォルト設定
                RegSetData()
                PrDtMainSet(FMDV, "", PRSN) 'ﾊﾟﾗﾒｰﾀメイン画面設定
            Case Else
        End Select

        ' Runs on every path that reaches the end, even when no sort took place.
        IT.PrdtSortF = SortMod

        Exit Sub

ErrorHandler:
        ' The short tag appears in the error message. AllEndPrcs then follows its normal path,
        ' including the save prompt.
        ErrTrapPrcs("WsPrcs")
        AllEndPrcs()
    End Sub

    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    '■ 機能:全終了処理
    '■ 戻値:なし
    '■ 備考:
    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    Private Sub AllEndPrcs(Optional ByVal flag As Short = 0)

        ' flag 0, the default used by the calls in WorkSelPrcs and FormClosing, does the full
        ' shutdown: optional save, settings write and reservation write. Any other value goes
        ' straight to the beep and Application.Exit.
        On Error GoTo ErrorHandler

        Dim Rslt As Short

        If flag = 0 Then
            ' A cancel at the save question, or a failed save, returns without exiting and clears
            ' MenuSel and WorkSelF, so the program stays open.
            If FmChangeF = True Then
                Rslt = SelectLblSave()
                If Rslt = (1) Then
                    Rslt = FmDtSave(RegName, PRSN, PrdtRegNm)
                    If Rslt <> 0 Then
                        MenuSel = 0
                        WorkSelF = -1
                        Exit Sub
                    End If
                    SaveMsgOn()
                ElseIf Rslt <> (0) Then
                    MenuSel = 0
                    WorkSelF = -1
                    Exit Sub
                End If
            End If

            ' Position is saved unless the window is minimized. Unlike WorkSelPrcs, this also
            ' stores the coordinates of a maximized window.
            If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then
                IT.FormPosX(0) = Me.Left
                IT.FormPosY(0) = Me.Top
            End If

            ' The current label name, entry number and window state are written together with the
            ' position by InitWrite.
            IT.FmDataName = RegName
            IT.PrdtNm = PrdtRegNm
            IT.Wstat = Me.WindowState

            Rslt = InitWrite(InitFile, IT)

            ' Reservations are written only when RsvChngF is non-zero.
            If RsvChngF <> 0 Then
                Rslt = RsvWrite()
            End If

        End If

        Beep()
        System.Windows.Forms.Application.Exit()

        Exit Sub
ErrorHandler:
        ' An error during shutdown is reported and the application still exits, without another
        ' save attempt.
        ErrTrapPrcs("AePrcs")
        System.Windows.Forms.Application.Exit()
    End Sub

    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    '■ 機能:エラートラップ処理
    '■ 戻値:なし
    '■ 備考:
    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    Private Sub ErrTrapPrcs(ByVal ErrPrcName As String)

        ' The message carries the caller's tag. Only file-type data (FmDataType 1) with unsaved
        ' changes gets an emergency save, under RegName followed by BAK and an eight-digit
        ' MMddHHmm stamp.
        Dim MsgBuf As String

        Dim WorkSaveId As String

        MsgBuf = "予期せぬエラーが発生しました。プログラムを終了します。"

        MsgBuf = MsgBuf & "(" & ErrPrcName & ")"

        If FmChangeF = True Then
            If FmDataType = 1 Then
                WorkSaveId = RegName & "BAK" & Format(Now(), "MMddHHmm")
                MsgBuf = MsgBuf & vbCrLf & "変更済みのﾃﾞｰﾀは[" & WorkSaveId & "]として保存しました" & vbCrLf & _
                "(このデータは最終データではない可能性もあります)"
                FmDtSave(WorkSaveId, PRSN, PrdtRegNm)
            End If
        End If

        MsgBox(MsgBuf, MsgBoxStyle.Exclamation)

    End Sub


    Private Sub frmMain_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        ' A user close is always cancelled here. If confirmed, AllEndPrcs leaves through
        ' Application.Exit instead, so its save prompt can still keep the window open. Other close
        ' reasons, such as that exit call, release KpControl and close help.
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
            Cancel = True
            If MsgBox("プログラムを終了してもよろしいですか。", MsgBoxStyle.YesNo + MsgBoxStyle.Question, ProgramName) = MsgBoxResult.Yes Then
                AllEndPrcs()
            End If
            eventArgs.Cancel = Cancel
            Exit Sub

        Else
            KpControl = Nothing
            CloseHhelp()
        End If

    End Sub

    Private Sub frmMain_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

        ' Nothing happens before initialization or while noResizeFlag is set. The static counter
        ' nd then ignores the first two qualifying resize events.
        If InitializedFlag = False Then
            Exit Sub
        End If

        If noResizeFlag Then
            Exit Sub
        End If

        Static nd As Short = 0

        If nd < 2 Then
            nd = nd + 1
            Exit Sub
        End If

        ' In the Normal state widths under 500 are ignored, while widths over MaxFormWidth and
        ' heights outside 367..MaxFormHeight are clamped. Setting Width or Height raises Resize
        ' again, so this call returns and the nested one does the layout.
        With Me
            If .WindowState = System.Windows.Forms.FormWindowState.Normal Then
                FldFrameOffAll()

                If .Width < 500 Then
                    Exit Sub
                ElseIf .Width > MaxFormWidth Then
                    .Width = MaxFormWidth
                    Exit Sub
                End If
                If .Height < 367 Then
                    .Height = 367
                    Exit Sub
                ElseIf .Height > MaxFormHeight Then
                    .Height = MaxFormHeight
                    Exit Sub
                End If

            End If
        End With

        ' FormSet(-2) runs, then the label is redrawn only when LabelRatio is positive.
        FormSet(-2)

        If Me.LabelRatio > 0 Then
            LabelScaleOn(1, 1)
        End If

    End Sub

    ''' <summary>
    ''' KeepFocus stores a control in KpControl, but RetFocus always returns focus to picLabel, not
    ''' to the stored control.
    ''' </summary>
    Public Sub KeepFocus(ByRef c As System.Windows.Forms.Control)
        KpControl = c
    End Sub
    Public Sub RetFocus()
        picLabel.Focus()
    End Sub

    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' MainFrmActF records that the main form has been activated.
        MainFrmActF = True
        Me.BringToFront()
    End Sub

    Private Sub frmMain_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        ' Ctrl+Z seen by the form's KeyDown is sent to the undo button's Click handler through
        ' PerformClick.
        If KeyCode = System.Windows.Forms.Keys.Z And eventArgs.Control Then
            cmdUndo.PerformClick()
        End If

    End Sub

    Private Sub frmMain_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' With Option Strict Off the sender is accessed late-bound. When the visible form extends
        ' past the left or top edge, or beyond MaxFormWidth or MaxFormHeight, all field frames are
        ' hidden.
        With sender

            If .visible Then
                If .left < 0 Or .right > MaxFormWidth Or .top < 0 Or .bottom > MaxFormHeight Then
                    FldFrameOffAll()
                End If
            End If

        End With

    End Sub
#End Region
End Class
