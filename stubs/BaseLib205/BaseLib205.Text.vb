' Stand-in for the maker's shared library BaseLib205 (BaseLib205.dll), which is not in this
' repository: only the members LP205V calls. This file: Shift-JIS text and byte helpers, dates,
' files, folders and CSV files, messages and keys. Paths are joined with the platform separator
' ("\" on Windows), so paths the program builds compare equal to those the file dialogs return.
Imports System.IO
Imports System.Text

Namespace BaseLib205
    Partial Public Module BaseLib205
        ' ラベルファイルの固定長レコードは Shift-JIS
        Private ReadOnly SJIS As Encoding = Encoding.GetEncoding(932)
        Private KeysHeld As HashSet(Of Integer)

        ''' <summary>The longest head of s that fits in ByteLen Shift-JIS bytes.</summary>
        Public Function LeftAsc(ByVal s As String, ByVal ByteLen As Integer) As String
            Dim i, n As Integer
            s = s & ""
            For i = 0 To s.Length - 1
                n += SJIS.GetByteCount(s.Substring(i, 1))
                If n > ByteLen Then Return s.Substring(0, i)
            Next
            Return s
        End Function

        ''' <summary>The longest tail of s that fits in ByteLen Shift-JIS bytes.</summary>
        Public Function RightAsc(ByVal s As String, ByVal ByteLen As Integer) As String
            Dim i, n As Integer
            s = s & ""
            For i = s.Length - 1 To 0 Step -1
                n += SJIS.GetByteCount(s.Substring(i, 1))
                If n > ByteLen Then Return s.Substring(i + 1)
            Next
            Return s
        End Function

        Public Function LenAsc(ByVal s As String) As Integer
            Return SJIS.GetByteCount(s & "")
        End Function

        ''' <summary>Length bytes of Bfr from Start (1-based).</summary>
        Public Function MidByte(ByVal Bfr() As Byte, ByVal Start As Integer, ByVal Length As Integer) As Byte()
            Dim n As Integer = Math.Max(0, Math.Min(Length, Bfr.Length - Start + 1))
            Dim r(n - 1) As Byte
            If n > 0 Then Array.Copy(Bfr, Start - 1, r, 0, n)
            Return r
        End Function

        Public Function ConvToUnicode(ByVal Bytes() As Byte) As String
            Return SJIS.GetString(Bytes)
        End Function

        ''' <summary>s without its trailing NUL characters and spaces (fixed-length fields).</summary>
        Public Function RtrimNull(ByVal s As String) As String
            Return (s & "").TrimEnd(" "c, ChrW(0))
        End Function

        ''' <summary>Value with Decimals decimals, right-aligned in Width characters.</summary>
        Public Function DEC205(ByVal Value As Double, ByVal Width As Integer, ByVal Decimals As Integer) As String
            Return Format(Value, "0" & If(Decimals > 0, "." & New String("0"c, Decimals), "")).PadLeft(Width)
        End Function

        ''' <summary>0 when s ("yyyy/mm/dd") is a valid date, -1 otherwise.</summary>
        Public Function CheckDate(ByVal s As String) As Integer
            Dim d As Date
            Return If(Date.TryParseExact(s, "yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d), 0, -1)
        End Function

        ''' <summary>0: the file exists, 1: it does not (63), -1: the name is not usable.</summary>
        Public Function FileCheck(ByVal Path As String) As Short
            If Path & "" = "" Then Return 1
            Try
                Return If(File.Exists(System.IO.Path.GetFullPath(Path)), 0, 1)
            Catch ex As Exception
                Return -1
            End Try
        End Function

        Private Function SepPath(ByVal p As String) As String
            Return (p & "").Replace("\"c, System.IO.Path.DirectorySeparatorChar)
        End Function

        ''' <summary>Path with a folder separator at its end.</summary>
        Public Function SetPathMark(ByVal Path As String) As String
            Path = SepPath(Path)
            If Path <> "" And Right(Path, 1) <> System.IO.Path.DirectorySeparatorChar Then Path &= System.IO.Path.DirectorySeparatorChar
            Return Path
        End Function

        Public Function LinkPathFile(ByVal Path As String, ByVal File As String) As String
            Return SetPathMark(Path) & SepPath(File)
        End Function

        ''' <summary>Splits FullName into the folder (with its separator at the end) and the file name.</summary>
        Public Sub GetPathFile(ByVal FullName As String, ByRef Path As String, ByRef Name As String)
            FullName = SepPath(FullName)
            Dim i As Integer = FullName.LastIndexOf(System.IO.Path.DirectorySeparatorChar)
            Path = FullName.Substring(0, i + 1)
            Name = FullName.Substring(i + 1)
        End Sub

        ''' <summary>A relative path made absolute against the application folder.</summary>
        Public Function AddAppPath(ByVal Path As String) As String
            Path = SepPath(Path)
            If System.IO.Path.IsPathRooted(Path) Then Return Path
            Return LinkPathFile(Application.StartupPath, Path)
        End Function

        ''' <summary>The file name without its extension.</summary>
        Public Function ClearPrimName(ByVal FileName As String) As String
            Dim i As Integer = InStrRev(FileName, ".")
            Return If(i > 0, Left(FileName, i - 1), FileName)
        End Function

        ''' <summary>Makes the application folder the current folder again.</summary>
        Public Sub ResetPath()
            Environment.CurrentDirectory = Application.StartupPath
        End Sub

        ''' <summary>Folder dialog. 0 = OK (Path is the chosen folder), 1 = cancelled. Flag 1 allows a new folder.</summary>
        Public Function GetDirName2(ByVal Owner As Form, ByVal Title As String, ByVal Msg As String, ByRef Path As String, ByVal Flag As Integer) As Short
            Using dlg As New FolderBrowserDialog
                dlg.Description = Msg
                dlg.ShowNewFolderButton = (Flag = 1)
                If Directory.Exists(Path) Then dlg.SelectedPath = Path
                If dlg.ShowDialog(Owner) <> DialogResult.OK Then Return 1
                Path = dlg.SelectedPath
                Return 0
            End Using
        End Function

        ''' <summary>
        ''' Reads a Shift-JIS CSV file into Dt, one element per field (fields end at a comma or a
        ''' line end; "..." may hold commas, line ends and doubled quotes). Returns the count, 0
        ''' when the file is missing or empty, -1 on an error (shown under Title).
        ''' </summary>
        Public Function CsvRead(ByVal FileName As String, ByRef Dt() As String, ByVal Title As String, ByVal Flag As Integer) As Integer
            Try
                Dim lst As New List(Of String), fld As New StringBuilder
                Dim q, pend As Boolean, c As Char
                If Not File.Exists(FileName) Then Return 0
                Dim s As String = File.ReadAllText(FileName, SJIS)
                For i As Integer = 0 To s.Length - 1
                    c = s(i)
                    If q Then
                        If c <> """"c Then
                            fld.Append(c)
                        ElseIf i + 1 < s.Length AndAlso s(i + 1) = """"c Then
                            fld.Append(c) : i += 1
                        Else
                            q = False
                        End If
                    ElseIf c = ","c Or c = vbLf Then
                        If pend Or c = ","c Then lst.Add(fld.ToString)
                        fld.Clear() : pend = (c = ","c)
                    ElseIf c <> vbCr Then
                        If c = """"c Then q = True Else fld.Append(c)
                        pend = True
                    End If
                Next
                If pend Then lst.Add(fld.ToString)
                Dt = lst.ToArray()
                Return lst.Count
            Catch ex As Exception
                ErrDisp(Title, ex.Message)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Writes the first DtQ elements of Dt (all for -1) as a Shift-JIS CSV file, one quoted
        ''' field a line, which CsvRead reads back element for element. Returns the count written,
        ''' -1 on an error.
        ''' </summary>
        Public Function CsvWrite(ByVal FileName As String, ByVal Dt() As String, ByVal Title As String, ByVal DtQ As Integer, ByVal Flag As Boolean) As Integer
            Try
                Dim sb As New StringBuilder
                If DtQ < 0 Then DtQ = Dt.Length
                For i As Integer = 0 To DtQ - 1
                    sb.Append("""" & (Dt(i) & "").Replace("""", """""") & """" & vbCrLf)
                Next
                File.WriteAllText(FileName, sb.ToString, SJIS)
                Return DtQ
            Catch ex As Exception
                ErrDisp(Title, ex.Message)
                Return -1
            End Try
        End Function

        Public Sub ErrDisp(ByVal Title As String, ByVal Msg As String)
            MsgBox(Msg, MsgBoxStyle.Exclamation, Title)
        End Sub

        ''' <summary>Waits Sec seconds while the program goes on handling its events.</summary>
        Public Sub WaitSub(ByVal Sec As Double)
            Dim t As Date = Now.AddSeconds(Sec)
            Do While Now < t
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        End Sub

        ''' <summary>
        ''' True while the key KeyCode is held down, in any window of the program. Key messages are
        ''' followed from the first call on (also during Application.DoEvents).
        ''' </summary>
        Public Function CheckInKey(ByVal KeyCode As Integer) As Boolean
            If KeysHeld Is Nothing Then
                KeysHeld = New HashSet(Of Integer)
                Application.AddMessageFilter(New KeyWatch)
            End If
            Return KeysHeld.Contains(KeyCode)
        End Function

        Private Class KeyWatch
            Implements IMessageFilter
            Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
                Select Case m.Msg
                    Case &H100, &H104 : KeysHeld.Add(m.WParam.ToInt32() And &HFFFF)       'WM_KEYDOWN, WM_SYSKEYDOWN
                    Case &H101, &H105 : KeysHeld.Remove(m.WParam.ToInt32() And &HFFFF)    'WM_KEYUP, WM_SYSKEYUP
                End Select
                Return False
            End Function
        End Class

        ''' <summary>
        ''' Key handling by Key205. Mode 1 (KeyPress, KeyCode = the character, Shift = the selection
        ''' length): in overwrite mode a typed character replaces the next one (selection length
        ''' 1). Mode 2 (KeyDown) leaves the key as it is.
        ''' </summary>
        Public Sub KeySet205(ByVal Mode As Integer, ByRef KeyCode As Short, ByRef Shift As Short)
            If Mode = 1 And Not Key205.InsMode And KeyCode >= 32 And Shift = 0 Then Shift = 1
        End Sub
    End Module
End Namespace
