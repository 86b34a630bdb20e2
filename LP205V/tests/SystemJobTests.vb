Imports System.IO
Imports System.Linq
Imports System.Text

' Address book, data folder, version, exit and the emergency save.
Public Class SystemJobTests
    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding(932)

    ' A saved label opened as the start opens it (StartPrcs: main window and menus, RegName and
    ' the label read); the start itself reads the command line, which here is the test runner's.
    Private Shared Sub Open(ByVal name As String)
        GetFmNewDt(FMDV)
        FmAllWrite(DataPath, FmPrimV, name, FMDV, PRSN)
        Forms.frmMain.FormInit(False, True, 1)
        FmAllRead(DataPath, FmPrimV, name, FMDV, PRSN)
        ChangeFmPr2(FMDV, PRSN)
        GetType(frmMain).GetField("RegName", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Forms.frmMain, name)
    End Sub

    ' Runs body with Application.Exit (the end of AllEndPrcs) refused by the open forms, so the
    ' test process goes on.
    Private Shared Sub NoExit(ByVal body As Action)
        Dim h As FormClosingEventHandler = Sub(s, e) e.Cancel = e.Cancel Or e.CloseReason = CloseReason.ApplicationExitCall
        Using g As New Form
            g.Show()
            Dim fs = Application.OpenForms.Cast(Of Form).ToList()
            fs.ForEach(Sub(f) AddHandler f.FormClosing, h)
            body()
            fs.ForEach(Sub(f) RemoveHandler f.FormClosing, h)
        End Using
    End Sub

    ' A CSV of more rows than the book holds opens cut to 1000 rows (the last one blank),
    ' with the marks as codes; the first row is deleted and the rest saved back as CSV, without
    ' the blank row at the end. A 様 that is no code ("12") is kept as it is.
    <Fact>
    Public Sub AddressBookOpensDeletesAndSavesCsv()
        Ui.Run(Sub()
                   StartIn("adrs")
                   IT.AdrsPathName = DataPath & "adrs.csv"
                   File.WriteAllText(IT.AdrsPathName, "山田,様,,,,100-0001,東京" & vbCrLf & "鈴木,ちゃん,部長,,,100-0002,大阪" & vbCrLf &
                                     String.Join(vbCrLf, Enumerable.Range(3, 997).Select(Function(i) "x" & i & ",12")) & vbCrLf & vbCrLf & "x1001", SJIS)
                   Ui.Answer("削　除", "は  い", "登　録", "Save")
                   AdrsRgst()
                   Dim back = File.ReadAllLines(IT.AdrsPathName, SJIS)
                   Assert.Equal(998, back.Length)
                   Assert.Equal("鈴木,ちゃん,部長,,,1000002,大阪,,,,,", back(0))
                   Assert.Equal("x999,12,,,,,,,,,,", back(997))
               End Sub)
    End Sub

    ' The folder dialog answered with the same folder changes nothing; a new folder is
    ' written to DP.lp as ChangeDataPath does below the dialog, and the start then takes its
    ' settings and files from there, making the folder.
    <Fact>
    Public Sub DataFolderChangeRewritesDpLp()
        Ui.Run(Sub()
                   Dim nd = StartIn("dpath") & "新/"
                   Ui.Answer("OK")
                   Assert.Equal(-1S, ChangeDataPath())
                   DataPath = nd
                   DataPathWrite()
                   InitialVarSet()
                   Ui.Answer("OK")
                   Assert.Equal(0S, MainPrcs(Forms.frmMain))
                   Assert.Equal(nd, DataPath)
                   Assert.Equal(nd & "INIT.lp", InitFile)
                   Assert.True(Directory.Exists(nd & "images"))
               End Sub)
    End Sub

    ' バージョン表示 shows the splash as a box, with " Demo" in demo mode, closed by 終了.
    <Fact>
    Public Sub VersionShowsSplashBoxWithDemo()
        Ui.Run(Sub()
                   StartIn("version")
                   Version &= " Demo"                  ' as Load sets it in demo mode
                   Forms.frmMain.FormInit(False, True, 1)
                   Ui.Answer("終了")
                   Menu("バージョン表示")
                   Assert.Equal(" Ver. 4.6.0.0 Demo", Forms.frmSplash._lblVersion_1.Text)
                   Assert.False(Forms.frmSplash.Visible)
               End Sub)
    End Sub

    ' 終了 asks to save the edit (a zoom change) and saves it, keeps the window position and
    ' the label in INIT.lp; the next start reads them with no question.
    <Fact>
    Public Sub ExitSavesEditPositionAndLastLabel()
        Ui.Run(Sub()
                   StartIn("exit")
                   Open("終了")
                   Forms.frmMain.Left = 123
                   Forms.frmMain.LabelRatio = 1.5F
                   Ui.Answer("Yes")
                   NoExit(Sub() Menu("終了(&X)"))
                   InitialVarSet()
                   Assert.Equal(0S, MainPrcs(Forms.frmMain))
                   Assert.Equal("終了", IT.FmDataName)
                   Assert.Equal(123, IT.FormPosX(0))
                   Assert.Equal(0S, FmAllRead(DataPath, FmPrimV, IT.FmDataName, FMDV, PRSN))
                   Assert.Equal(1.5F, FMDV.LabelRatio)
               End Sub)
    End Sub

    ' An unexpected error in a menu job (the label file cannot be written) saves the edits as
    ' <name>BAK<MMddHHmm>.lpv before the program ends.
    <Fact>
    Public Sub UnexpectedErrorSavesBakCopy()
        Ui.Run(Sub()
                   StartIn("errbak")
                   Open("緊急")
                   File.Delete(DataPath & "緊急.lpv")
                   Directory.CreateDirectory(DataPath & "緊急.lpv")
                   Forms.frmMain.LabelRatio = 2
                   Ui.Answer("OK", "No")
                   NoExit(Sub() Menu("ﾃﾞｰﾀの上書き保存(&S)"))
                   Dim bak = Path.GetFileNameWithoutExtension(Directory.GetFiles(DataPath, "緊急BAK*.lpv").Single())
                   Assert.Matches("^緊急BAK\d{8}$", bak)
                   Assert.Equal(0S, FmAllRead(DataPath, FmPrimV, bak, FMDV, PRSN))
                   Assert.Equal(2.0F, FMDV.LabelRatio)
               End Sub)
    End Sub
End Class
