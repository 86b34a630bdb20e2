' Wraps a list of serial ports, addressed by integer handles, behind a small form that can cancel
' slow receives. CommInit or CommInit2 creates or reconfigures a port slot from a
' "baud,parity,databits,stopbits" string and returns its handle. CommOpen, CommSend, CommGet,
' CommGetTO, the clear functions and CommClose then take that handle and index the parallel arrays
' declared below. Text goes out and comes back as Shift_JIS bytes. The receive loops poll the port
' while pumping window messages, so the cancel button, a key press or the timer tick can set the
' shared flags CommStopF and TimeOutF that end the wait.
Option Explicit On

Public Class frmComm
    '-----------------------------------------------------------------------------------------
    Friend Comm() As System.IO.Ports.SerialPort
    ''' <summary>
    ''' Number of slots allocated so far. A new handle is this value before the increment, so new
    ''' slots get handles 0, 1, 2 in creation order.
    ''' </summary>
    Dim CommObjQ As Short = 0
    Const MaxRsNm As Integer = 6
    ''' <summary>
    ''' Set by the cancel button, the KeyDown handler or a true CheckInKey result, and polled by the
    ''' receive loops. Each receive resets it to False before its loop starts.
    ''' </summary>
    Dim CommStopF As Boolean
    Dim CommObjName() As String                         'Comm Object Name
    Public CommOpenF() As Boolean
    Dim CommCancelCode() As Integer                     'Comm Cancel Code
    Dim CommCancelTmr() As Short                        'Comm Cancel Time
    ''' <summary>
    ''' Cancel code of the receive now in progress. It is copied from CommCancelCode when a cancel
    ''' time is set, and put back to 0 when the receive ends.
    ''' </summary>
    Dim ComCancelCodeNow As Integer
    Const DfltCnclCode As Integer = 27                  'Comm Default Cancel Code
    ''' <summary>
    ''' Used as the tmrComm interval in milliseconds, so by default a receive still running after 5
    ''' seconds shows the form or times out. The Short type limits any custom value to 32767.
    ''' </summary>
    Const DfltCnclTmr As Short = 5000                   'Comm Default Cancel Time
    ''' <summary>
    ''' True only while CommGetTO runs. It makes the timer tick raise TimeOutF instead of showing
    ''' the form.
    ''' </summary>
    Dim NonFormF As Boolean = False
    ''' <summary>
    ''' Set by the timer tick during CommGetTO, after which the loop returns -2.
    ''' </summary>
    Dim TimeOutF As Boolean = False
    '---------------------------------------
    '  CommInit2
    Public Function CommInit2(ByVal ObjNm As Short, ByVal CommNm As Short, _
       ByVal Prmt As String, ByVal ObjName As String, _
       Optional ByVal CnclTmr As Short = 0, _
       Optional ByVal CnclCode As Integer = 0, _
       Optional ByVal RtsFlag As Boolean = True) As Short
        ' With a negative ObjNm a new slot is appended to every array. Otherwise slot ObjNm is
        ' reconfigured in place and must already exist from an earlier init. The returned index is
        ' the handle for all other calls, and -1 means the settings failed or an exception
        ' occurred. A zero cancel time or code falls back to 5000 ms and 27.
        Try
            Dim i As Short
            '
            If ObjNm < 0 Then
                CommObjQ = CommObjQ + 1
                i = CommObjQ - 1
                ReDim Preserve Comm(i)
                Comm(i) = New IO.Ports.SerialPort()
                ReDim Preserve CommObjName(i)
                ReDim Preserve CommOpenF(i)
                ReDim Preserve CommCancelTmr(i)
                ReDim Preserve CommCancelCode(i)
            Else
                i = ObjNm
            End If
            ' The name is stored before CommSettings so its error message can include it.
            CommObjName(i) = ObjName
            '---------------------------------
            '   Prmt = <Boad Rate>, <Parity>, <Data Bits>, <Stop Bits>  
            If CommSettings(i, CommNm, Prmt) < 0 Then
                Return -1
            End If
            ' RTS is only switched on here, never off, so reconfiguring a slot with RtsFlag False
            ' leaves an earlier True in place.
            If RtsFlag Then
                Comm(i).RtsEnable = True            'Active Rts
            End If
            ' A freshly configured slot counts as closed until CommOpen succeeds.
            CommOpenF(i) = False
            If CnclTmr = 0 Then
                CommCancelTmr(i) = DfltCnclTmr
            Else
                CommCancelTmr(i) = CnclTmr
            End If
            If CnclCode = 0 Then
                CommCancelCode(i) = DfltCnclCode
            Else
                CommCancelCode(i) = CnclCode
            End If
            Return i
        Catch ex As Exception
            Return -1
        End Try
    End Function
    '===================================================================================
    Public Function CommInit(ByVal CommNm As Short, ByVal Prmt As String, _
         ByVal ObjName As String, _
         Optional ByVal CnclTmr As Short = 0, Optional ByVal CnclCode As Integer = 0) As Short
        ' Works like CommInit2 with a negative ObjNm, except that RTS is left at the SerialPort
        ' default. It appends a new slot and returns its handle, or -1.
        Try
            Dim i
            '-------------------------------------------
            CommObjQ = CommObjQ + 1
            i = CommObjQ - 1
            ' Comm and CommObjName are grown before CommSettings because that function reads both
            ' the port and its name.
            ReDim Preserve Comm(i)
            Comm(i) = New IO.Ports.SerialPort()
            With Comm(i)
            End With
            ReDim Preserve CommObjName(i)
            CommObjName(i) = ObjName
            '---------------------------------
            '   Prmt = <Boad Rate>, <Parity>, <Data Bits>, <Stop Bits>  
            If CommSettings(i, CommNm, Prmt) < 0 Then
                Return -1
            End If
            '------------------------------
            ReDim Preserve CommOpenF(i)
            CommOpenF(i) = False
            ReDim Preserve CommCancelTmr(i)
            ReDim Preserve CommCancelCode(i)
            If CnclTmr = 0 Then
                CommCancelTmr(i) = DfltCnclTmr
            Else
                CommCancelTmr(i) = CnclTmr
            End If
            If CnclCode = 0 Then
                CommCancelCode(i) = DfltCnclCode
            Else
                CommCancelCode(i) = CnclCode
            End If
            '
            Return i
            '
        Catch ex As Exception
            Return -1
        End Try
    End Function
    '-------------------------
    '    CommSettings Private
    '-------------------------
    Private Function CommSettings(ByVal ObjNm As Short _
               , ByVal CommNm As Short, ByVal Prmt As String) As Short
        ' Parses Prmt left to right at each comma and applies the values to the port in slot
        ' ObjNm. Example: CommNm 3 with "9600,E,8,1" gives PortName COM3, BaudRate 9600, Parity
        ' Even, DataBits 8 and StopBits One. Returns 0, or -1 after showing an error when a setter
        ' rejects a value.
        Try
            Dim Stxt As String
            Dim ComCom As IO.Ports.SerialPort
            '------------------------
            ComCom = Comm(ObjNm)
            ComCom.PortName = "COM" & Format(CommNm)
            '-------------------
            '   Prmt = <Boad Rate>, <Parity>, <Data Bits>, <Stop Bits>  
            Dim K1 As Short
            Dim Rdata, Prt, DBits, Stopb As String
            K1 = InStr(Prmt, ",")
            Rdata = Trim(LeftAsc(Prmt, K1 - 1))
            ComCom.BaudRate = Val(Rdata)
            ' Mid drops the field just read and its comma, so the next InStr finds the following
            ' separator.
            Prmt = Mid(Prmt, K1 + 1)
            K1 = InStr(Prmt, ",")
            Prt = Trim(LeftAsc(Prmt, K1 - 1))
            ' Any parity text other than E or O, including an empty field, selects no parity.
            Select Case Prt
                Case "E", "e"
                    ComCom.Parity = IO.Ports.Parity.Even
                Case "O", "o"
                    ComCom.Parity = IO.Ports.Parity.Odd
                Case Else
                    ComCom.Parity = IO.Ports.Parity.None
            End Select
            Prmt = Mid(Prmt, K1 + 1)
            K1 = InStr(Prmt, ",")
            DBits = Trim(LeftAsc(Prmt, K1 - 1))
            ComCom.DataBits = Val(DBits)
            Prmt = Mid(Prmt, K1 + 1)
            ' The stop-bit field is the remainder after the third comma, so it needs no separator.
            Stopb = Trim(Prmt)
            Select Case Stopb
                Case "1"
                    ComCom.StopBits = IO.Ports.StopBits.One
                Case "2"
                    ComCom.StopBits = IO.Ports.StopBits.Two
                ' "0.5" and "3" are also mapped to OnePointFive, and any unlisted text selects
                ' StopBits.None.
                Case "1.5", "0.5", "3"
                    ComCom.StopBits = IO.Ports.StopBits.OnePointFive
                Case Else
                    ComCom.StopBits = IO.Ports.StopBits.None
            End Select
            ComCom = Nothing
            Return 0
        Catch ex As Exception
            ErrDisp(CommObjName(ObjNm) & "の通信設定", ex.Message)
            Return -1
        End Try
    End Function
    '======================================================================
    Public Function CommOpen(ByVal ObjNm As Short) As Short
        ' Opening an already open port is skipped, so calling this twice succeeds. On failure the
        ' error is shown, -1 is returned and CommOpenF is left unchanged.
        Try
            If Comm(ObjNm).IsOpen = False Then
                Comm(ObjNm).Open()
            End If
            CommOpenF(ObjNm) = True
            Return 0
        Catch ex As Exception
            CommErrDisp(CommObjName(ObjNm) & "の回線オープン", ex.Message)
            Return -1
        End Try
    End Function
    '=====================================================================================
    Public Sub CommClose(ByVal ObjNm As Short)
        ' A closed port is not closed again, and CommOpenF is cleared either way.
        If Comm(ObjNm).IsOpen Then
            Comm(ObjNm).Close()
        End If

        CommOpenF(ObjNm) = False
    End Sub
    '=====================================================================================
    'Function CommSend
    '------------------------------------------------
    Public Function CommSend(ByVal ObjNm As Short, ByVal SendData As String) As Short
        Try
            ' Converts to Shift_JIS, so the return value is the number of bytes written, which can
            ' exceed the character count when double-byte characters are sent.
            Dim sjisEnc As System.Text.Encoding = _
            System.Text.Encoding.GetEncoding("SHIFT-JIS")
            '文字列をバイト型配列に変換
            Dim bytes As Byte() = sjisEnc.GetBytes(SendData)
            Comm(ObjNm).Write(bytes, 0, bytes.GetLength(0))

            Return bytes.Length
        Catch ex As Exception
            CommErrDisp(CommObjName(ObjNm) & "の送信", ex.Message)
            Return -1
        End Try
    End Function
    '-----------------------------------------------------------------------
    Public Function CommGet(ByVal ObjNm As Short, _
        ByRef GetStrData As String, ByVal dlmt As String) As Short
        ' On entry, the Shift_JIS byte count of GetStrData sets a maximum receive length (0 means
        ' none), and dlmt is the byte sequence that ends the data; the delimiter is not added to
        ' the result. Bytes are read one at a time, with messages pumped between polls, until the
        ' delimiter is complete, the length is reached or a cancel arrives. Returns the number of
        ' data bytes, with GetStrData replaced by their decoded text, or -1 on cancel or error.
        Try
            ' The timer shows the form only once the receive has lasted the cancel time, so short
            ' receives never display it.
            If CommCancelTmr(ObjNm) > 0 Then
                tmrComm.Interval = CommCancelTmr(ObjNm)
                ComCancelCodeNow = CommCancelCode(ObjNm)
                ' The message is set now but only seen if the timer tick makes the form visible.
                lblMsg.Text = CommObjName(ObjNm) & " データ受信中．．．"
                tmrComm.Enabled = True
            End If
            Dim comEncoding As System.Text.Encoding = _
                    System.Text.Encoding.GetEncoding("Shift_JIS")
            Dim GetLen As Integer
            Dim DlmtLen As Integer
            Dim StopCode() As Byte
            ' Example: GetStrData = "00000" gives GetLen 5, so the loop stops after five data
            ' bytes even when no delimiter arrives.
            GetLen = comEncoding.GetByteCount(GetStrData)
            DlmtLen = comEncoding.GetByteCount(dlmt)
            StopCode = comEncoding.GetBytes(dlmt)
            ' An empty delimiter still needs StopCode(0), because the And below evaluates both
            ' sides and indexes StopCode even when DlmtLen is 0.
            If DlmtLen = 0 Then
                ReDim StopCode(0)
            End If
            ' Only tmpByte(0) is used, since each Read takes one byte.
            Dim tmpByte(1) As Byte
            Dim TmpData As String = ""
            Dim DlmtN As Integer = 1
            Dim GetByteCount As Integer = 0
            Dim GetByte() As Byte = Nothing
            Dim StockData(9) As Byte
            Dim StockDataNo As Short = 0
            CommStopF = False
            With Comm(ObjNm)
                Do
                    ' DoEvents lets the cancel button, KeyDown and tmrComm_Tick run, and they
                    ' change CommStopF or the form while this loop waits.
                    Application.DoEvents()
                    If CheckInKey(ComCancelCodeNow) Then
                        CommStopF = True
                    End If
                    If CommStopF Then
                        CommGet = -1
                        Exit Try
                    End If
                    ' A nonzero BytesToRead converts to True. With no data waiting the loop simply
                    ' spins again.
                    If .BytesToRead Then
                        .Read(tmpByte, 0, 1)
                        ' DlmtN is the 1-based position in StopCode expected next, so here it
                        ' tests the first delimiter byte.
                        If DlmtLen > 0 And tmpByte(0) = StopCode(DlmtN - 1) Then
                            DlmtN = DlmtN + 1
                            ' A one-byte delimiter is complete as soon as it matches.
                            If DlmtN > DlmtLen Then
                                'Datasize ok
                                Exit Do
                            End If
                            StockDataNo = 0
                            ' Bytes that match the start of the delimiter are held in StockData.
                            ' If a later byte differs, the held bytes go to the data, and that
                            ' byte too unless it starts the delimiter again, in which case
                            ' matching continues from it. Example: with dlmt = vbCrLf, receiving
                            ' CR then "X" adds both bytes.
                            Do
                                StockDataNo = StockDataNo + 1
                                StockData(StockDataNo - 1) = tmpByte(0)
                                ' Waits for the next byte with the same cancel checks as the outer
                                ' loop.
                                Do While .BytesToRead = 0
                                    Application.DoEvents()
                                    If CheckInKey(ComCancelCodeNow) Then
                                        CommStopF = True
                                    End If
                                    If CommStopF Then
                                        CommGet = -1
                                        Exit Try
                                    End If
                                Loop
                                .Read(tmpByte, 0, 1)
                                ' Example with dlmt = vbCrLf: CR was stocked with DlmtN at 2. A
                                ' following LF equals StopCode(1), so DlmtN becomes 3 and the loop
                                ' ends with the delimiter complete.
                                If tmpByte(0) <> StopCode(DlmtN - 1) Then
                                    Dim StockNo As Short
                                    For StockNo = 1 To StockDataNo
                                        GetByteCount = GetByteCount + 1
                                        ReDim Preserve GetByte(GetByteCount - 1)
                                        GetByte(GetByteCount - 1) = StockData(StockNo - 1)
                                    Next
                                    StockDataNo = 0
                                    DlmtN = 1
                                    ' A mismatching byte that equals StopCode(0) falls through:
                                    ' DlmtN goes from 1 to 2 and the byte is stocked as the new
                                    ' delimiter start.
                                    If tmpByte(0) <> StopCode(0) Then
                                        GetByteCount = GetByteCount + 1
                                        ReDim Preserve GetByte(GetByteCount - 1)
                                        GetByte(GetByteCount - 1) = tmpByte(0)
                                        Exit Do
                                    End If
                                End If
                                DlmtN = DlmtN + 1
                            Loop While DlmtN <= DlmtLen
                            'DlmtN > DlmtLen
                            If DlmtN > DlmtLen Then
                                'StopCode ステーション No   EOT 
                                Exit Do
                            End If
                        Else
                            GetByteCount = GetByteCount + 1
                            ReDim Preserve GetByte(GetByteCount - 1)
                            GetByte(GetByteCount - 1) = tmpByte(0)
                        End If
                        ' Only stored data bytes are counted, and the delimiter is tested first,
                        ' so a delimiter ends the receive even before GetLen is reached.
                        If GetLen <> 0 Then
                            If GetByteCount >= GetLen Then
                                'Get Length Over
                                Exit Do
                            End If
                        End If
                    End If
                Loop
                If GetByteCount > 0 Then
                    ' All collected bytes are decoded together, so a double-byte character split
                    ' across single-byte reads still decodes correctly.
                    GetStrData = comEncoding.GetString(GetByte)
                Else
                    GetStrData = ""
                End If
                CommGet = GetByteCount
            End With
        Catch ex As Exception
            tmrComm.Enabled = False
            Me.Visible = False
            CommErrDisp(CommObjName(ObjNm) & "データ受信", ex.Message)
            CommGet = -1
        End Try
        ' These lines run after a normal exit, an Exit Try and the Catch, so the timer, the form's
        ' visibility and the active cancel code are reset in each case.
        tmrComm.Enabled = False
        Me.Visible = False
        ComCancelCodeNow = 0
    End Function
    '-----------------------------------------------------------------------
    Public Function CommGetTO(ByVal ObjNm As Short, _
        ByRef GetStrData As String, ByVal dlmt As String) As Integer
        ' Variant of CommGet used without showing the form: the timer tick sets TimeOutF, and the
        ' loops then return -2. A cancel returns -1; otherwise the result is the received byte
        ' count as in CommGet. NonFormF is set before the timer starts so the first tick already
        ' sees it.
        NonFormF = True
        TimeOutF = False
        Try
            If CommCancelTmr(ObjNm) > 0 Then
                tmrComm.Interval = CommCancelTmr(ObjNm)
                ComCancelCodeNow = CommCancelCode(ObjNm)
                tmrComm.Enabled = True
            End If
            Dim comEncoding As System.Text.Encoding = _
                    System.Text.Encoding.GetEncoding("Shift_JIS")
            Dim GetLen As Integer
            Dim DlmtLen As Integer
            Dim StopCode() As Byte
            GetLen = comEncoding.GetByteCount(GetStrData)
            DlmtLen = comEncoding.GetByteCount(dlmt)
            StopCode = comEncoding.GetBytes(dlmt)
            If DlmtLen = 0 Then
                ReDim StopCode(0)
            End If
            Dim tmpByte(1) As Byte
            Dim TmpData As String = ""
            Dim DlmtN As Integer = 1
            Dim GetByteCount As Integer = 0
            Dim GetByte() As Byte = Nothing
            Dim StockData(9) As Byte
            Dim StockDataNo As Short = 0
            CommStopF = False
            With Comm(ObjNm)
                Do
                    Application.DoEvents()
                    ' The timeout is tested before the cancel key, so when both occur the result
                    ' is -2.
                    If TimeOutF Then
                        CommGetTO = -2
                        Exit Try
                    End If
                    If CheckInKey(ComCancelCodeNow) Then
                        CommStopF = True
                    End If
                    If CommStopF Then
                        CommGetTO = -1
                        Exit Try
                    End If
                    If .BytesToRead Then
                        .Read(tmpByte, 0, 1)
                        If DlmtLen > 0 And tmpByte(0) = StopCode(DlmtN - 1) Then
                            DlmtN = DlmtN + 1
                            If DlmtN > DlmtLen Then
                                'Datasize ok
                                Exit Do
                            End If
                            StockDataNo = 0
                            Do
                                StockDataNo = StockDataNo + 1
                                StockData(StockDataNo - 1) = tmpByte(0)
                                Do While .BytesToRead = 0
                                    Application.DoEvents()
                                    If TimeOutF Then
                                        CommGetTO = -2
                                        Exit Try
                                    End If
                                    If CheckInKey(ComCancelCodeNow) Then
                                        CommStopF = True
                                    End If
                                    If CommStopF Then
                                        CommGetTO = -1
                                        Exit Try
                                    End If
                                Loop
                                .Read(tmpByte, 0, 1)
                                If tmpByte(0) <> StopCode(DlmtN - 1) Then
                                    Dim StockNo As Short
                                    For StockNo = 1 To StockDataNo
                                        GetByteCount = GetByteCount + 1
                                        ReDim Preserve GetByte(GetByteCount - 1)
                                        GetByte(GetByteCount - 1) = StockData(StockNo - 1)
                                    Next
                                    StockDataNo = 0
                                    DlmtN = 1
                                    If tmpByte(0) <> StopCode(0) Then
                                        GetByteCount = GetByteCount + 1
                                        ReDim Preserve GetByte(GetByteCount - 1)
                                        GetByte(GetByteCount - 1) = tmpByte(0)
                                        Exit Do
                                    End If
                                End If
                                DlmtN = DlmtN + 1
                            Loop While DlmtN <= DlmtLen
                            'DlmtN > DlmtLen
                            If DlmtN > DlmtLen Then
                                'StopCode ステーション No   EOT 
                                Exit Do
                            End If
                        Else
                            GetByteCount = GetByteCount + 1
                            ReDim Preserve GetByte(GetByteCount - 1)
                            GetByte(GetByteCount - 1) = tmpByte(0)
                        End If
                        If GetLen <> 0 Then
                            If GetByteCount >= GetLen Then
                                'Get Length Over
                                Exit Do
                            End If
                        End If
                    End If
                Loop
                If GetByteCount > 0 Then
                    GetStrData = comEncoding.GetString(GetByte)
                Else
                    GetStrData = ""
                End If
                CommGetTO = CShort(GetByteCount)
            End With
        Catch ex As Exception
            tmrComm.Enabled = False
            Me.Visible = False
            CommErrDisp(CommObjName(ObjNm) & "データ受信", ex.Message)
            CommGetTO = -1
        End Try
        tmrComm.Enabled = False
        Me.Visible = False
        ComCancelCodeNow = 0
        ' Cleared last so that a later CommGet shows the form again on its timer tick.
        NonFormF = False
    End Function
    '
    '
    Public Sub CommClear(ByVal ObjNm As Short)
        ' Drops whatever the port has already buffered for receiving.
        Comm(ObjNm).DiscardInBuffer()
    End Sub
    '-----------------------------------------------------------------
    'CommClear2 テキスト形式
    '-----------------------------------------------------------------
    Public Sub CommClear2(ByVal ObjNm As Short)
        ' Empties the receive buffer one byte at a time, pumping messages between reads, until
        ' BytesToRead is 0. Bytes that arrive during the loop are consumed too.
        Dim comadd(1) As Byte
        With Comm(ObjNm)
            Do While .BytesToRead > 0
                .Read(comadd, 0, 1)
                Application.DoEvents()
            Loop
        End With
    End Sub
    '-----------------------------------------------------------------------
    'Return Value buffer size
    '
    Public Function CommBfr(ByVal ObjNm As Short) As Short
        ' Number of received bytes waiting to be read, converted to Short.
        CommBfr = Comm(ObjNm).BytesToRead
    End Function
    '============================================================
    Public Function CommCTS(ByVal ObjNm As Short) As Boolean
        ' Reports the current state of the port's CTS line.
        Return Comm(ObjNm).CtsHolding
    End Function
    '------------------------------------------------------------
    Private Sub cmdCancel_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCancel.MouseUp
        ' Ends a running receive at its next poll.
        CommStopF = True
    End Sub
    '
    Private Sub frmComm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' ComCancelCodeNow is only set by the receive functions, and both clear it to 0 on
        ' exit.
        If e.KeyCode = ComCancelCodeNow Then
            CommStopF = True
        End If
    End Sub
    '
    Private Sub Form_Load()
        Me.KeyPreview = True    'フォームのキーイベントでエスケープキー検出のため
        CommStopF = False
    End Sub
    Private Sub tmrCOM_Timer()
        tmrComm.Enabled = False
        Me.Visible = True
    End Sub
    '
    Private Sub CommErrDisp(ByRef Ttl As String, ByRef ErMsg As String)
        ' Shows Ttl with a fixed "failed" text and the exception message in an exclamation box
        ' titled Ttl.
        Dim msg As String
        msg = Ttl & "に失敗しました。" & vbNewLine & "(" & ErMsg & ")"
        MsgBox(msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Ttl)
    End Sub

    ''' <summary>
    ''' One-shot: the timer turns itself off, so each receive gets at most one tick. During CommGet
    ''' the tick reveals the form with its message and cancel button; during CommGetTO it raises the
    ''' timeout instead.
    ''' </summary>
    Private Sub tmrComm_Tick(sender As Object, e As System.EventArgs) Handles tmrComm.Tick
        tmrComm.Enabled = False
        If NonFormF = True Then
            TimeOutF = True
        Else
            Me.Visible = True
        End If
    End Sub
End Class
