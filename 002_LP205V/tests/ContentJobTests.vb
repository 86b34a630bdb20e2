Imports System.IO
Imports System.Linq

' Jobs 6-10 of issue 10: variable data, the text window, print contents as a list, saving and the
' print dialog, each through the function or form its menu or button runs.
Public Class ContentJobTests
    ' Runs act once a form of type T is on screen, as a user working in it.
    Private Shared Sub WhenShown(Of T As Form)(ByVal act As Action(Of T))
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                Dim f = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible)
                                If f Is Nothing Then Exit Sub
                                tm.Stop()
                                act(f)
                            End Sub
        tm.Start()
    End Sub

    ' The main window over a saved label of text fields (the last used), started as the user
    ' starts it; a 2 x 2 sheet when multi.
    Private Shared Sub Launch(ByVal texts() As String, Optional ByVal multi As Boolean = False)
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
        IT.FmDataName = "ラベル"
        InitWrite(InitFile, IT)
        Forms.frmMain = Nothing
        Forms.frmMain.Show()
    End Sub

    ' Clicks the item of the main window's menu bar that has this text.
    Private Shared Sub Menu(ByVal text As String)
        Forms.frmMain.Menu.MenuItems.Cast(Of MenuItem).SelectMany(Function(m) m.MenuItems.Cast(Of MenuItem)).Single(Function(m) m.Text = text).PerformClick()
    End Sub

    ' J8: in the list a text is edited and its field moved up; 登録 saves the label in that order
    ' and gives the main window back.
    <Fact>
    Public Sub ContentsListEditsMovesAndSaves()
        Ui.Run(Sub()
                   StartIn("contents")
                   Launch({"A", "B", "C"})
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
                   Menu("印字内容変更")
                   Dim pr As PrSnStrct, fm As FmDvStrct
                   FmAllRead(DataPath, FmPrimV, "ラベル", fm, pr)
                   Assert.Equal({"A", "C", "Bx"}, pr.PrDt.Take(3))
                   Assert.Equal({5.0F, 21.0F, 13.0F}, fm.FldDt.Take(3).Select(Function(d) d.y))
                   Assert.True(Forms.frmMain.Enabled)
                   Forms.frmMain = Nothing
               End Sub)
    End Sub
End Class
