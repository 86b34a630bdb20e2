Imports System.IO
Imports System.Linq

' Open, new label, label settings, fields and their arrangement, each from
' the main window's menu, button or mouse as the user starts it.
Public Class LabelJobTests
    ' Saved labels (one text field "A" at 10 mm, 10 mm), the last one loaded into the main window.
    Private Shared Sub Seed(ByVal ParamArray names() As String)
        For Each n In names
            GetFmNewDt(FMDV)
            FMDV.FmNam = n
            FMDV.Lx = 80 + n.Length : FMDV.PPx = FMDV.Lx
            FMDV.fldQ = 1
            FMDV.FldDt(0).x = 10 : FMDV.FldDt(0).y = 10
            PRSN.Initialize()
            PRSN.PrDt(0) = "A"
            FmAllWrite(DataPath, FmPrimV, n, FMDV, PRSN)
        Next
        ' The steps of the start after MainPrcs on a new main window, left hidden (shown, its Load
        ' would take the test runner's command line for a label to open). Its kept zoom is left
        ' unset, so File menu commands first ask to save (answered No).
        Forms.frmMain = Nothing
        Forms.frmMain.FormInit(False, True, 1)
        Forms.frmMain.FormSet(1)
        UndoFM(0)
        Dim id As IdStrct, b() As Byte = Nothing
        FmDtDspSet(0, "", "", FMDV, id, b, PRSN, names.Last())
        ChangeFmPr2(FMDV, PRSN)
        GetType(frmMain).GetField("RegName", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Forms.frmMain, names.Last())
    End Sub

    ' The label being edited, as the next command takes it over (ChangeFmPr).
    Private Shared Function Work() As FmDvStrct
        ChangeFmPr(FMDV, PRSN)
        Return FMDV
    End Function

    ' Runs acts(i) the i-th time a dialog that fits comes on screen (a new window each time), as a
    ' user working in it.
    Private Shared Sub WhenShown(Of T As Form)(ByVal fits As Func(Of T, Boolean), ByVal ParamArray acts() As Action(Of T))
        Dim tm As New Timer With {.Interval = 100}, n = 0, last = IntPtr.Zero
        AddHandler tm.Tick, Sub()
                                Dim f = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible AndAlso x.Modal AndAlso fits(x))
                                If f Is Nothing OrElse f.Handle = last Then Exit Sub
                                last = f.Handle
                                n += 1
                                If n = acts.Length Then tm.Stop()
                                acts(n - 1)(f)
                            End Sub
        tm.Start()
    End Sub

    Private Shared Function Ctls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(Ctls(k)))
    End Function

    ' ファイルを開く refuses a name over 30 half-width characters and opens the label chosen next.
    <Fact>
    Public Sub OpenRefusesLongNameThenLoadsTheChosenLabel()
        Ui.Run(Sub()
                   StartIn("open")
                   Seed("bb", "a")
                   Dim open = Function(f As Form) Ctls(f).OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Open")
                   Dim pick = Sub(f As Form, name As String)
                                  Ctls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = name
                                  open(f).PerformClick()
                              End Sub
                   WhenShown(Of Form)(Function(f) open(f) IsNot Nothing, Sub(f) pick(f, StrDup(31, "x")), Sub(f) pick(f, "bb.lpv"))
                   Ui.Answer("No", "OK")
                   Menu("ﾌｧｲﾙを開く(&O)")
                   Assert.Equal("bb", IT.FmDataName)
                   Assert.Equal(82.0F, FMDV.Lx)
                   Forms.frmMain = Nothing
               End Sub)
    End Sub

    ' 新規登録 refuses a registered name, then writes the label under a new one at its paper size.
    <Fact>
    Public Sub NewLabelRefusesRegisteredNameThenWritesTheNewOne()
        Ui.Run(Sub()
                   StartIn("new")
                   Seed("a")
                   WhenShown(Of frmLabelStat2)(Function(f) True,
                                               Sub(f)
                                                   f.txtLblName.Text = "a"
                                                   Raise(f.cmdEnd, "Click", EventArgs.Empty)
                                               End Sub,
                                               Sub(f)
                                                   f.txtLblName.Text = "c"
                                                   f.txtPpSizeX.Text = "60" : f.txtPpSizeY.Text = "30"
                                                   Raise(f.cmdEnd, "Click", EventArgs.Empty)
                                               End Sub)
                   Ui.Answer("No", "再 入 力")
                   Menu("新規登録(&N)")
                   Assert.Equal("c", IT.FmDataName)
                   Dim fm As FmDvStrct
                   Assert.Equal(CShort(0), FmAllRead(DataPath, FmPrimV, "c", fm, PRSN))
                   Assert.Equal({60.0F, 30.0F, 0}, {fm.Lx, fm.Ly, fm.fldQ})
                   Forms.frmMain = Nothing
               End Sub)
    End Sub

    ' 設定 refuses a label larger than the paper; then a 2 x 2 sheet with margins and gaps is
    ' copied under a new name (データのコピー).
    <Fact>
    Public Sub SettingsRefuseLabelOverPaperThenCopyKeepsTheLayout()
        Ui.Run(Sub()
                   StartIn("settings")
                   Seed("a")
                   WhenShown(Of frmLabelStat2)(Function(f) True,
                                               Sub(f)
                                                   f.chkLbllSize.Checked = False
                                                   f.txtSizeX.Text = "120"
                                                   Raise(f.cmdEnd, "Click", EventArgs.Empty)
                                               End Sub,
                                               Sub(f)
                                                   f.txtPpSizeX.Text = "100" : f.txtPpSizeY.Text = "50"
                                                   f.txtSizeX.Text = "45" : f.txtSizeY.Text = "22"
                                                   f.txtLmgn.Text = "5" : f.txtTmgn.Text = "3"
                                                   f.txtLXq.Text = "2" : f.txtLYq.Text = "2"
                                                   f.txtLXint.Text = "2" : f.txtLYint.Text = "1"
                                                   f.txtLblName.Text = "d"
                                                   Raise(f.cmdEnd, "Click", EventArgs.Empty)
                                               End Sub)
                   Ui.Answer("OK", "データのコピー")
                   Raise(Forms.frmMain.cmdStat, "Click", EventArgs.Empty)
                   Assert.True(File.Exists(DataPath & "a.lpv"))
                   Dim fm As FmDvStrct
                   Assert.Equal(CShort(0), FmAllRead(DataPath, FmPrimV, "d", fm, PRSN))
                   Assert.Equal({45.0F, 22.0F, 5, 3, 2, 2, 2, 1}, {fm.Lx, fm.Ly, fm.Lmgn, fm.Tmgn, fm.LblXq, fm.LblYq, fm.LxInt, fm.LyInt})
                   Assert.Equal("d", IT.FmDataName)
                   Forms.frmMain = Nothing
               End Sub)
    End Sub

    ' A right click adds a text field, a double click changes it, 削除 deletes it (the field
    ' after it keeps its place, even a background one); at the field limit a new one is refused.
    <Fact>
    Public Sub FieldAddChangeDeleteAndTheLimit()
        Ui.Run(Sub()
                   StartIn("fields")
                   Seed("a")
                   Dim pic = Forms.frmMain.picLabel
                   WhenShown(Of frmSelect)(Function(f) True, Sub(f) Raise(f.cmdOK, "Click", EventArgs.Empty))
                   WhenShown(Of frmString)(Function(f) True,
                                           Sub(f)
                                               f.txtString.Text = "NEW"
                                               Raise(f._cmdSel_0, "Click", EventArgs.Empty)
                                           End Sub,
                                           Sub(f)
                                               f.txtString.Text = "CHG"
                                               Raise(f._cmdSel_0, "Click", EventArgs.Empty)
                                           End Sub,
                                           Sub(f) Raise(f._cmdSel_1, "Click", EventArgs.Empty))
                   Ui.Answer("OK", "OK")
                   Raise(pic, "MouseDown", Mouse(MouseButtons.Right, 1, 200, 120))
                   Assert.Equal("2 NEW", Work().fldQ & " " & PRSN.PrDt(1))
                   Raise(pic, "MouseDown", Mouse(MouseButtons.Left, 2, DspFld(1).X + 2, DspFld(1).Y + 2))
                   Assert.Equal("2 CHG", Work().fldQ & " " & PRSN.PrDt(1))
                   FMDV.fldQ = 3 : FMDV.FldDt(2) = FMDV.FldDt(0) : FMDV.FldDt(2).Atrbt = 2 : PRSN.PrDt(2) = "BG"
                   ChangeFmPr2(FMDV, PRSN)
                   Raise(pic, "MouseDown", Mouse(MouseButtons.Right, 1, DspFld(1).X + 2, DspFld(1).Y + 2))
                   Assert.Equal("2 A BG", Work().fldQ & " " & PRSN.PrDt(0) & " " & PRSN.PrDt(1))
                   FMDV.fldQ = MaxFldQ
                   ChangeFmPr2(FMDV, PRSN)
                   Raise(pic, "MouseDown", Mouse(MouseButtons.Right, 1, 300, 150))
                   Assert.Equal(MaxFldQ, Work().fldQ)
                   Forms.frmMain = Nothing
               End Sub)
    End Sub

    ' A drag moves the field, an arrow key nudges it and undo takes the nudge back; zoom
    ' and scroll go with the field into the saved label.
    <Fact>
    Public Sub DragArrowUndoZoomAndScrollAreSaved()
        Ui.Run(Sub()
                   StartIn("arrange")
                   Seed("a")
                   With Forms.frmMain
                       Dim x = DspFld(0).X + 2, y = DspFld(0).Y + 2
                       Raise(.picLabel, "MouseDown", Mouse(MouseButtons.Left, 1, x, y))
                       Raise(.picLabel, "MouseMove", Mouse(MouseButtons.Left, 0, x + 38, y + 19))
                       Raise(.picLabel, "MouseUp", Mouse(MouseButtons.Left, 1, x + 38, y + 19))
                       Dim moved = Work().FldDt(0).x
                       Raise(.picLabel, "PreviewKeyDown", New PreviewKeyDownEventArgs(Keys.Right))
                       Assert.True(Work().FldDt(0).x > moved)
                       Raise(.cmdUndo, "Click", EventArgs.Empty)
                       Assert.Equal(moved, Work().FldDt(0).x)
                       .trbZoom.Value = 30
                       Raise(.trbZoom, "Scroll", EventArgs.Empty)
                       .hscPrv.Value = .hscPrv.SmallChange * 3
                       Menu("ﾃﾞｰﾀの上書き保存(&S)")
                   End With
                   Dim fm As FmDvStrct
                   FmAllRead(DataPath, FmPrimV, "a", fm, PRSN)
                   Assert.InRange(fm.FldDt(0).x, 19.5F, 20.5F)
                   Assert.InRange(fm.FldDt(0).y, 14.5F, 15.5F)
                   Assert.Equal({4.0F, 3}, {fm.LabelRatio, fm.ScrlX})
                   Forms.frmMain = Nothing
               End Sub)
    End Sub

    ' On screen, each arrow press reaches the label as the focused control and moves the
    ' field a step; a zoom saved once stays in the file when the moved field is saved again.
    <Fact>
    Public Sub ArrowPressesEachMoveAndTheSavedZoomStays()
        Ui.Run(Sub()
                   StartIn("keys")
                   Seed("a")
                   ShowMain()
                   With Forms.frmMain
                       .trbZoom.Value = 5
                       Raise(.trbZoom, "Scroll", EventArgs.Empty)
                       Menu("ﾃﾞｰﾀの上書き保存(&S)")
                       Dim x = DspFld(0).X + 2, y = DspFld(0).Y + 2, x0 = Work().FldDt(0).x, x1 As Single
                       Raise(.picLabel, "MouseDown", Mouse(MouseButtons.Left, 1, x, y))
                       Raise(.picLabel, "MouseUp", Mouse(MouseButtons.Left, 1, x, y))
                       .picLabel.Focus()
                       For i = 1 To 5
                           Dim m = Message.Create(.ActiveControl.Handle, &H100, New IntPtr(Keys.Right), IntPtr.Zero)   'WM_KEYDOWN
                           .ActiveControl.PreProcessControlMessage(m)
                           If i = 1 Then x1 = Work().FldDt(0).x
                       Next
                       Menu("ﾃﾞｰﾀの上書き保存(&S)")
                       .Hide()
                       Dim fm As FmDvStrct
                       FmAllRead(DataPath, FmPrimV, "a", fm, PRSN)
                       Assert.True(x1 > x0)
                       Assert.InRange(fm.FldDt(0).x - x0, 4.9F * (x1 - x0), 5.1F * (x1 - x0))
                       Assert.Equal(0.5F, fm.LabelRatio)
                   End With
                   Forms.frmMain = Nothing
               End Sub)
    End Sub
End Class
