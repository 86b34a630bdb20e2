Imports System.IO

' File print, printer setup, counter and offsets, initial settings and the
' external-variable name table, each through the function its menu runs.
Public Class SettingJobTests
    ' Runs act once f is on screen, as a user working in the dialog.
    Private Sub WhenShown(ByVal f As Form, ByVal act As Action)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               If Not f.Visible Then Exit Sub
                               t.Stop()
                               act()
                           End Sub
        t.Start()
    End Sub

    ' Each Shift-JIS row fills the "CSV 2+1" field and prints; a file too short is reported.
    ' With layout printing the start position chosen, past 100 too, is offered the next time.
    <Fact>
    Public Sub FilePrintFillsCsvFieldRowByRowUntilTheFileRunsOut()
        Ui.Run(Sub()
                   StartIn("fileprint")
                   Forms.frmMain.FormInit(False, True, 1)     'StartPrcs' steps after MainPrcs
                   Forms.frmMain.FormSet(1)
                   Dim csv = DataPath & "adrs.csv"
                   File.WriteAllText(csv, "山田,様" & vbCrLf & "鈴木,殿" & vbCrLf, Text.Encoding.GetEncoding(932))
                   GetFmNewDt(FMDV)
                   FMDV.fldQ = 1
                   PRSN.Initialize()
                   PRSN.VarType_Renamed(0) = 4
                   PRSN.VarDt(0) = "CSV 2+1"
                   IT.FilePrPathName = csv
                   IT.FilePrStartRowNm = 1
                   IT.FilePrPrintRowQ = 3
                   IT.FilePrStPerRow = 2
                   IT.FilePrRepeat = 1
                   Dim q = IT.AllPrintQ
                   Ui.Answer("印刷開始", "OK")
                   Assert.Equal(CShort(-1), FilePrint(FMDV, PRSN, False))
                   Assert.Equal("0 鈴木", PRSN.RealDt(0))      'demo mode: the first character is "0"
                   Assert.Equal(q + 4, IT.AllPrintQ)
                   FMDV.LblXq = 11 : FMDV.LblYq = 10
                   Dim shown As Decimal
                   WhenShown(Forms.frmFilePr, Sub()
                                                  Forms.frmFilePr.udPos.Value = 100
                                                  Forms.frmFilePr.udPos.UpButton()
                                                  Forms.frmFilePr.cmdStart.PerformClick()
                                              End Sub)
                   Ui.Answer("OK")
                   Assert.Equal(CShort(-1), FilePrint(FMDV, PRSN, False))
                   WhenShown(Forms.frmFilePr, Sub()
                                                  shown = Forms.frmFilePr.udPos.Value
                                                  Forms.frmFilePr.cmdCancel.PerformClick()
                                              End Sub)
                   Assert.Equal(CShort(-2), FilePrint(FMDV, PRSN, False))
                   Assert.Equal(101D, shown)
               End Sub)
    End Sub

    ' A printer kept in INIT.lp that is gone: the start goes on, printing is refused, and the
    ' printer setup dialog takes a printer that exists.
    <Fact>
    Public Sub PrinterSetupReplacesAPrinterThatIsGone()
        Ui.Run(Sub()
                   StartIn("printer")
                   IT.PrinterName = "NoSuchPrinter"
                   InitWrite(InitFile, IT)
                   Assert.Equal(CShort(0), MainPrcs(Forms.frmMain))
                   Assert.Equal(CShort(-1), SetNowPrName(IT.PrinterName))
                   Ui.Answer("OK")
                   Assert.True(PrinterSetCDL() >= 0)
                   Assert.Equal(GetNowPrinter(), IT.PrinterName)
                   Assert.Equal(CShort(0), SetNowPrName(IT.PrinterName))
               End Sub)
    End Sub

    ' A value out of range is refused (retry, then cancel keeps INIT.lp unwritten); values in
    ' range are kept in INIT.lp at once.
    <Fact>
    Public Sub CounterAndOffsetsRefuseOutOfRangeAndKeepTheRest()
        Ui.Run(Sub()
                   StartIn("offsets")
                   Forms.frmMain.FormInit(False, True, 1)     'StartPrcs' steps after MainPrcs
                   Forms.frmMain.FormSet(1)
                   IT.PrBaseX = 50.5
                   Ui.Answer("実行", "Retry", "実行", "Cancel")
                   RegSetData()
                   Assert.False(File.Exists(InitFile))
                   IT.AllPrintQ = 1000000
                   IT.PrBaseX = -50
                   IT.PrBaseY = 2.5
                   Ui.Answer("実行")
                   RegSetData()
                   Dim back As mdlIni.InitStrct
                   back.Initialize()
                   InitRead(InitFile, back)
                   Assert.Equal(1000000.0F, back.AllPrintQ)
                   Assert.Equal(-50.0F, back.PrBaseX)
                   Assert.Equal(2.5F, back.PrBaseY)
               End Sub)
    End Sub

    ' The five rows come back from the dialog into INIT.lp, and the restart applies them.
    <Fact>
    Public Sub InitialSettingsAreKeptAndTakeEffectOnRestart()
        Ui.Run(Sub()
                   StartIn("initial")
                   WhenShown(Forms.frmINI, Sub()
                                               With Forms.frmINI
                                                   .ChkData(0).Checked = True
                                                   .ChkData(1).Checked = True
                                                   .cboData(2).SelectedIndex = 4
                                                   .cboData(3).SelectedIndex = 2
                                                   .ChkData(4).Checked = True
                                                   .cmdOK.PerformClick()
                                               End With
                                           End Sub)
                   SystemChangeF = False
                   Utility(MsubInit)
                   Assert.True(SystemChangeF)
                   Dim back As mdlIni.InitStrct
                   back.Initialize()
                   InitRead(InitFile, back)
                   Assert.Equal({1S, 1S, 4S, 2S, 1S}, {back.Pr1F, back.FilePrSelMode, back.FormColorType, CShort(back.ImgIntplt), back.KeyType})
                   Assert.Equal(CShort(0), MainPrcs(Forms.frmMain))
                   Assert.Equal(1, BaseLib205.Key205.Type)
               End Sub)
    End Sub

    ' With no VarName.lp the table opens empty; rows are added, a duplicate name is refused,
    ' a "***" row is dropped, and VarName.lp is written sorted by name. While another program
    ' holds the file, a save is reported failed and the table is not opened.
    <Fact>
    Public Sub VarNameTableOpensEmptyRefusesDuplicatesAndSavesSorted()
        Ui.Run(Sub()
                   StartIn("varname")
                   Dim g = Forms.frmMX.Dgrid
                   WhenShown(Forms.frmMX, Sub()
                                              Assert.Equal(0, g.DataCount)
                                              g.Rows.Add("1", "B", "b")
                                              g.Rows.Add("2", "***C", "c")
                                              g.Rows.Add("3", "", "a")
                                              g.CurrentCell = g(1, 2)
                                              g.BeginEdit(True)
                                              Ui.Answer("Retry")
                                              g.EditingControl.Text = "B"
                                              Assert.False(g.EndEdit())
                                              g.EditingControl.Text = "A"
                                              g.EndEdit()
                                              Forms.frmMX.cmdMxSel(0).PerformClick()
                                          End Sub)
                   Assert.Equal(CShort(2), MxRgst(VarNameFile, 2, False))
                   Dim q, n As Short
                   Dim d(,) As String = Nothing
                   MxRead(VarNameFile, n, q, d)
                   Assert.Equal({"A", "a", "B", "b"}, {d(0, 0), d(1, 0), d(0, 1), d(1, 1)})
                   Dim hold As FileStream = Nothing
                   WhenShown(Forms.frmMX, Sub()
                                              g = Forms.frmMX.Dgrid
                                              g.CurrentCell = g(2, 0)
                                              g.BeginEdit(True)
                                              g.EditingControl.Text = "c"
                                              g.EndEdit()
                                              hold = New FileStream(VarNameFile, FileMode.Open, FileAccess.Read, FileShare.None)
                                              Forms.frmMX.cmdMxSel(0).PerformClick()
                                          End Sub)
                   Assert.Equal(CShort(-2), MxRgst(VarNameFile, 2, False))
                   Ui.Answer("中　止")
                   Assert.Equal(CShort(-1), MxRgst(VarNameFile, 2, False))
                   hold.Dispose()
               End Sub)
    End Sub
End Class
