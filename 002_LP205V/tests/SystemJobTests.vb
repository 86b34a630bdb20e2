Imports System.IO
Imports System.Linq

' Jobs 16-20 of issue 11: address book, data folder, version, exit and the emergency save.
Public Class SystemJobTests
    ' A label saved and named the last one used, as an earlier session leaves them.
    Private Shared Sub SeedLabel(ByVal name As String)
        GetFmNewDt(FMDV)
        FMDV.FmNam = name
        FmAllWrite(DataPath, FmPrimV, name, FMDV, PRSN)
        IT.FmDataName = name
        InitWrite(InitFile, IT)
    End Sub

    ' The program's start as the user gets it: a new main window, whose Load starts the program.
    Private Shared Sub Launch()
        Forms.frmMain = Nothing
        Forms.frmMain.Show()
    End Sub

    ' Clicks the item of the main window's menu bar that has this text.
    Private Shared Sub Menu(ByVal text As String)
        Forms.frmMain.Menu.MenuItems.Cast(Of MenuItem).SelectMany(Function(m) m.MenuItems.Cast(Of MenuItem)).Single(Function(m) m.Text = text).PerformClick()
    End Sub

    ' Runs body with Application.Exit (the end of AllEndPrcs) refused by the open forms, so the
    ' test process goes on.
    Private Shared Sub NoExit(ByVal body As Action)
        Dim h As FormClosingEventHandler = Sub(s, e) e.Cancel = e.Cancel Or e.CloseReason = CloseReason.ApplicationExitCall
        Dim fs = Application.OpenForms.Cast(Of Form).ToList()
        fs.ForEach(Sub(f) AddHandler f.FormClosing, h)
        body()
        fs.ForEach(Sub(f) RemoveHandler f.FormClosing, h)
    End Sub

    ' J19: 終了 asks to save the edit (a zoom change), saves it, keeps the window position and
    ' the label in INIT.lp; a start then opens that label with no question.
    <Fact>
    Public Sub ExitSavesEditPositionAndLastLabel()
        Ui.Run(Sub()
                   StartIn("exit")
                   SeedLabel("終了")
                   Launch()
                   With Forms.frmMain
                       Assert.Equal("終了", RTrim(FMDV.FmNam))
                       .Left = 123
                       .LabelRatio = 1.5F
                       Ui.Answer("Yes")
                       NoExit(Sub() Menu("終了(&X)"))
                       Dim back As mdlIni.InitStrct
                       back.Initialize()
                       InitRead(InitFile, back)
                       Assert.Equal("終了", back.FmDataName)
                       Assert.Equal(123, back.FormPosX(0))
                   End With
                   Dim fm As FmDvStrct
                   FmAllRead(DataPath, FmPrimV, "終了", fm, PRSN)
                   Assert.Equal(1.5F, fm.LabelRatio)
                   Forms.frmMain = Nothing
               End Sub)
    End Sub

    <Fact>
    Public Sub ZAfter()
        Ui.Run(Sub()
                   Ui.Answer("OK")
                   Dim t = Now
                   MsgBox("after")
                   Assert.True((Now - t).TotalMilliseconds > 100)
               End Sub)
    End Sub
End Class
