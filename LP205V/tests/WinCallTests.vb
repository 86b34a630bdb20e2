Imports System.IO
Imports System.Linq

' The calls that reach Windows pieces: the help viewer, GetShortPathNameA and the scripting file object.
Public Class WinCallTests
    ' Chooses the folder name under the home folder in the next folder dialog and presses OK.
    Private Shared Sub PickFolder(ByVal name As String)
        WhenShown(Function() Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(f) f.Controls.OfType(Of TreeView).Any()),
                  Sub(f)
                      Dim tv = f.Controls.OfType(Of TreeView).First()
                      For Each n As TreeNode In tv.Nodes(0).Nodes
                          n.Expand()
                          For Each c As TreeNode In n.Nodes
                              If c.Text = name Then tv.SelectedNode = c
                          Next
                      Next
                      f.AcceptButton.PerformClick()
                  End Sub)
    End Sub

    ' frmString's 外部ファイル読込 (cmdPathName_Click) hands SetImageFile a picture from outside the
    ' gallery; it is copied in, under a new name asked for when the gallery has one of that name.
    <Fact>
    Public Sub ImageFromOutsideTheGalleryIsCopiedIn()
        Ui.Run(Sub()
                   Dim dp = StartIn("image")
                   Dim pic = Path.Combine(Path.GetTempPath(), "lp205v-tests", "pic.png")
                   Using b As New Bitmap(40, 20)
                       b.Save(pic)
                   End Using
                   GetFmNewDt(FMDV)
                   PRSN.Initialize()
                   FMDV.fldQ = 1
                   FMDV.FldDt(0).FldType = 3
                   ChangeFmPr2(FMDV, PRSN)
                   Dim r1, r2 As Short
                   WhenShown(Function() Forms.frmString,
                             Sub(f)
                                 r1 = SetImageFile(pic)
                                 WhenShown(Function() Forms.frmDIN,
                                           Sub(d)
                                               Forms.frmDIN.txtDATA(0).Text = "pic2.png"
                                               Forms.frmDIN.cmdOkBtn.PerformClick()
                                           End Sub)
                                 r2 = SetImageFile(pic)
                                 Ui.Answer("終　了")
                             End Sub)
                   Assert.Equal(1S, FmFldRgst(1, 0, 0, 0))
                   Assert.Equal({0S, 0S}, {r1, r2})
                   Assert.True(File.Exists(dp & "images/pic.png"))
                   Assert.True(File.Exists(dp & "images/pic2.png"))
                   ChangeFmPr(FMDV, PRSN)
                   Assert.Equal("pic2.png", Trim(FMDV.FldDt(0).FontName))
               End Sub)
    End Sub

    ' 補助機能 ▸ データの複写 (Utility → AllFileCopy) stores the labels in a folder; restoring
    ' from a folder without labels ends in AllFileCopy's own error report, not the program's end.
    <Fact>
    Public Sub DataCopyStoresLabelsAndReportsWhenNothingMatches()
        Ui.Run(Sub()
                   Dim dp = StartIn("copy")
                   File.WriteAllText(dp & "a.lpv", "x")
                   Dim home = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                   For Each d In {"lp205v-save", "lp205v-empty"}
                       If Directory.Exists(Path.Combine(home, d)) Then Directory.Delete(Path.Combine(home, d), True)
                       Directory.CreateDirectory(Path.Combine(home, d))
                   Next
                   PickFolder("lp205v-save")
                   Ui.Answer("Ｏ  Ｋ", "Ｏ  Ｋ")
                   Assert.Equal(0S, AllFileCopy(1, 1))
                   Assert.True(File.Exists(Path.Combine(home, "lp205v-save", "a.lpv")))
                   PickFolder("lp205v-empty")
                   Ui.Answer("Ｏ  Ｋ", "OK")
                   Assert.Equal(-1S, AllFileCopy(2, 1))
               End Sub)
    End Sub

    ' データの複写, restore, with the folder choice cancelled: the main window comes back with
    ' its toolbar.
    <Fact>
    Public Sub CancelledRestoreBringsTheToolbarBack()
        Ui.Run(Sub()
                   StartIn("restore")
                   Forms.frmMain.FormInit(False, True, 1)     'StartPrcs' steps after MainPrcs
                   Forms.frmMain.FormSet(1)
                   GetFmNewDt(FMDV)
                   PrDtMainSet(FMDV, "a", PRSN)
                   ShowMain()
                   WhenShown(Function() Forms.frmSelect,
                             Sub(f)
                                 Forms.frmSelect.Dgrid.CurrentCell = Forms.frmSelect.Dgrid(Forms.frmSelect.Dgrid.GetColNm(1), 1)   '保管データの復帰
                                 WhenShown(Function() Forms.frmSelect, Sub(g) Forms.frmSelect.cmdOK.PerformClick())
                                 Forms.frmSelect.cmdOK.PerformClick()
                             End Sub)
                   WhenShown(Function() Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(f) f.Controls.OfType(Of TreeView).Any()),
                             Sub(f) f.CancelButton.PerformClick())
                   Utility(MsubCopy)
                   Assert.True(Forms.frmMain.tlsSel.Visible)
                   Forms.frmMain.Hide()
                   Forms.frmMain = Nothing
               End Sub)
    End Sub

    ' F1 and ヘルプ ▸ 操作説明 (WorkSelPrcs, menu 4100) open the help file; the program goes on.
    <Fact>
    Public Sub HelpLeavesTheProgramRunning()
        Ui.Run(Sub()
                   StartIn("help")
                   ShowHhelp(Forms.frmMain.Handle.ToInt32, HelpFile)
                   Assert.True(HelpOnF)
                   CloseHhelp()
                   Assert.False(HelpOnF)
               End Sub)
    End Sub
End Class
