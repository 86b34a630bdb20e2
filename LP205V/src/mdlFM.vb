' Keeps a working copy of a label form definition (WkFm) and its per-field print data (WkPRSN) in
' module state, and drives the dialogs that edit them. PrCrct loads the registered names, fills
' the grid from the working copies, snapshots them, shows frmFM modally, and then either restores
' the snapshot or converts the edited grid back, depending on FmSelF and FmChngF. Field reordering
' swaps a grid row with its neighbour and then swaps the same index in every parallel field array,
' so all of them stay aligned. LabelStatRgst loops over frmLabelStat2: it fills the dialog from
' WkFm, shows it, checks the name with FmNamCheck and the sizes with GetLabelStat, and repeats
' until the input is accepted or cancelled. The background image helpers read a list of form-file
' prefix and image-name pairs and pick the image whose prefix matches the current form file.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module mdlFM

    Private Declare Function GetShortPathNameA Lib "kernel32.dll" (ByVal lpszLongPath As String, ByVal lpszShortPath As String, ByVal cchBuffer As Integer) As Integer
    Public NoImgRatioF As Boolean = False
    Public KeepImgRatio As Single

    Public Const ImgMarkRectSize = 8.0!

    ''' <summary>
    ''' Working form definition shared by the editing routines. PrCrct snapshots and restores it
    ''' around the grid dialog, and GetNowLabelStat overwrites it only for a moment.
    ''' </summary>
    Private WkFm As FmDvStrct
    Private WkFmUndo() As FmDvStrct
    Private WkPRSNUndo() As PrSnStrct
    Private FmUndoQ As Short
    Private FmUndoPos As Short
    Private Const MaxFmUndoQ As Short = 100

    Private Const About0size As Single = 2.0!
    Private KpPrDt() As String
    Private WkPRSN As PrSnStrct
    Private WkFldNm As Short
    Private VarStrFldF() As Short

    Private FstDspF As Boolean
    Private KpRegNam As String

    '****************************************************
    Public FmSelF As Short
    Private Const AllSelBtnQ As Short = 6

    Public FmSelEnd As Short
    Public FmSelCancel As Short
    Public FmSelPrint As Short
    Public FmSelPrRsv As Short
    Public FmSelCrct As Short
    Public FmSelChngLbl As Short
    Public FmSelMoveDown As Short
    Public FmSelMoveUp As Short
    Public FmCancelF As Boolean

    Public FmBoxOnlyF As Boolean
    '-------------------------------
    Public Const GridQ As Short = 2
    ''' <summary>
    ''' Set to 1 together with GridLockF when PrCrct opens in a locked mode, and to 0 otherwise.
    ''' </summary>
    Public GridNm As Short
    Public GridLockF As Boolean

    '-------------------------------
    Public FmChngF As Boolean
    Private VarFlag As Short
    Public FmSnSetF As Boolean

    Private DspPRSN As PrSnStrct
    Private MX As FmMxStrct
    ''' <summary>
    ''' Matrix handed to PrConvB, filled with mode 0 before editing and read back with mode 1 after
    ''' changes.
    ''' </summary>
    Private data(,,) As String
    Private Const CRtoXY As Short = 0
    Private Const XYtoCR As Short = 1
    ''' <summary>
    ''' Becomes 1 when FmNamCheck accepts a renamed form as a copy; LabelStatRgst then returns 1.
    ''' </summary>
    Private FmCopyF As Short
    ''' <summary>
    ''' Registered names, loaded from fixed-length records and sized to RegNamQ.
    ''' </summary>
    Private RegNam() As String
    Private RegNamQ As Short
    Public PrRegF As Boolean
    Private FldTypeNm As Short
    Private PrType As Short
    Private Font205 As FontStrct
    Private Color205 As ColorStrct
    Private FldDt(99) As DrvPrStrct

    Public Sub SetFont(ByVal FT As FontStrct)
        Font205 = FT
    End Sub

    Public Sub SetColor(ByVal CS As ColorStrct)
        Color205 = CS
    End Sub

    Public Function PrCrct(ByRef FM As FmDvStrct, ByRef PRID As IdStrct, ByRef PrBfr() As Byte, _
                               ByRef PrRegNam As String, _
                               ByRef PRSN As PrSnStrct, ByRef AtypeF As Short, ByRef RegNamLockF As Short) As Short

        'AType  '  0=PR(Register)1= PRCopy(File->Open)
        '                    2=NewPR(FileNew)      3= NEW(NewFacePrint)

        Dim frmFM As frmFM
        Dim MSG As String
        Dim FBfr() As Byte
        Dim YRow, xrow As Integer
        Dim cret As Short
        Dim EndF As Boolean

        ' Each name record is IdLen bytes long and holds NamLen name bytes at its start. With
        ' IdLen 40, name 3 starts at byte 40*2+1 = 81.
        YRow = PRID.IdLen
        frmFM = My.Forms.frmFM


        FmBoxOnlyF = True
        PrRegF = True
        ' The registered-name list is reloaded only in mode 0 (register); other modes keep the
        ' current list.
        If AtypeF = 0 Then
            RegNamQ = PRID.regQ
            ReDim RegNam(RegNamQ - 1)
            For cret = 1 To RegNamQ
                RegNam(cret - 1) = ConvToUnicode(MidByte(PrBfr, YRow * (cret - 1) + 1, PRID.NamLen))

            Next
        End If

        Call MxDefinePR(FM, PrRegNam, AtypeF)

        ' Mode 0 fills WkFm, WkPRSN and data from the named form before the dialog opens; mode 1
        ' below writes the edits back.
        PrConvB(PrRegNam, WkFm, MX.DataQ, WkPRSN, data, 0)

        Call MxInit(1)
        With frmFM.FmGrid
            ' Starts the cursor on the first item column of the first data row.
            .CurrentCell = .Item(.GetColNm(1), .GetRowNm(1))
        End With
        FmChngF = False
        FmCopyF = 0

        CenterForm2(frmFM, frmMain)

        ' A bitwise Or of the two Shorts, so any nonzero value locks the grid. For example, AtypeF
        ' 2 with RegNamLockF 0 gives 2, and the grid is locked.
        If (AtypeF Or RegNamLockF) <> 0 Then
            GridLockF = True
            GridNm = 1

        Else
            GridNm = 0
        End If
        ' Copies taken before the dialog opens so that Cancel can put the working data back
        ' exactly. CopyFMStrct gives the copy its own field array.
        Dim wkFM2 As FmDvStrct = New FmDvStrct
        Dim wkPrSn2 As PrSnStrct = New PrSnStrct
        wkPrSn2.Initialize()
        Call CopyFMStrct(wkFM2, WkFm)
        Call CopyPrSnStrct(wkPrSn2, WkPRSN)

        ' Preset so that closing the dialog without choosing anything counts as Cancel.
        FmSelF = FmSelCancel
        Beep()
        frmFM.ShowDialog()
        Beep()

        ' On Cancel the snapshot is restored, and ChangeFmPr still runs, so FM and PRSN are
        ' rebuilt from the unchanged data.
        If FmSelF = FmSelCancel Then
            Call CopyFMStrct(WkFm, wkFM2)
            Call CopyPrSnStrct(WkPRSN, wkPrSn2)

            Call ChangeFmPr(FM, PRSN)

        Else
            ' Conversion runs only when the grid was edited. GetMxData pulls the grid into data
            ' before PrConvB writes it back.
            If FmChngF Then
                frmFM.Cursor = Cursors.WaitCursor
                Call GetMxData()

                PrConvB(PrRegNam, WkFm, MX.DataQ, WkPRSN, data, 1)
                Call ChangeFmPr(FM, PRSN)

                frmFM.Cursor = Cursors.Default

            End If
            If FmSelF <> FmSelPrRsv Then
                frmFM.Close()
            End If

        End If
        PrCrct = FmSelF
        frmFM.Close()
        frmFM = Nothing
    End Function

    ''' <summary>
    ''' Moves the current grid row up (flag -1) or down (flag +1) by swapping the cell values of
    ''' every item column with the neighbour row. It then moves the cursor to follow the row and
    ''' swaps the underlying field data through FmFldMove.
    ''' </summary>
    Public Sub FmFldGridMove(ByVal flag As Short)
        'flag=-1 or +1
        Dim ColNm As Integer
        Dim wk As String
        Dim RecRnm As Integer
        Dim DataRow As Integer
        Dim i As Integer
        Dim j As Integer

        With frmFM.FmGrid

            RecRnm = .DataCount

            ' A single record has nothing to swap with.
            If RecRnm < 2 Then Exit Sub
            DataRow = .GetDataY(.CurrentCell.RowIndex)

            ' Blocks moving past either end. With 5 records, record 5 cannot move down and record
            ' 1 cannot move up.
            If (flag = 1 And DataRow >= RecRnm) Or (flag = -1 And DataRow < 2) Then Exit Sub
            j = .GetRowNm(DataRow)
            For i = 1 To .ItemCount
                ColNm = .GetColNm(i)
                wk = .Item(ColNm, j).Value
                .Item(ColNm, j).Value = .Item(ColNm, j + flag).Value
                .Item(ColNm, j + flag).Value = wk
            Next
            ' The cursor follows the moved row, so repeated moves keep acting on the same record.
            .CurrentCell = .Item(.GetColNm(1), j + flag)

        End With

        Call FmFldMove(DataRow, flag)

    End Sub
    ''' <summary>
    ''' Swaps 1-based field FldNm with field FldNm+flag in each parallel array: FldDt, PrDt, RealDt,
    ''' VarType_Renamed, SnData and VarDt. One index therefore keeps describing one field. Nothing
    ''' checks the range, so callers must keep both indexes valid; for example, FldNm 3 with flag -1
    ''' swaps indexes 2 and 1.
    ''' </summary>
    Public Sub FmFldMove(ByVal FldNm As Integer, ByVal flag As Short)

        Dim sdx As String
        Dim sdx2 As Short

        Dim SN As SnStrct
        Dim wkdt As DrvPrStrct

        wkdt = WkFm.FldDt(FldNm - 1)
        WkFm.FldDt(FldNm - 1) = WkFm.FldDt(FldNm - 1 + flag)
        WkFm.FldDt(FldNm - 1 + flag) = wkdt

        sdx = WkPRSN.PrDt(FldNm - 1)
        WkPRSN.PrDt(FldNm - 1) = WkPRSN.PrDt(FldNm - 1 + flag)
        WkPRSN.PrDt(FldNm - 1 + flag) = sdx

        sdx = WkPRSN.RealDt(FldNm - 1)
        WkPRSN.RealDt(FldNm - 1) = WkPRSN.RealDt(FldNm - 1 + flag)
        WkPRSN.RealDt(FldNm - 1 + flag) = sdx

        sdx2 = WkPRSN.VarType_Renamed(FldNm - 1)
        WkPRSN.VarType_Renamed(FldNm - 1) = WkPRSN.VarType_Renamed(FldNm - 1 + flag)
        WkPRSN.VarType_Renamed(FldNm - 1 + flag) = sdx2
        SN = WkPRSN.SnData(FldNm - 1)
        WkPRSN.SnData(FldNm - 1) = WkPRSN.SnData(FldNm - 1 + flag)
        WkPRSN.SnData(FldNm - 1 + flag) = SN

        sdx = WkPRSN.VarDt(FldNm - 1)
        WkPRSN.VarDt(FldNm - 1) = WkPRSN.VarDt(FldNm - 1 + flag)
        WkPRSN.VarDt(FldNm - 1 + flag) = sdx

        FmChangeF = True

    End Sub
    ''' <summary>
    ''' Bubbles a field to position 1 by swapping it upward step by step, so field 4 is swapped with
    ''' 3, then 2, then 1. The other fields keep their relative order. Only the data arrays are
    ''' changed, not the grid.
    ''' </summary>
    Private Sub FmFldMoveTop(ByVal WkFldNm)
        For i As Integer = WkFldNm To 2 Step -1
            FmFldMove(i, -1)
        Next
    End Sub

    Public Sub PrDtMainSet(ByRef FM As FmDvStrct, ByRef PrRegNam As String, ByRef PRSN As PrSnStrct)
        Dim i As Short
        Dim MGpic As Graphics
        With frmMain
            ' An empty name leaves the caption labels as they are, but the preview below is still
            ' rebuilt.
            If PrRegNam <> "" Then
                .lblLblName.Text = PrRegNam

                If CheckAllFacePrint(FM, FM.Drct) Then
                    .lblSize.Text = "(全面)"
                Else
                    .lblSize.Text = StrConv(Format(FM.Lx, "") & "×" & Format(FM.Ly, ""), VbStrConv.Wide)
                End If
                ' A lookup result of -1 (not found) is clamped to 0. Index 0 then shows the
                ' numeric paper size instead of a preset name.
                i = SrchPaperSize(FM.PPx, FM.PPy, PPSZ, PPSZQ)
                If i < 0 Then i = 0
                If i = 0 Then
                    .lblPsize.Text = StrConv(FM.PPx & "×" & FM.PPy, VbStrConv.Wide)
                Else
                    .lblPsize.Text = PPSZ(i).Name

                End If
                .lblLayOut.Text = StrConv(Format(FM.LblXq, "") & "×" & Format(FM.LblYq, ""), VbStrConv.Wide)
                If FM.Drct = 0 Then
                    .lblDrct.Text = "縦"
                Else
                    .lblDrct.Text = "横"
                End If
            End If
            Call GetRealPrDt(FM, PRSN)

            ' A temporary Graphics supplies the device resolution for the millimetre-to-pixel
            ' conversion and is disposed right after use.
            MGpic = .picLblBack.CreateGraphics

            .picLblBack.Width = MMToPixel_X(FM.Lx, MGpic)
            .picLblBack.Height = MMToPixel_Y(FM.Ly, MGpic)
            MGpic.Dispose()

            .LabelRatio = FM.LabelRatio
            ' A stored zoom outside 1/16..16 falls back to 1.
            If .LabelRatio > 16.0 Or .LabelRatio < 1 / 16 Then
                .LabelRatio = 1
            End If
            .LabelResize()
            Call ChangeFmPr2(FM, PRSN)


            PreViewOn(.LabelRatio)
            .LabelScrlSet()

            .LabelScaleOn(1, 1)
            .picLabel.Visible = True
            .fraStat2.Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Shows the selected background image stretched behind the label and draws it into
    ''' go_picLabel.
    ''' </summary>
    Public Sub BackImageOn()
        Dim setiimg As Image
        If IsNothing(BGI.NowImgFile) Then
            Exit Sub
        Else
            ' Copying into a new Bitmap and disposing the loaded image releases the file, which
            ' Image.FromFile otherwise keeps locked.
            Using srcImg As Image = Image.FromFile(BGI.NowImgFile)
                setiimg = New Bitmap(srcImg)
            End Using
            With frmMain.picLabel
                .BackgroundImageLayout = ImageLayout.Stretch
                Dim oldImg As Image = .BackgroundImage
                .BackgroundImage = setiimg
                ' The previous image is disposed only after the new one has replaced it on the
                ' control.
                If oldImg IsNot Nothing Then oldImg.Dispose()
                go_picLabel.DrawImage(.BackgroundImage, .ClientRectangle)
            End With
        End If

    End Sub

    ''' <summary>
    ''' Reads BkGrndFile as a flat list of items, taken in pairs as form-file prefix and image file
    ''' name. Returns 0 after a read, or -1 when FileCheck reports true for the file or an error is
    ''' raised.
    ''' </summary>
    Public Function BkGrndImgRead() As Integer
        Dim rec(), sdx As String
        Dim fn As Integer
        Dim NowNm As Integer
        Dim i As Integer
        On Error GoTo Err0
        NowNm = 0

        sdx = ""
        fn = FreeFile()

        ' Reset first, so a failed read leaves no pairs.
        BGI.q = 0
        If FileCheck(BkGrndFile) Then
            BkGrndImgRead = -1
            Exit Function

        End If
        FileOpen(fn, BkGrndFile, OpenMode.Input)
        ReDim rec(0)

        Do While Not EOF(fn)
            Input(fn, sdx)
            NowNm = NowNm + 1
            ReDim Preserve rec(NowNm - 1)
            rec(NowNm - 1) = sdx
        Loop
        FileClose(fn)

        BGI.NowImgFile = Nothing
        ' Integer division drops an unpaired last item. For example, 5 items give 2 pairs and the
        ' fifth item is ignored.
        BGI.q = NowNm \ 2
        If BGI.q > 0 Then
            ReDim BGI.FmFile(BGI.q - 1), BGI.ImgFile(BGI.q - 1)

            For i = 0 To BGI.q - 1
                BGI.FmFile(i) = rec(i * 2)
                BGI.ImgFile(i) = rec(i * 2 + 1)
            Next

        End If

        BkGrndImgRead = 0
        Exit Function
Err0:
        BkGrndImgRead = -1
        Exit Function

    End Function
    ''' <summary>
    ''' Clears the current image first, then selects the image of the first entry whose prefix
    ''' begins NowFmFile. If nothing matches, no image is set.
    ''' </summary>
    Public Sub SetNowBkGrndImg(ByVal NowFmFile As String)
        Dim i As Integer
        Dim cret As Integer

        If BGI.q < 1 Then
            Exit Sub
        End If
        BGI.NowImgFile = Nothing
        frmMain.picLabel.BackgroundImage = Nothing
        For i = 0 To BGI.q - 1
            cret = Len(BGI.FmFile(i))
            If Left(NowFmFile, cret) = BGI.FmFile(i) Then
                BGI.NowImgFile = DataPath & "images\" & BGI.ImgFile(i)
                Exit Sub
            End If
        Next
        Exit Sub

    End Sub
    '------------------------------------------------

    Public Function LabelStatRgst(ByRef FMID As IdStrct, ByRef Fmbfr() As Byte, ByVal NewFlag As Integer) As Short
        ' Returns -1 when the dialog is cancelled or the name check aborts, 1 when the form is to
        ' be saved as a copy, 2 when it was renamed, and 0 otherwise.
        Dim PrFName As String
        Dim YRow, xrow As Integer
        Dim i As Short
        Dim sdx As Short
        Dim MSGF As Short
        Dim frmLS As frmLabelStat2
        Dim MSG As String


        YRow = FMID.IdLen

        ' The registered names are reloaded only when FmDataType is 0, using the same record
        ' layout as in PrCrct.
        If FmDataType = 0 Then
            ReDim RegNam(FMID.regQ - 1)
            RegNamQ = FMID.regQ
            For i = 1 To RegNamQ
                RegNam(i - 1) = ConvToUnicode(MidByte(Fmbfr, YRow * (i - 1) + 1, FMID.NamLen))
            Next
        End If

        frmLS = My.Forms.frmLabelStat2
        With frmLS

            ' Places the dialog just inside the main window's title bar and frame.
            .Top = frmMain.Top + WinTitleHeight + WinFrameWidth
            .Left = frmMain.Left + WinFrameWidth
            frmLabelStat2.FormSet()
            Call SetLabelStat(frmLabelStat2)
            frmLabelStat2.PageLayOutOn()

            ' The name on entry is kept so FmNamCheck can detect renames. For a new form it is
            ' cleared, so any entered name goes through the duplicate check.
            KpRegNam = RtrimNull(WkFm.FmNam)
            If NewFlag Then KpRegNam = ""


' Retry point: both flags are reset each pass, so SelNm stays -1 if the dialog is closed without a
' choice.
StLb00:
            FmCopyF = 0

            .SelNm = -1
            .ValueChangeF = False

            Beep()

            .ShowDialog()
            If .SelNm < 0 Then
                LabelStatRgst = -1

                Exit Function
            End If
            MSG = .txtLblName.Text
            sdx = FmNamCheck(MSG)
            If sdx < 0 Then
                LabelStatRgst = -1

                Exit Function
            End If
            ' The settings are read only after the name is accepted. A validation failure (-1) is
            ' turned into 1 so that the dialog opens again.
            If sdx = 0 Then
                If GetLabelStat(frmLabelStat2) Then
                    sdx = 1
                End If
            End If
            If sdx Then GoTo StLb00
        End With


        ' A copy takes priority over a rename when the result is chosen.
        If FmCopyF Then

            LabelStatRgst = 1
        ElseIf KpRegNam <> RtrimNull(WkFm.FmNam) Then
            LabelStatRgst = 2
        Else
            LabelStatRgst = 0
        End If

    End Function
    '803=================================================================
    Private Sub SetLabelStat(ByRef f As Form)
        Dim i As Integer
        ' NoPLOflag stays raised while the controls are filled from WkFm and is lowered at the
        ' end.
        frmLabelStat2.NoPLOflag = True
        With frmLabelStat2
            .txtLblName.Text = RtrimNull(WkFm.FmNam)

            .txtSizeX.Text = Format(WkFm.Lx, "")
            .txtSizeY.Text = Format(WkFm.Ly, "")
            i = SrchPaperSize(WkFm.PPx, WkFm.PPy, PPSZ, PPSZQ)
            ' A paper size that is not found shows as the first entry.
            If i < 0 Then i = 0

            .cboStSize.SelectedIndex = i
            .txtPpSizeX.Text = Format(WkFm.PPx, "0.#")
            .txtPpSizeY.Text = Format(WkFm.PPy, "0.#")
            .txtLmgn.Text = Format(WkFm.Lmgn, "")
            .txtTmgn.Text = Format(WkFm.Tmgn, "")
            .cboDrct.SelectedIndex = WkFm.Drct
            .txtLXq.Text = Format(WkFm.LblXq, "")
            .txtLYq.Text = Format(WkFm.LblYq, "")
            .txtLXint.Text = Format(WkFm.LxInt, "")
            .txtLyint.Text = Format(WkFm.LyInt, "")
            .cboLoDrct.SelectedIndex = WkFm.LoDrct
            ' The label-size checkbox reflects whether the label exactly fills the paper for the
            ' chosen direction.
            SetChkLblSize(CheckAllFacePrint(WkFm, CShort(.cboDrct.SelectedIndex)))
            If IT.PageLayOutF = 0 Then
                .chkPageLayOut.Checked = False
            Else
                .chkPageLayOut.Checked = True
            End If

            frmLabelStat2.NoPLOflag = False

        End With

    End Sub
    ''' <summary>
    ''' Exact match of label and paper size. When Drct is nonzero the paper sides are swapped: paper
    ''' 210×297 with Drct 1 matches a 297×210 label.
    ''' </summary>
    Private Function CheckAllFacePrint(ByVal CkFm As FmDvStrct, ByVal Drct As Short) As Boolean
        CheckAllFacePrint = False
        If Drct = 0 Then
            If CkFm.PPx = CkFm.Lx And CkFm.PPy = CkFm.Ly Then
                CheckAllFacePrint = True
            End If
        Else
            If CkFm.PPx = CkFm.Ly And CkFm.PPy = CkFm.Lx Then
                CheckAllFacePrint = True
            End If
        End If
    End Function
    ''' <summary>
    ''' When checked, the label size follows the paper, so manual size entry is disabled.
    ''' </summary>
    Public Sub SetChkLblSize(ByVal OnOff As Boolean)
        With frmLabelStat2
            If OnOff = True Then
                .chkLbllSize.Checked = True
                .txtSizeX.Enabled = False
                .txtSizeY.Enabled = False
            Else
                .chkLbllSize.Checked = False
                .txtSizeX.Enabled = True
                .txtSizeY.Enabled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies the dialog values into WkFm and checks them in order, stopping at the first failure
    ''' with a message box. Returns -1 on failure and 0 on success. Fields assigned before the
    ''' failing check stay in WkFm.
    ''' </summary>
    Private Function GetLabelStat(ByRef f As frmLabelStat2) As Short
        Dim PPx, PPy As Single
        Dim MSG1, MSG2 As String
        Dim ERR As Short
        Dim sdx As String
        MSG1 = Nothing
        MSG2 = Nothing
        ERR = -1
        With f

            ' The name is trimmed and cut to 30 by LeftAsc.
            WkFm.FmNam = LeftAsc(RTrim(.txtLblName.Text), 30)
            .LblSizeAutoSet()
            If .chkPageLayOut.Checked = True Then
                IT.PageLayOutF = 1
            Else
                IT.PageLayOutF = 0
            End If
            WkFm.Lx = Val(.txtSizeX.Text)
            WkFm.Ly = Val(.txtSizeY.Text)
            If WkFm.Lx < 5 Or WkFm.Ly < 5 Then
                MSG1 = "印刷面サイズ異常"
                MSG2 = "サイズが小さすぎます"
                GoTo EAF01
            End If
            WkFm.Drct = .cboDrct.SelectedIndex
            ' Direction indexes above 1 are forced to portrait (0).
            If WkFm.Drct > 1 Then WkFm.Drct = 0

            WkFm.PPtype = PPSZ(.cboStSize.SelectedIndex).Nm
            WkFm.PPx = Val(.txtPpSizeX.Text)
            WkFm.PPy = Val(.txtPpSizeY.Text)
            ' In landscape the paper sides are swapped so all checks compare in label orientation.
            If WkFm.Drct = 0 Then
                PPx = WkFm.PPx : PPy = WkFm.PPy
            Else
                PPx = WkFm.PPy : PPy = WkFm.PPx
            End If
            ' The 0.01 allowance lets a label exactly the size of the paper pass despite Single
            ' rounding.
            If PPx + 0.01 < WkFm.Lx Or PPy + 0.01 < WkFm.Ly Then
                MSG1 = "用紙サイズ異常"
                MSG2 = "用紙サイズはラベルサイズより大きい必要があります"
                GoTo EAF01
            End If


            WkFm.Lmgn = Val(.txtLmgn.Text)
            WkFm.Tmgn = Val(.txtTmgn.Text)

            If PPx + 0.01 < WkFm.Lmgn + WkFm.Lx Or PPy + 0.01 < WkFm.Tmgn + WkFm.Ly Then
                MSG1 = "用紙余白異常"
                MSG2 = "用紙サイズはラベルサイズ＋余白より大きい必要があります"
                GoTo EAF01
            End If

            WkFm.LblXq = Val(.txtLXq.Text)
            WkFm.LblYq = Val(.txtLYq.Text)
            WkFm.LxInt = Val(.txtLXint.Text)
            WkFm.LyInt = Val(.txtLyint.Text)

            ' Width check: left margin plus LblXq labels plus (LblXq-1) gaps must fit. With paper
            ' 210, margin 10, width 60 and gap 5, three labels need 200 and fit, while four need
            ' 265 and fail.
            If PPx + 0.01 < WkFm.Lmgn + WkFm.Lx * WkFm.LblXq + WkFm.LxInt * (WkFm.LblXq - 1) Then
                MSG1 = "横方向設定異常"
                MSG2 = "この横並び数では横方向にはみ出します"
                GoTo EAF01
            End If
            If (PPy + 0.01 < WkFm.Tmgn + WkFm.Ly * WkFm.LblYq + WkFm.LyInt * (WkFm.LblYq - 1)) Then
                MSG1 = "縦方向設定異常"
                MSG2 = "この縦並び数では縦方向にはみ出します"
                GoTo EAF01
            End If
            WkFm.LoDrct = .cboLoDrct.SelectedIndex
            If WkFm.LoDrct > 1 Then WkFm.LoDrct = 0

            ERR = 0
        End With
EAF01:
        If ERR Then
            ' The detail text is appended on a new line in full-width brackets.
            MSG1 = MSG1 & vbCrLf & "（" & MSG2 & "）"
            MsgBox(MSG1, MsgBoxStyle.Critical, "設定エラー")
        End If

        GetLabelStat = ERR

    End Function

    ''' <summary>
    ''' Gives the dialog's current values as a form definition without keeping them. WkFm is saved,
    ''' filled by GetLabelStat, captured, then restored. IT.PageLayOutF, which GetLabelStat also
    ''' sets, is not part of the restore.
    ''' </summary>
    Public Function GetNowLabelStat() As FmDvStrct
        Dim savedFm As FmDvStrct
        Dim wkFM2 As FmDvStrct
        savedFm = WkFm
        GetLabelStat(frmLabelStat2)
        wkFM2 = WkFm
        WkFm = savedFm
        GetNowLabelStat = wkFM2
    End Function
    '705======================================================
    Public Function FmNamCheck(ByRef dtx As String) As Short
        Dim i As Short
        Dim cickmsg1() As String
        Dim cickmsg2() As String
        ReDim cickmsg1(2)
        ReDim cickmsg2(3)
        cickmsg1(0) = "再 入 力"
        cickmsg1(1) = "登録中止"
        cickmsg2(0) = "データのコピー"
        cickmsg2(1) = "名称の変更"
        cickmsg2(2) = "再入力"
        Dim errf As Boolean
        Dim MSG As String
        Dim Mnam As String
        Dim cret As Short
        Dim sdx As String
        Dim clickmsg() As String
        MSG = Nothing
        Mnam = RTrim(dtx)
        errf = False
        If Mnam = "" Then
            errf = True
            MSG = "ラベル名異常"
        ElseIf Mnam <> KpRegNam Then
            If KpRegNam = "" Then
                ' CheckRegName reports a taken name. Its message is replaced with a fixed text.
                If CheckRegName(Mnam, MSG) Then
                    MSG = "登録済みの名称です"
                    errf = True
                End If
            Else
                sdx = "ラベル名が変更されました。処理を選択してください。"
                i = frmMSG.Msg205(3, cickmsg2, sdx, "ラベル名入力", frmLabelStat2, -1, 3)
                If i = 3 Then
                    FmNamCheck = 1
                    Exit Function
                End If
                If CheckRegName(Mnam, MSG) Then
                    MSG = "登録済みの名称です"
                    errf = True
                ElseIf i = 1 Then
                    FmCopyF = 1
                End If
            End If

        End If
        If errf = True Then
            Beep()

            ' Choice 2 (stop registering) becomes -1 and choice 1 (re-enter) is returned as 1.
            i = frmMSG.Msg205(2, cickmsg1, MSG, "ラベル名入力", frmLabelStat2, -1, 3)
            If i = 2 Then
                i = -1
            End If
            FmNamCheck = i
        Else
            FmChangeF = True
            FmNamCheck = 0
        End If
    End Function
    '******************************************************
    '
    Public Sub CopyPrSnStrct(ByRef DstPrSn As PrSnStrct, ByVal SrcPrSn As PrSnStrct)


        ' Copies the five parallel field arrays element by element for MaxFldQ entries, so the
        ' destination arrays must already be sized (PrCrct calls Initialize first). On Error
        ' Resume Next skips any element that raises and continues the loop.
        On Error Resume Next
        For i As Short = 0 To MaxFldQ - 1
            DstPrSn.PrDt(i) = SrcPrSn.PrDt(i)
            DstPrSn.RealDt(i) = SrcPrSn.RealDt(i)
            DstPrSn.VarType_Renamed(i) = SrcPrSn.VarType_Renamed(i)
            DstPrSn.SnData(i) = SrcPrSn.SnData(i)
            DstPrSn.VarDt(i) = SrcPrSn.VarDt(i)

        Next

    End Sub
    ''' <summary>
    ''' A source with no fields leaves the destination untouched. Otherwise the whole structure is
    ''' assigned, and the destination gets a new FldDt array from ReDim, filled element by element,
    ''' so later changes to one field array do not affect the other.
    ''' </summary>
    Public Sub CopyFMStrct(ByRef DstFm As FmDvStrct, ByVal SrcFm As FmDvStrct)
        On Error Resume Next
        If SrcFm.fldQ < 1 Then Exit Sub
        DstFm = SrcFm
        ReDim DstFm.FldDt(MaxFldQ - 1)
        For i As Short = 0 To MaxFldQ - 1
            DstFm.FldDt(i) = SrcFm.FldDt(i)
        Next
    End Sub
End Module
