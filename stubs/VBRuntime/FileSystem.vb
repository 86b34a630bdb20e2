' Stand-in for one member of Visual Basic's run-time library that fails under Mono:
' FileSystem.ChDrive refuses "/" (a path without a drive letter). Compiled into LP205V.
Module VBRuntime
    ' ドライブ文字がない (Unix の "/") ときは何もしない
    Public Sub ChDrive(ByVal Drive As String)
        If Drive <> "/" Then Microsoft.VisualBasic.FileSystem.ChDrive(Drive)
    End Sub
End Module
