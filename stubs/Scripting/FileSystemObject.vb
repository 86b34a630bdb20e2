' Stand-in for Scripting.FileSystemObject, the Windows scripting runtime's file object that
' mdlSub.AllFileCopy makes through CreateObject (there is no COM here). It holds only CopyFile,
' the one member the program calls, and is compiled into LP205V, where CreateObject finds it by
' its ProgId.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

<ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject

    ''' <summary>
    ''' Copies the files that Source names, with * and ? allowed in its last part, into the folder
    ''' that Destination names (ending in a separator, or for a pattern), or else to the file it
    ''' names. As the Windows object does, raises run-time error 53 when no file matches and 58
    ''' when a target exists and OverWriteFiles is False.
    ''' </summary>
    Public Sub CopyFile(ByVal Source As String, ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
        Source = Source.Replace("\"c, Path.DirectorySeparatorChar)
        Destination = Destination.Replace("\"c, Path.DirectorySeparatorChar)
        Dim folder As String = Path.GetDirectoryName(Source)
        Dim pattern As String = Path.GetFileName(Source)
        Dim toFolder As Boolean = Destination.EndsWith(Path.DirectorySeparatorChar) OrElse pattern.IndexOfAny("*?".ToCharArray()) >= 0
        ' On Windows *.* also takes names without a dot, and names match in any case.
        If pattern = "*.*" Then pattern = "*"
        Dim re As New Regex("^" & Regex.Escape(pattern).Replace("\*", ".*").Replace("\?", ".") & "$", RegexOptions.IgnoreCase)
        Dim found As Boolean = False
        For Each f As String In Directory.GetFiles(If(folder = "", ".", folder))
            If re.IsMatch(Path.GetFileName(f)) Then
                found = True
                Dim target As String = If(toFolder, Path.Combine(Destination, Path.GetFileName(f)), Destination)
                If Not OverWriteFiles AndAlso File.Exists(target) Then Err.Raise(58)
                File.Copy(f, target, True)
            End If
        Next
        If Not found Then Err.Raise(53)
    End Sub

End Class
