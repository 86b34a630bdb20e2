Public Class IdMsgTests
    Shared Function En(f As Form) As Boolean
        Dim t = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
        Return t.GetMethod("IsEnabled", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).Invoke(Nothing, New Object() {f.Handle})
    End Function
    <Fact>
    Public Sub Exp()
        Ui.Run(Sub()
                   StartIn("exp")
                   GetFmNewDt(FMDV)
                   FMDV.FmNam = "f1"
                   FmAllWrite(DataPath, FmPrimV, "f1", FMDV, PRSN)
                   IT.FmDataName = "f1"
                   InitWrite(InitFile, IT)
                   Dim m As New Form
                   m.Show()
                   Application.DoEvents()
                   Console.WriteLine("shown " & En(m))
                   Ui.Answer("Ｏ  Ｋ")
                   Forms.frmMSG.MsgOK("a", "b", m, 0, 0)
                   Console.WriteLine("after MsgOK " & En(m))
                   Ui.Answer("は  い")
                   Forms.frmMSG.MsgYesNo("a", "b", m, 0, 0, 0)
                   Console.WriteLine("after YesNo " & En(m))
                   Forms.frmMSG.MsgOn("wait", "b")
                   Console.WriteLine("after MsgOn " & En(m))
                   Forms.frmMSG.MsgOff()
                   Console.WriteLine("after MsgOff " & En(m))
                   Ui.Answer("Ｏ  Ｋ")
                   Forms.frmMSG.MsgOK("a", "b", m, 0, 0)
                   Console.WriteLine("after MsgOK2 " & En(m))
                   Dim t() As String = {"", "x", "y"}
                   Ui.Answer("y")
                   Console.WriteLine("msg205 " & Forms.frmMSG.Msg205(2, t, "a", "b", m, 0, 0))
                   Console.WriteLine("after 205 " & En(m))
               End Sub)
    End Sub
End Class
