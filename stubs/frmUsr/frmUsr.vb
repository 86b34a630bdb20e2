' Stand-in for frmUsr, LP205V's user (licence/registration) check, which is not in this
' repository. It is compiled into LP205V. It registers no one: UserCheckPrcs always answers demo
' mode, so the program runs as an unregistered copy ("Demo" title, fields printed through DemoConv).
Friend Class frmUsr
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Answers -1 (quit), 0 (registered) or 1 (demo); this stand-in always answers 1.
    ''' </summary>
    Public Function UserCheckPrcs(ByVal LabelQ As Integer) As Short
        Return 1
    End Function
End Class
