Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LP205V.frmMain
        End Sub
    End Class
End Namespace
