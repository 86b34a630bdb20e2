''' <summary>
''' Shows a modal dialog that collects a file path, four numeric print settings and, when asked, a
''' start label position, then checks them and saves them back to mdlMain.IT. PrStart is the entry
''' point. It loads the stored settings, then calls FormSet to build and lay out the controls;
''' FormSet applies fonts through SetCtrlFont and colors through SetCtrlColor. PrStart then reopens
''' the dialog until the input passes every check or the user cancels. The button handlers and
''' FormClosing only set PrStartSel and end ShowDialog, and PrStart reads PrStartSel to decide
''' whether to validate or leave. SetFont, SetColor and GradBtnFlag must be set before PrStart,
''' because FormSet reads them once.
''' </summary>
Friend Class frmFilePr

	''' <summary>
	''' cmdStart sets this to 0, and cancelling or closing sets it to -1. PrStart stops looping on a
	''' negative value and returns it as its result.
	''' </summary>
	Private PrStartSel As Short
	Public GradBtnFlag As Boolean = True
	
	''' <summary>
	''' Stays uninitialized unless SetFont runs first; in that case SetCtrlFont falls back to the
	''' library default.
	''' </summary>
	Private Font205 As BaseLib205.FontStrct
	Private Color205 As BaseLib205.ColorStrct

	''' <summary>
	''' Number of numeric settings. Indexes 0..3 map in order to FilePrStartRowNm, FilePrPrintRowQ,
	''' FilePrStPerRow and FilePrRepeat, both where PrStart loads them and where it saves them.
	''' </summary>
	Private Const CtrlQ As Integer = 4
    Friend udFilePr(CtrlQ - 1) As System.Windows.Forms.NumericUpDown
    Friend fraFilePr(CtrlQ - 1) As System.Windows.Forms.GroupBox
    Friend lblFilePr(CtrlQ - 1) As System.Windows.Forms.Label

    Public Sub SetFont(ByVal FT As BaseLib205.FontStrct)
        Font205 = FT
    End Sub
    Public Sub SetColor(ByVal CS As BaseLib205.ColorStrct)
        Color205 = CS
    End Sub
    ''' <summary>
    ''' Gathers the designer frames and labels into the arrays and tags each with its index, so
    ''' shared handlers can tell them apart. It also creates one NumericUpDown per slot with
    ''' udAry_Leave attached.
    ''' </summary>
    Private Sub InitCtrlArray()
        Const Font205Name As String = "ＭＳ ゴシック"
        Const Font205Size As Integer = 16
        Dim T105ControlFont As New System.Drawing.Font(Font205Name, Font205Size)
        Dim LoopQ As Integer = 35 'まとめて設定するコントロールの数
        Dim J As Integer
        For J = 0 To CtrlQ - 1
            fraFilePr(0) = Me._fraFilePr_0
            fraFilePr(1) = Me._fraFilePr_1
            fraFilePr(2) = Me._fraFilePr_2
            fraFilePr(3) = Me._fraFilePr_3
            lblFilePr(0) = Me._lblFilePr_0
            lblFilePr(1) = Me._lblFilePr_1
            lblFilePr(2) = Me._lblFilePr_2
            lblFilePr(3) = Me._lblFilePr_3
            fraFilePr(J).Tag = J
            lblFilePr(J).Tag = J

            udFilePr(J) = New System.Windows.Forms.NumericUpDown
            With udFilePr(J)
                RemoveHandler .Leave, AddressOf udAry_Leave
                AddHandler .Leave, AddressOf udAry_Leave
                .Tag = J
            End With
        Next
    End Sub

    ''' <summary>
    ''' Lays the form out top-down, carrying NextTop as the bottom edge of the last placed row. InDt
    ''' supplies the spinner texts in CtrlQ order, and a nonzero LoPrFlag adds the start-position
    ''' frame.
    ''' </summary>
    Private Sub FormSet(ByRef PathName As String, ByRef InDt() As String, _
                        ByRef LoPrFlag As Short, ByRef StrtPos As Short)

        Dim LblToTxBoxLength As Integer = 120

        InitCtrlArray()

        Call SetCtrlFont(CtrlQ)

        Dim NextTop As Integer
        With fraPathName
            Dim Q As Short
            With txtPathName
                Call BaseLib205.SetDefaultTextBox(txtPathName, 0, 0, -2, -2)
                .Text = PathName
                .TextAlign = System.Windows.Forms.HorizontalAlignment.Left
                .TabIndex = Q
                Q = Q + 1
            End With
            With cmdPathName
                Call BaseLib205.SetDefaultButton(cmdPathName, 0, -2, -2)
                .Height = 25
                .TabStop = False
            End With

            NextTop = .Top + .Height
            Dim TI As Short

            Q = 0
            For TI = 0 To CtrlQ - 1

                With fraFilePr(TI)
                    .Top = NextTop + 5
                    ' Frames are placed in pairs: 0 and 1 share a row, and 2 and 3 share the next.
                    ' NextTop moves only after the second frame of each pair, using that frame's
                    ' height. For example, a path frame ending at 60 and frames 40 high put frames
                    ' 0 and 1 at 65, frames 2 and 3 at 110, and NextTop at 150.
                    If TI = 1 Or TI = 3 Then NextTop = .Top + .Height
                End With


                udFilePr(TI) = New System.Windows.Forms.NumericUpDown
                With udFilePr(TI)
                    ' With the frame as parent, Top and Left are relative to the frame, so they
                    ' are taken from the label inside it. The spinner sits 120 to the right of the
                    ' label and 3 higher so its text lines up with the label's.
                    .Parent = fraFilePr(TI)
                    .Width = 70
                    .Height = .PreferredHeight
                    .TextAlign = System.Windows.Forms.HorizontalAlignment.Center
                    .Top = lblFilePr(TI).Top - 3
                    .Left = lblFilePr(TI).Left + LblToTxBoxLength
                    .Increment = 1
                    ' This 1..30000 range is the same one CheckIndt enforces in PrStart.
                    .Minimum = 1
                    .Maximum = 30000
                    .Text = InDt(TI)                    '範囲の設定後 (先に入れると Minimum で 1 に戻る)
                    .TabIndex = Q
                    Q = Q + 1
                End With
            Next

            ' LoPrFlag is a Short used as a flag: any nonzero value shows the start-position
            ' frame.
            If LoPrFlag Then
                With fraLoPrint
                    .Top = NextTop + 5
                    .Visible = True
                    NextTop = .Top + .Height
                End With
                With udPos
                    .TextAlign = System.Windows.Forms.HorizontalAlignment.Center
                    .Increment = 1
                    .Minimum = 1
                    .Maximum = 30000
                    ' Setting Value outside 1..30000 raises an exception. FormSet runs under
                    ' PrStart's On Error, so that ends in PrStart's error handler, which returns
                    ' -1.
                    .Value = StrtPos                    '範囲の設定後
                    .TabIndex = Q
                    Q = Q + 1
                End With
            Else
                fraLoPrint.Visible = False
            End If
            NextTop = NextTop + 10

            With cmdStart
                ' Enter presses cmdStart and Esc presses cmdCancel, so keyboard input reaches the
                ' same handlers as the mouse.
                AcceptButton = cmdStart
                Call BaseLib205.SetDefaultButton(cmdStart, 2, -2, -2)
                .Height = 25
                .Width = 75
                .Top = NextTop
                .TabIndex = Q
                Q = Q + 1
            End With

            With cmdCancel
                CancelButton = cmdCancel
                Call BaseLib205.SetDefaultButton(cmdCancel, 2, -2, -2)
                .Height = 25
                .Width = 75
                .Top = NextTop
                .Left = cmdStart.Left + cmdStart.Width + 3
                .TabIndex = Q
                Q = Q + 1
                NextTop = .Top + .Height
            End With
        End With

        Call SetCtrlColor(CtrlQ)

        Icon = mdlMain.MainIcon
        ' The form height fits the content: the last bottom edge plus the title bar height, the
        ' frame border width and 15 spare.
        Height = NextTop + BaseLib205.WinTitleHeight + BaseLib205.WinFrameWidth + 15

        ' Index 2 of FormPosX and FormPosY holds this dialog's saved position; PrStart writes the
        ' position back after its loop.
        Left = mdlMain.IT.FormPosX(2)
        Top = mdlMain.IT.FormPosY(2)
    End Sub

    Private Sub SetCtrlFont(ByVal ItemQ As Integer)

        ' Two-step fallback: if SetFont was not called, take the library default, and if that
        ' default is itself uninitialized, initialize it.
        If Not Font205.InitializedFlag Then Font205 = BaseLib205.Font205Default
        If Not Font205.InitializedFlag Then Font205.Initialize("", "")

        Font = Font205.FontM

        lblMsg.Font = Font205.FontSp

        lblPathName.Font = Font205.FontSp
        txtPathName.Font = Font205.FontM
        cmdPathName.Font = Font205.FontSS

        Dim CtrlSeq As Short
        For CtrlSeq = 0 To CtrlQ - 1
            lblFilePr(CtrlSeq).Font = Font205.FontSp
            udFilePr(CtrlSeq).Font = Font205.FontM
        Next

        lblPos.Font = Font205.FontSp
        udPos.Font = Font205.FontM

        cmdCancel.Font = Font205.FontSS
        cmdStart.Font = Font205.FontSS

    End Sub

    Private Sub SetCtrlColor(ByVal ItemQ As Integer)

        If Not Color205.InitializedFlag Then Color205 = BaseLib205.Color205Default
        If Not Color205.InitializedFlag Then Color205.Initialize()

        Dim LightBack As Integer = Color205.LightBack

        Call BaseLib205.SetColorFromOle(Me, -2, LightBack)
        Call BaseLib205.SetColorFromOle(lblMsg, Color205.Msg1, -2)

        Call BaseLib205.SetColorFromOle(fraPathName, -2, LightBack)
        Call BaseLib205.SetColorFromOle(lblPathName, Color205.Msg2, LightBack)
        ' Labels are made transparent after their colors are set, so the frame behind them, plain
        ' or gradient, shows through.
        lblPathName.BackColor = System.Drawing.Color.Transparent
        Dim CtrlSeq As Short
        For CtrlSeq = 0 To ItemQ - 1
            Call BaseLib205.SetColorFromOle(fraFilePr(CtrlSeq), -2, LightBack)
            Call BaseLib205.SetColorFromOle(lblFilePr(CtrlSeq), Color205.Msg2, LightBack)
            lblFilePr(CtrlSeq).BackColor = System.Drawing.Color.Transparent
        Next

        Call BaseLib205.SetColorFromOle(fraPos, Color205.Msg2, LightBack)
        Call BaseLib205.SetColorFromOle(lblPos, Color205.Msg2, LightBack)

        Call BaseLib205.SetColorFromOle(fraLoPrint, Color205.Msg2, LightBack)

        Call BaseLib205.SetColorFromOle(cmdPathName, Color205.ButtonFore, Color205.ButtonBack)
        Call BaseLib205.SetColorFromOle(cmdStart, Color205.ButtonFore, Color205.ButtonBack)
        Call BaseLib205.SetColorFromOle(cmdCancel, Color205.ButtonFore, Color205.ButtonBack)

        ' GradBtnFlag selects gradient painting for the frames and buttons; without it they keep
        ' the flat colors set above.
        If GradBtnFlag Then
            ' The frame gradient runs from LightBack to a color that ColorOffset derives from it,
            ' so the frames stay in the form's tone.
            Dim WkGrad As New Gradient205.Gradient(LightBack, BaseLib205.ColorOffset(LightBack, -1052688), 1, True)

            Call Gradient205.SetGradientControl(fraPathName, WkGrad)
            For CtrlSeq = 0 To ItemQ - 1
                Call Gradient205.SetGradientControl(fraFilePr(CtrlSeq), WkGrad)
            Next
            Call Gradient205.SetGradientControl(fraPos, WkGrad)
            Call Gradient205.SetGradientControl(fraLoPrint, WkGrad)

            Dim BtnGrad As New Gradient205.Gradient(Color205.ButtonGradBegin, Color205.ButtonGradEnd, 1, True)

            Call Gradient205.SetGradientButton(cmdPathName, BtnGrad)
            Call Gradient205.SetGradientButton(cmdStart, BtnGrad)
            Call Gradient205.SetGradientButton(cmdCancel, BtnGrad)
        End If

    End Sub

	''' <summary>
	''' Echoes the entered value in a message box when a spinner loses focus.
	''' </summary>
	Private Sub udAry_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox(sender.Text & "が入力されました。")
    End Sub

	Private Sub LblAry_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Index As Integer = sender.tag
        MsgBox(Index & "がクリックされました。")
    End Sub

	''' <summary>
	''' Enter or Down moves focus forward by sending Tab; Up sends Shift+Tab ("+" means Shift in
	''' SendKeys) to move back.
	''' </summary>
	Private Sub TxtAry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim Index As Integer = sender.tag
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter, System.Windows.Forms.Keys.Down
                Call System.Windows.Forms.SendKeys.Send("{tab}")
            Case System.Windows.Forms.Keys.Up
                Call System.Windows.Forms.SendKeys.Send("+{tab}")
        End Select
    End Sub

    ''' <summary>
    ''' Returns 0 when the user confirms valid settings, and -1 on cancel, close or any runtime
    ''' error. StrtPos is ByRef and receives the entered label position when LoPrFlag is nonzero;
    ''' MaxPos is the upper bound for that position.
    ''' </summary>
    Public Function PrStart(ByRef LoPrFlag As Short, ByRef StrtPos As Short, ByRef MaxPos As Short) As Short
        Dim InDt(CtrlQ - 1) As String

        On Error GoTo ErrorHandler

        Dim Q As Short

        Q = 0
        ' Stored values outside 1..30000 are shown as 1, so each spinner starts in range.
        InDt(Q) = SetInDt(mdlMain.IT.FilePrStartRowNm)
        Q = Q + 1
        InDt(Q) = SetInDt(mdlMain.IT.FilePrPrintRowQ)
        Q = Q + 1
        InDt(Q) = SetInDt(mdlMain.IT.FilePrStPerRow)
        Q = Q + 1
        InDt(Q) = SetInDt(mdlMain.IT.FilePrRepeat)
        Q = Q + 1

        Call FormSet(mdlMain.IT.FilePrPathName, InDt, LoPrFlag, StrtPos)

        Dim Critical As Boolean
        Dim PathName As String
        Dim Msg205 As String

        ' Each pass shows the dialog modally. A failed check shows a message and loops to show the
        ' dialog again, with the user's input still in place.
        Do
            ShowDialog()
            If PrStartSel < 0 Then Exit Do

            Critical = False

            PathName = RTrim(txtPathName.Text)
            ' A True result from FileCheck counts as a bad path, the same as an empty or all-blank
            ' one.
            If PathName = "" _
              Or BaseLib205.FileCheck(PathName) Then
                Msg205 = "[" & lblPathName.Text & "]" & " が異常です。"
                MsgBox(Msg205)
                Critical = True
            End If

            If Critical = False Then
                For Q = 0 To CtrlQ - 1
                    ' Val yields 0 for empty or non-numeric text, so such input fails CheckIndt.
                    ' For example, "abc" gives 0 and reports that label with "( 1 ～ 30000 )". Only
                    ' the first bad spinner is reported.
                    If Me.CheckIndt(CShort(Val(udFilePr(Q).Text))) Then
                        Msg205 = "[" & lblFilePr(Q).Text & "]" & " が異常です。" _
                                   & Chr(13) & Chr(10) & "( 1 ～ " & Format(30000S) & " )"

                        MsgBox(Msg205)
                        Critical = True
                        Exit For
                    End If
                Next
            End If

            If Critical = False Then
                If LoPrFlag Then
                    ' StrtPos is written before the range check, so the caller sees the typed
                    ' value even when it is rejected. With MaxPos 10, entering 12 shows "( 1 ～ 10
                    ' )" and reopens the dialog.
                    StrtPos = CShort(Val(udPos.Text))
                    If StrtPos < 1 Or StrtPos > MaxPos Then
                        Msg205 = "[開始ﾗﾍﾞﾙ位置]" & " が異常です。" _
                                   & Chr(13) & Chr(10) & "( 1 ～ " & Format(MaxPos) & " )"

                        MsgBox(Msg205)
                        Critical = True
                    End If
                End If
            End If

            If Critical = False Then

                ' Settings are saved only after all checks pass. The index order here must match
                ' the order in which InDt was loaded at the top.
                mdlMain.IT.FilePrPathName = txtPathName.Text
                Q = 0
                mdlMain.IT.FilePrStartRowNm = CShort(Val(udFilePr(Q).Text))
                Q = Q + 1
                mdlMain.IT.FilePrPrintRowQ = CShort(Val(udFilePr(Q).Text))
                Q = Q + 1
                mdlMain.IT.FilePrStPerRow = CShort(Val(udFilePr(Q).Text))
                Q = Q + 1
                mdlMain.IT.FilePrRepeat = CShort(Val(udFilePr(Q).Text))
                Q = Q + 1

                Exit Do
            End If
        Loop

        mdlMain.IT.FormPosX(2) = Left
        mdlMain.IT.FormPosY(2) = Top

        ' 0 after an accepted Start, -1 after cancel or close.
        PrStart = PrStartSel
        Me.Close()

        Exit Function

' Any runtime error in PrStart, or in FormSet, SetCtrlFont or SetCtrlColor called from it, lands
' here. It returns -1 without storing the form position.
ErrorHandler:
        Call MsgBox("設定が異常です。作業を中止します。")
        PrStart = -1
        Me.Close()
    End Function

    ''' <summary>
    ''' Turns a stored setting into spinner text, replacing any value outside 1..30000 with 1: 0
    ''' gives "1", and 45 gives "45".
    ''' </summary>
    Private Function SetInDt(ByRef q As Short) As String
        If CheckIndt(q) Then
            Return Format(1)
        Else
            Return Format(q)
        End If
    End Function

    ''' <summary>
    ''' True means invalid, meaning outside the 1..30000 range the spinners use.
    ''' </summary>
    Private Function CheckIndt(ByRef q As Short) As Boolean
        If q < 1 Or q > 30000 Then Return True
        Return False
    End Function

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' -1 ends the loop in PrStart as a cancel. cmdStart sets 0 so the checks run. DialogResult,
        ' not Hide, ends ShowDialog: Mono enables the other forms again only then.
        PrStartSel = -1
        Me.DialogResult = DialogResult.Cancel
    End Sub

	Private Sub cmdPathName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPathName.Click

        ' Opens the file dialog at the current path and copies its FileName back into the text
        ' box.
        With cdlFilePrOpen
            .FileName = txtPathName.Text
            .ShowDialog()
            txtPathName.Text = .FileName
        End With
    End Sub
	
	Private Sub cmdStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStart.Click
        ' 0 lets PrStart's loop run the checks. Setting DialogResult ends ShowDialog, and the OK
        ' result keeps FormClosing from turning this into a cancel.
        PrStartSel = 0
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmFilePr_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = e.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason
        ' Closing with the title bar button counts as a cancel, so PrStartSel becomes -1. (Mono gives
        ' UserClosing for the buttons' DialogResult too, and cancelling there keeps the dialog open.)
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing And DialogResult <> DialogResult.OK Then
            PrStartSel = -1
        End If
    End Sub
End Class
