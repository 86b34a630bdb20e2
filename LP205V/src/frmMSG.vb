Option Strict Off
Option Explicit On
Friend Class frmMSG
    Inherits System.Windows.Forms.Form
    '
    Dim Font205 As FontStrct
    Dim Color205 As ColorStrct
    Friend cmdMSG() As System.Windows.Forms.Button   '可変ボタン配列
    Dim BtnSel As Short                              '押されたボタン(1ｵﾘｼﾞﾝ、0=ボタン以外で閉じた)

    Public Sub MsgOK(ByVal Msg As String, ByVal Title As String, ByVal Owner As Form, ByVal Opt4 As Integer, ByVal Opt5 As Integer)
        Dim Btn() As String = {"Ｏ  Ｋ"}
        Call MsgShow(Btn, 0, Msg, Title, Owner)
    End Sub

    ''' <summary>
    ''' Returns 0 for Yes and 1 for No (Esc answers No). DefaultBtn 0 focuses Yes, 1 No.
    ''' </summary>
    Public Function MsgYesNo(ByVal Msg As String, ByVal Title As String, ByVal Owner As Form, ByVal Opt4 As Integer, ByVal DefaultBtn As Integer, ByVal Opt6 As Integer) As Short
        Dim Btn() As String = {"は  い", "いいえ"}
        If MsgShow(Btn, DefaultBtn, Msg, Title, Owner) = 1 Then Return 0
        Return 1
    End Function

    ''' <summary>
    ''' Shows BtnQ buttons and returns the 1-based number of the one pressed (Esc presses the last).
    ''' Callers fill BtnText from 0 (mdlSub, mdlFM) or from 1 leaving slot 0 empty (mdlMain.NoFmSelect).
    ''' </summary>
    Public Function Msg205(ByVal BtnQ As Integer, ByVal BtnText() As String, ByVal Msg As String, ByVal Title As String, ByVal Owner As Form, ByVal Opt6 As Integer, ByVal Opt7 As Integer) As Short
        Dim Btn(BtnQ - 1) As String
        Dim i, st As Integer
        If BtnText(0) = "" Then st = 1
        For i = 0 To BtnQ - 1
            Btn(i) = BtnText(st + i)
        Next
        Return MsgShow(Btn, 0, Msg, Title, Owner)
    End Function

    ''' <summary>
    ''' Modeless message without buttons, left up while the caller works until MsgOff.
    ''' </summary>
    Public Sub MsgOn(ByVal Msg As String, ByVal Title As String)
        Call SetMsgForm(New String() {}, Msg, Title)
        If Not Me.Visible Then
            Call CenterForm2(Me, frmMain)
            Me.Show()
        End If
        Me.Refresh()
    End Sub

    Public Sub MsgOff()
        Me.Hide()
        ' Its window goes too: Mono's ShowDialog disables every open form, a hidden one included,
        ' so a later MsgOK of this form would come up disabled.
        If Me.IsHandleCreated Then Me.DestroyHandle()
    End Sub

    Private Function MsgShow(ByVal Btn() As String, ByVal DefBtn As Integer, ByVal Msg As String, ByVal Title As String, ByVal Owner As Form) As Short
        ' A "please wait" message still up is taken down, and the form never owns itself.
        If Me.Visible Then Call MsgOff()
        If Owner Is Me Then Owner = Nothing
        Call SetMsgForm(Btn, Msg, Title)
        Me.CancelButton = cmdMSG(Btn.Length - 1)
        Me.ActiveControl = cmdMSG(DefBtn)
        If Owner Is Nothing Then
            Call CenterForm(Me)
        Else
            Call CenterForm2(Me, Owner)
        End If
        BtnSel = 0
        Me.ShowDialog(Owner)
        Return BtnSel
    End Function

    Private Sub cmdMSG_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        BtnSel = CShort(eventSender.Tag)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Lays out the message with one button per caption in a centred row below it.
    ''' </summary>
    Private Sub SetMsgForm(ByVal Btn() As String, ByVal Msg As String, ByVal Title As String)
        Dim i As Integer
        Dim h, Lg, bh, bw, RowW, W As Integer
        Const LeftP As Integer = 30
        Const BtnHeight As Integer = 22
        Const BtnWidth As Integer = 60
        Const BtnGap As Integer = 2

        Call SetCtrlFont()
        Call GetStringSize(Me, "漢", Me.Font.Name, Me.Font.Size, h, Lg, System.Drawing.FontStyle.Regular)
        Me.Text = Title
        lblMsg.Text = Msg
        lblMsg.Top = h

        ' The buttons of the last message are thrown away.
        If cmdMSG IsNot Nothing Then
            For i = 0 To cmdMSG.Length - 1
                Me.Controls.Remove(cmdMSG(i))
                cmdMSG(i).Dispose()
            Next
        End If
        ReDim cmdMSG(Btn.Length - 1)
        RowW = -BtnGap
        For i = 0 To Btn.Length - 1
            cmdMSG(i) = New System.Windows.Forms.Button
            With cmdMSG(i)
                Call SetDefaultButton(cmdMSG(i), 2, -2, -2)
                .Font = Font205.FontSS
                .Text = Btn(i)
                .Tag = i + 1
                Call GetStringSize(Me, .Text, .Font.Name, .Font.Size, bh, bw, System.Drawing.FontStyle.Regular)
                .Width = IsMax(BtnWidth, bw + Lg)
                ' Never lower than the caption needs (a tall fallback font is left undrawn).
                .Height = IsMax(BtnHeight, bh + 8)
                .Top = lblMsg.Top + lblMsg.PreferredSize.Height + h
                .TabIndex = i + 1
                AddHandler .Click, AddressOf cmdMSG_Click
            End With
            RowW = RowW + cmdMSG(i).Width + BtnGap
        Next
        Me.Controls.AddRange(cmdMSG)

        W = IsMax(lblMsg.PreferredSize.Width, RowW) + LeftP * 2
        lblMsg.Left = (W - lblMsg.PreferredSize.Width) \ 2
        For i = 0 To Btn.Length - 1
            If i = 0 Then
                cmdMSG(i).Left = (W - RowW) \ 2
            Else
                cmdMSG(i).Left = cmdMSG(i - 1).Right + BtnGap
            End If
        Next
        If Btn.Length > 0 Then
            Me.ClientSize = New System.Drawing.Size(W, cmdMSG(0).Bottom + h)
        Else
            Me.ClientSize = New System.Drawing.Size(W, lblMsg.Top + lblMsg.PreferredSize.Height + h)
        End If
        Call SetCtrlColor()
    End Sub

    Private Sub SetCtrlFont()
        If Font205.InitializedFlag = False Then
            Font205 = Font205Default
        End If
        If Font205.InitializedFlag = False Then
            Font205.Initialize("", "")
        End If
        Me.Font = Font205.FontM
        lblMsg.Font = Font205.FontSp
    End Sub

    Private Sub SetCtrlColor()
        Dim i As Integer
        Dim GradBtn As Gradient205.Gradient

        If Color205.InitializedFlag = False Then
            Color205 = Color205Default
        End If
        If Color205.InitializedFlag = False Then
            Color205.Initialize()
        End If

        Call SetColorFromOle(Me, -2, Color205.LightBack)
        Call SetColorFromOle(lblMsg, Color205.Msg1, -2)
        lblMsg.BackColor = Color.Transparent

        GradBtn = New Gradient205.Gradient(Color205.ButtonGradBegin, Color205.ButtonGradEnd, 1, True)
        For i = 0 To cmdMSG.Length - 1
            Call SetColorFromOle(cmdMSG(i), Color205.ButtonFore, Color205.ButtonBack)
            Call Gradient205.SetGradientButton(cmdMSG(i), GradBtn)
        Next
    End Sub
End Class
