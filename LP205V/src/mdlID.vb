Option Strict Off
Option Explicit On
''' <summary>
''' Registration index of the older data mode (FmDataType 0). Bfr holds regQ records of IdLen
''' bytes: the name in Shift-JIS, blank-padded to NamLen bytes, then its record number as a 2-byte
''' Short. Registration numbers are 1-based positions in Bfr; the index file is Bfr as it stands.
''' </summary>
Module mdlID

    Public Structure IdStrct
        Dim flnam As String     'インデックスファイル名
        Dim IdLen As Integer    '１件のバイト数(NamLen+2)
        Dim NamLen As Short     '名称のバイト数
        Dim maxq As Short       '最大登録数
        Dim regQ As Short       '登録数
        Dim dtQ As Short        'データレコード数(使用中の最大レコードNo.)
    End Structure

    Private ReadOnly SJis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

    ''' <summary>
    ''' Returns 0, 1 when there is no index file yet (empty index) or -1 on a read error.
    ''' </summary>
    Public Function IdRead(ByRef ID As IdStrct, ByRef Bfr() As Byte) As Short
        Dim i As Short
        ID.regQ = 0
        ID.dtQ = 0
        ReDim Bfr(-1)
        If Not IO.File.Exists(ID.flnam) Then Return 1
        Try
            Bfr = IO.File.ReadAllBytes(ID.flnam)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "インデックス読込エラー ( " & ID.flnam & " )")
            Return -1
        End Try
        ID.regQ = Bfr.Length \ ID.IdLen
        For i = 1 To ID.regQ
            ID.dtQ = Math.Max(ID.dtQ, GetRecnm(ID, Bfr, i))
        Next
        Return 0
    End Function

    Public Function IdWrite(ByRef ID As IdStrct, ByRef Bfr() As Byte) As Short
        Dim wBfr(ID.regQ * ID.IdLen - 1) As Byte
        If ID.regQ > 0 Then Array.Copy(Bfr, wBfr, wBfr.Length)
        Try
            IO.File.WriteAllBytes(ID.flnam, wBfr)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "インデックス書込エラー ( " & ID.flnam & " )")
            Return -1
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Finds Name (Mode 0, the only one used: the whole name, trailing blanks ignored). Returns 0
    ''' with its registration and record numbers, or 1 when it is not registered.
    ''' </summary>
    Public Function IdSrch(ByRef ID As IdStrct, ByRef Bfr() As Byte, ByVal Name As String, ByVal Mode As Integer, ByRef RegNm As Short, ByRef Rec As Short) As Short
        Dim i As Short
        Dim k As Integer
        Dim Nam() As Byte = NameBytes(ID, Name)
        For i = 1 To ID.regQ
            For k = 0 To ID.NamLen - 1
                If Bfr(ID.IdLen * (i - 1) + k) <> Nam(k) Then Exit For
            Next
            If k = ID.NamLen Then
                RegNm = i
                Rec = GetRecnm(ID, Bfr, i)
                Return 0
            End If
        Next
        Return 1
    End Function

    ''' <summary>
    ''' Smode 1 sorts by name ascending, 2 descending (equal names keep their order); 0 leaves
    ''' the registration order.
    ''' </summary>
    Public Sub IdSort(ByRef ID As IdStrct, ByRef Bfr() As Byte, ByVal Smode As Short)
        Dim i As Integer
        Dim n As Integer = ID.regQ
        Dim Ln As Integer = ID.IdLen
        Dim NLn As Integer = ID.NamLen
        Dim b() As Byte = Bfr
        Dim Ord(n - 1) As Integer
        Dim wBfr(n * Ln - 1) As Byte
        If Smode < 1 Or n < 2 Then Exit Sub
        For i = 0 To n - 1
            Ord(i) = i
        Next
        Array.Sort(Ord, Function(p As Integer, q As Integer)
                            Dim c As Integer = 0
                            For k As Integer = 0 To NLn - 1
                                c = CInt(b(p * Ln + k)) - b(q * Ln + k)
                                If c <> 0 Then Exit For
                            Next
                            If Smode = 2 Then c = -c
                            If c = 0 Then c = p - q
                            Return c
                        End Function)
        For i = 0 To n - 1
            Array.Copy(Bfr, Ord(i) * Ln, wBfr, i * Ln, Ln)
        Next
        Array.Copy(wBfr, Bfr, wBfr.Length)
    End Sub

    ''' <summary>
    ''' Writes entry RegNm, growing Bfr and the counts to hold it.
    ''' </summary>
    Public Sub IdStore(ByRef ID As IdStrct, ByRef Bfr() As Byte, ByVal RegNm As Short, ByVal Name As String, ByVal Rec As Short)
        Dim p As Integer = ID.IdLen * (RegNm - 1)
        If Bfr Is Nothing OrElse Bfr.Length < p + ID.IdLen Then ReDim Preserve Bfr(p + ID.IdLen - 1)
        Array.Copy(NameBytes(ID, Name), 0, Bfr, p, ID.NamLen)
        Array.Copy(BitConverter.GetBytes(Rec), 0, Bfr, p + ID.NamLen, 2)
        ID.regQ = Math.Max(ID.regQ, RegNm)
        ID.dtQ = Math.Max(ID.dtQ, Rec)
    End Sub

    ''' <summary>
    ''' IdStore for print data; an index whose records have room after the record number keeps the
    ''' format record number there.
    ''' </summary>
    Public Sub IdStore2(ByRef ID As IdStrct, ByRef Bfr() As Byte, ByVal RegNm As Short, ByVal Name As String, ByVal FmRec As Short, ByVal Rec As Short)
        Call IdStore(ID, Bfr, RegNm, Name, Rec)
        If ID.IdLen >= ID.NamLen + 4 Then
            Array.Copy(BitConverter.GetBytes(FmRec), 0, Bfr, ID.IdLen * (RegNm - 1) + ID.NamLen + 2, 2)
        End If
    End Sub

    ''' <summary>
    ''' The list dialog of mdlLIST (frmLIST). Returns -1 cancel, 0 end, 1 selected, 2 new, 3 delete
    ''' confirmed (the caller deletes RegNm) or 4 after a move in Bfr (the caller writes the index).
    ''' RegNm comes in as the row to start at and goes out as the row chosen.
    ''' </summary>
    Public Function IdList(ByRef ID As IdStrct, ByRef Bfr() As Byte, ByVal Title As String, ByRef RegNm As Short, ByRef Smode As Short) As Short
        Dim i, Dst, Rtn As Short
        Dim ItemQ As Short = 1
        Dim ItSpc() As Short = {ID.NamLen}
        Dim ItName() As String = {"登録名" & Space(ID.NamLen - 6)}
        Dim data(0, ID.regQ - 1) As String
        Dim wRec(ID.IdLen - 1) As Byte

        If ID.regQ < 1 Then Return -1
        For i = 1 To ID.regQ
            data(0, i - 1) = RTrim(SJis.GetString(Bfr, ID.IdLen * (i - 1), ID.NamLen))
        Next
        Rtn = ListRgst(Title, RegNm, data, ID.regQ, ID.maxq, ItemQ, ItSpc, ItName, Smode)
        If Rtn = 4 Then
            ' ListRgst gives the destination in ItemQ; the entries between shift by one.
            Dst = ItemQ
            Array.Copy(Bfr, ID.IdLen * (RegNm - 1), wRec, 0, ID.IdLen)
            If Dst < RegNm Then
                Array.Copy(Bfr, ID.IdLen * (Dst - 1), Bfr, ID.IdLen * Dst, ID.IdLen * (RegNm - Dst))
            Else
                Array.Copy(Bfr, ID.IdLen * RegNm, Bfr, ID.IdLen * (RegNm - 1), ID.IdLen * (Dst - RegNm))
            End If
            Array.Copy(wRec, 0, Bfr, ID.IdLen * (Dst - 1), ID.IdLen)
            RegNm = Dst
        End If
        Return Rtn
    End Function

    ''' <summary>
    ''' Removes entry RegNm and writes the index; its data record is left for GetNewRec to reuse,
    ''' and the data file goes when no entry is left.
    ''' </summary>
    Public Sub RegDataDel(ByVal File As String, ByRef ID As IdStrct, ByRef Bfr() As Byte, ByVal RegNm As Short)
        Dim i As Short
        If RegNm < 1 Or RegNm > ID.regQ Then Exit Sub
        Array.Copy(Bfr, ID.IdLen * RegNm, Bfr, ID.IdLen * (RegNm - 1), ID.IdLen * (ID.regQ - RegNm))
        ID.regQ = ID.regQ - 1
        ID.dtQ = 0
        For i = 1 To ID.regQ
            ID.dtQ = Math.Max(ID.dtQ, GetRecnm(ID, Bfr, i))
        Next
        Call IdWrite(ID, Bfr)
        If ID.regQ = 0 AndAlso IO.File.Exists(File) Then IO.File.Delete(File)
    End Sub

    ''' <summary>
    ''' Record number of entry RegNm, or 0 when there is no such entry.
    ''' </summary>
    Public Function GetRecnm(ByRef ID As IdStrct, ByRef Bfr() As Byte, ByVal RegNm As Short) As Short
        If RegNm < 1 Or RegNm > ID.regQ Then Return 0
        Return BitConverter.ToInt16(Bfr, ID.IdLen * (RegNm - 1) + ID.NamLen)
    End Function

    ''' <summary>
    ''' The lowest record number no entry uses, or 0 when the index is full.
    ''' </summary>
    Public Function GetNewRec(ByRef ID As IdStrct, ByRef Bfr() As Byte) As Short
        Dim i, r As Short
        Dim Used(ID.regQ + 1) As Boolean
        If ID.regQ >= ID.maxq Then Return 0
        For i = 1 To ID.regQ
            r = GetRecnm(ID, Bfr, i)
            If r >= 1 And r <= ID.regQ + 1 Then Used(r) = True
        Next
        For r = 1 To ID.regQ + 1
            If Not Used(r) Then Exit For
        Next
        Return r
    End Function

    ' Name as stored: Shift-JIS, cut to NamLen bytes on a whole character, blank-padded.
    Private Function NameBytes(ByRef ID As IdStrct, ByVal Name As String) As Byte()
        Dim s As String = LeftAsc(RtrimNull(Name), ID.NamLen)
        Return SJis.GetBytes(s & Space(ID.NamLen - LenAsc(s)))
    End Function
End Module
