Imports System.Linq

' Variable data, the text window, print contents as a list, saving and the
' print dialog, each through the function or form its menu or button runs.
Public Class ContentJobTests
    ' Runs acts(i) at the i-th time a form of type T comes on screen, as a user working in it.
    Private Shared Sub WhenShown(Of T As Form)(ByVal ParamArray acts() As Action(Of T))
        WhenReady(Function(x) True, acts)
    End Sub

    ' The same once the form is also ready.
    Private Shared Sub WhenReady(Of T As Form)(ByVal ready As Func(Of T, Boolean), ByVal ParamArray acts() As Action(Of T))
        Dim tm As New Timer With {.Interval = 100}, n = 0, was = False
        AddHandler tm.Tick, Sub()
                                Dim f = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible AndAlso ready(x))
                                If f IsNot Nothing And Not was Then
                                    n += 1
                                    If n = acts.Length Then tm.Stop()
                                    acts(n - 1)(f)
                                End If
                                was = f IsNot Nothing
                            End Sub
        tm.Start()
    End Sub

    ' A saved label "ラベル" of text fields, loaded as the main window holds it; a 2 x 2 sheet
    ' when multi.
    Private Shared Sub Seed(ByVal texts() As String, Optional ByVal multi As Boolean = False)
        GetFmNewDt(FMDV)
        FMDV.FmNam = "ラベル"
        FMDV.fldQ = texts.Length
        PRSN.Initialize()
        For i = 0 To texts.Length - 1
            FMDV.FldDt(i).y = 5 + 8 * i
            PRSN.PrDt(i) = texts(i)
        Next
        If multi Then FMDV.Lx = 50 : FMDV.Ly = 30 : FMDV.PPx = 100 : FMDV.PPy = 60 : FMDV.LblXq = 2 : FMDV.LblYq = 2
        FmAllWrite(DataPath, FmPrimV, "ラベル", FMDV, PRSN)
        FmAllRead(DataPath, FmPrimV, "ラベル", FMDV, PRSN)
        GetRealPrDt(FMDV, PRSN)
        ChangeFmPr2(FMDV, PRSN)
        Forms.frmMain.FormInit(False, True, 1)
        Forms.frmMain.FormSet(1)
    End Sub

    Private Shared Iterator Function All(ByVal c As Control) As IEnumerable(Of Control)
        For Each k As Control In c.Controls
            Yield k
            For Each j In All(k)
                Yield j
            Next
        Next
    End Function

    ' From the field dialog's 変数 button, a serial with max below min is refused and the box
    ' comes back; corrected, the serial goes with the field.
    <Fact>
    Public Sub SerialMaxBelowMinRefusedThenKept()
        Ui.Run(Sub()
                   StartIn("serial")
                   Seed({"A0001"})
                   With PRSN.SnData(0)
                       .SnStartPos = 2 : .SnSp = 4 : .SnMin = 10 : .SnMax = 5 : .SnStep = 1 : .SnRepeat = 2
                   End With
                   WhenShown(Of frmString)(Sub(f)
                                               f.chkVar.CheckState = CheckState.Checked
                                               f.cmdVar.PerformClick()
                                               Ui.Answer("終　了")
                                           End Sub)
                   WhenShown(Of frmVar)(Sub(v) Ui.Answer("終了", "OK"),
                                        Sub(v)
                                            v.txtSN(2).Text = "1"
                                            v.txtSN(3).Text = "9999"
                                            Ui.Answer("終了")
                                        End Sub)
                   FmFldRgst(1, 0, 0, 0)
                   ChangeFmPr(FMDV, PRSN)
                   Assert.Equal(CShort(1), PRSN.VarType_Renamed(0))
                   Assert.Equal(9999, PRSN.SnData(0).SnMax)
                   Assert.Equal(CShort(2), PRSN.SnData(0).SnRepeat)
               End Sub)
    End Sub

    ' External variables named in the box are added to the table file one after another.
    <Fact>
    Public Sub NewExternalVariablesAddedToTable()
        Ui.Run(Sub()
                   StartIn("varname")
                   Seed({"東京", "大阪"})
                   For Each i In {0, 1}
                       WhenShown(Of frmString)(Sub(f)
                                                   f.chkVar.CheckState = CheckState.Checked
                                                   f.cmdVar.PerformClick()
                                                   Ui.Answer("終　了")
                                               End Sub)
                       WhenShown(Of frmVar)(Sub(v)
                                                v.optVar(3).Checked = True
                                                v.cboVarName.Text = {"店", "支店"}(i)
                                                Ui.Answer("終了", "は  い")
                                            End Sub)
                       FmFldRgst(i + 1, 0, 0, 0)
                   Next
                   Dim q As Short, tbl(,) As String = Nothing
                   MxRead(VarNameFile, 0, q, tbl)
                   Assert.Equal(CShort(2), q)
                   Assert.Equal({"店", "支店", "東京", "大阪"}, tbl.Cast(Of String).Take(4))
               End Sub)
    End Sub

    ' The field dialog's detach button opens the text window; a long text typed there becomes
    ' the field's text, and the window's use and font size are kept for the next time.
    <Fact>
    Public Sub TextWindowFillsFieldAndKeepsSize()
        Ui.Run(Sub()
                   StartIn("textwdw")
                   Seed({"短い"})
                   WhenShown(Of frmString)(Sub(f) All(f.fraString).OfType(Of Button).First(Function(b) b.Text = "" AndAlso CInt(b.Tag) = 0).PerformClick())
                   WhenShown(Of frmTextWdw)(Sub(w)
                                                w.txtStringBox.Text = "一行目" & vbCrLf & "二行目の長い文"
                                                w.udFontSize.Value = 30
                                                Ui.Answer("終　了")
                                            End Sub)
                   FmFldRgst(1, 0, 0, 0)
                   ChangeFmPr(FMDV, PRSN)
                   Assert.Equal("一行目" & vbCrLf & "二行目の長い文", PRSN.PrDt(0))
                   Assert.Equal(CShort(30), IT.TextWdwFontSize)
                   Assert.Equal(CShort(1), IT.TextWdwUseF)
               End Sub)
    End Sub

    ' In the list a text is edited and its field moved up; 登録 saves the label in that order
    ' and gives the other windows back.
    <Fact>
    Public Sub ContentsListEditsMovesAndSaves()
        Ui.Run(Sub()
                   StartIn("contents")
                   Seed({"A", "B", "C"})
                   Dim other As New Form
                   other.Show()
                   WhenShown(Of frmFM)(Sub(f)
                                           With f.FmGrid
                                               .CurrentCell = .Item(1, 1)
                                               .BeginEdit(True)
                                               .EditingControl.Text = "Bx"
                                               .CurrentCell = .Item(1, 2)
                                           End With
                                           f.cmdFmSel2(FmSelMoveUp).PerformClick()
                                           f.cmdFmSel2(FmSelEnd).PerformClick()
                                       End Sub)
                   PrRgstB(PrFile, New mdlID.IdStrct, Nothing, FmFile, FMDV, FMID, Fmbfr, 0, "ラベル", PRSN, 1, 0, 1)
                   Dim pr As PrSnStrct, fm As FmDvStrct
                   pr.Initialize()
                   FmAllRead(DataPath, FmPrimV, "ラベル", fm, pr)
                   Assert.Equal({"A", "C", "Bx"}, pr.PrDt.Take(3))
                   Assert.Equal({5.0F, 21.0F, 13.0F}, fm.FldDt.Take(3).Select(Function(d) d.y))
                   Assert.True(other.Enabled)
                   other.Dispose()
               End Sub)
    End Sub

    ' 上書き保存 writes the edit to the label's file; 名前を付けて保存 refuses a name over 30
    ' half-width characters, then saves under the name typed next.
    <Fact>
    Public Sub SaveAndSaveUnderANewName()
        Ui.Run(Sub()
                   StartIn("save")
                   Seed({"A"})
                   Dim pr As PrSnStrct, fm As FmDvStrct, name = "ラベル"
                   pr.Initialize()
                   PRSN.PrDt(0) = "B"
                   Assert.Equal(CShort(0), FmDtSave("ラベル", PRSN, 0))
                   FmAllRead(DataPath, FmPrimV, "ラベル", fm, pr)
                   Assert.Equal("B", pr.PrDt(0))
                   ' The save dialog's file name box, once it shows the label's name.
                   Dim box = Function(f As Form) All(f).OfType(Of ComboBox).FirstOrDefault(Function(c) c.Text = "ラベル")
                   WhenReady(Of Form)(Function(f) box(f) IsNot Nothing,
                                      Sub(f)
                                          box(f).Text = New String("x"c, 31)
                                          Ui.Answer("Save", "OK")
                                      End Sub,
                                      Sub(f)
                                          box(f).Text = "別名"
                                          Ui.Answer("Save")
                                      End Sub)
                   Assert.Equal(0, FmNewSave(name, FMDV, PRSN))
                   Assert.Equal("別名", name)
                   FmAllRead(DataPath, FmPrimV, "別名", fm, pr)
                   Assert.Equal("別名", RTrim(fm.FmNam))
               End Sub)
    End Sub

    ' A click on a serial field's 変数 column opens the variable dialog on the field's text;
    ' the text it gives back goes into the field's contents, and the column keeps its name.
    <Fact>
    Public Sub ContentsListVariableColumnEditsTheFieldsText()
        Ui.Run(Sub()
                   StartIn("contentvar")
                   Seed({"SN-0001", "東京"})
                   PRSN.VarType_Renamed(0) = 1
                   With PRSN.SnData(0)
                       .SnStartPos = 4 : .SnSp = 4 : .SnMin = 1 : .SnMax = 9999 : .SnStep = 1 : .SnRepeat = 1
                   End With
                   Dim shown = "", cells() As Object = Nothing
                   WhenShown(Of frmVar)(Sub(v)
                                            shown = v.txtString.Text
                                            v.txtString.Text = "SN-0100"
                                            Ui.Answer("終了")
                                        End Sub)
                   WhenShown(Of frmFM)(Sub(f)
                                           With f.FmGrid
                                               Dim r = .GetCellDisplayRectangle(.ColumnCount - 1, 0, False)
                                               Raise(f.FmGrid, "MouseDown", Mouse(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2))
                                               cells = {.Item(1, 0).Value, .Item(2, 0).Value}
                                           End With
                                           f.cmdFmSel2(FmSelEnd).PerformClick()
                                       End Sub)
                   PrRgstB(PrFile, New mdlID.IdStrct, Nothing, FmFile, FMDV, FMID, Fmbfr, 0, "ラベル", PRSN, 1, 0, 1)
                   Assert.Equal("SN-0001", shown)
                   Assert.Equal({"SN-0100", "連番"}, cells.Select(Function(c) RTrim(c)))
                   Dim pr As PrSnStrct, fm As FmDvStrct
                   pr.Initialize()
                   FmAllRead(DataPath, FmPrimV, "ラベル", fm, pr)
                   Assert.Equal({"SN-0100", "東京"}, pr.PrDt.Take(2))
                   Assert.Equal(CShort(1), pr.VarType_Renamed(0))
               End Sub)
    End Sub

    ' 印刷 on a 2 x 2 sheet refuses start position 5, then prints 3 labels from position 2:
    ' in demo mode every field starts with "0", the serial advances after its repeat of 2, and
    ' the status bar counts the labels.
    <Fact>
    Public Sub PrintDialogSheetCountStartPositionDemoAndCounters()
        Ui.Run(Sub()
                   StartIn("print")
                   Seed({"A0001", "東京"}, True)
                   PRSN.VarType_Renamed(0) = 1
                   With PRSN.SnData(0)
                       .SnStartPos = 2 : .SnSp = 4 : .SnMin = 1 : .SnMax = 9999 : .SnStep = 1 : .SnRepeat = 2
                   End With
                   Dim q = IT.AllPrintQ, snF As Boolean
                   WhenShown(Of frmPrStart)(Sub(f)
                                                f.udSheet.Value = 3
                                                f.udPos.Value = 5
                                                Ui.Answer("印刷開始", "OK")
                                            End Sub,
                                            Sub(f)
                                                f.udPos.Value = 2
                                                Ui.Answer("印刷開始")
                                            End Sub)
                   Assert.Equal(CShort(0), SnglPrint(FMDV, PRSN, snF))
                   Assert.Equal({"00002", "0京"}, PRSN.RealDt.Take(2))
                   Assert.Equal(q + 3, IT.AllPrintQ)
                   Assert.Equal("３ ", Forms.frmMain.TssLabel(3).Text)
               End Sub)
    End Sub
End Class
