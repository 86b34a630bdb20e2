' Builds a modal data-entry dialog at run time, with one label and text box per field, OK and
' cancel buttons and optional radio buttons, then copies the edited texts back into the caller's
' array. DataInX and DataInXDate set the message and title and pick a layout: SetDinData stacks
' the fields in a frame, and SetDinDataDate puts them in a grid of ColQ columns. Both entry points
' then position the form and run ShowDialog. They copy txtDATA back into dt only when an OK
' handler has cleared CancelF, and return 0 for OK or -1 for cancel. DateInYMD and DateInYM split
' a date string into parts, edit the parts through DataInXDate and join them again with the
' original separator. SetFont and SetColor take effect only if called before an entry method;
' otherwise the shared defaults are used.
Option Strict Off
Option Explicit On
Imports BaseLib205.Gradient205
Imports BaseLib
Imports BaseLib205
Friend Class frmDIN
    Inherits System.Windows.Forms.Form
    '
    Const MaxDinQ As Short = 3
    '
    Dim CancelF As Boolean
    Dim SelCancelF As Boolean
    Dim HelpIdNm As Short
    Dim SubHelpOnF As Boolean = False
    '
    Public GradBtnFlag As Boolean = True
    Public HelpFileName As String = ""
    Public SelMenuMsg As String = ""
    ''' <summary>
    ''' When not empty, replaces the cancel button caption, but only in the grid layout built by
    ''' SetDinDataDate.
    ''' </summary>
    Public CancelBtnText As String = ""
    '
    Dim Font205 As FontStrct
    ''' <summary>
    ''' Together with Font205, holds the style given through SetFont and SetColor. When a style's
    ''' InitializedFlag is 0, SetCtrlFont and SetCtrlColor fall back to the shared default and, if
    ''' that is also uninitialized, initialize it.
    ''' </summary>
    Dim Color205 As ColorStrct
    '----------------------few Interface
    Friend lblDATA() As System.Windows.Forms.Label
    ''' <summary>
    ''' Built by the layout routines with one box per field, so index k matches Dnam(k) and dt(k).
    ''' The entry methods read Text back from these boxes after ShowDialog returns.
    ''' </summary>
    Friend txtDATA() As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Created only when OptQ &gt; 0. Captions come from Opt(1) to Opt(OptQ), so Opt is read
    ''' 1-based while optSel is 0-based.
    ''' </summary>
    Friend optSel() As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Stored for SetCtrlFont, which uses it only when its InitializedFlag is nonzero.
    ''' </summary>
    Public Sub SetFont(ByVal FT As FontStrct)

        Font205 = FT

    End Sub
    Public Sub SetColor(ByVal CS As ColorStrct)

        Color205 = CS

    End Sub
    ''' <summary>
    ''' KeyPreview lets the form's KeyDown handler see Esc and F12 before the focused text box does.
    ''' Focusing txtDATA(0) relies on a layout routine having already built the boxes.
    ''' </summary>
    Private Sub frmDIN_Activated(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Me.KeyPreview = True

        If txtDATA(0).Visible Then
            txtDATA(0).Focus()
        End If
    End Sub
    ''' <summary>
    ''' Alt+F4 is swallowed only while HelpOnF is set, and closes help instead of the dialog. Esc
    ''' and F12 go through the same button handlers as a mouse click, so CancelF is set the same way
    ''' for keyboard and mouse.
    ''' </summary>
    Private Sub frmDIN_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If eventArgs.Alt And KeyCode = 115 Then 'ALT+F4
            If HelpOnF Then
                eventArgs.Handled = True
                CloseHhelp()
                Exit Sub
            End If
        End If
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Escape
                eventArgs.Handled = True
                cmdCancelbtn_Click(cmdCancel, New System.EventArgs())
            Case System.Windows.Forms.Keys.F12
                If F12Flag Then '----11/11/16----
                    eventArgs.Handled = True
                    cmdOkBtn_Click(cmdOK, New System.EventArgs())
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Setting CancelF before Close makes the entry method return -1 and leave dt as it was passed.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        CancelF = True
        Me.Close()
    End Sub
    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        CancelF = False
        ' DialogResult, not Close, ends ShowDialog on confirm (Mono enables the other forms again
        ' only then). The caller then reads txtDATA after the modal loop returns.
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub cmdCancelbtn_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdCancelBtn.Click
        CancelF = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' Reached from the F12 key as well as the button. The form stays alive until ShowDialog
    ''' returns, so the caller can still read txtDATA.
    ''' </summary>
    Private Sub cmdOkBtn_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdOkBtn.Click
        CancelF = False
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Vertical layout: one row per field (label, then text box) inside fraDATA. The frame is sized
    ''' to its rows, the button pair is centred under it, radio buttons are stacked below and the
    ''' form is sized last. Label width is the widest name in the small font, text width the widest
    ''' value in the medium font, each at least a three-character sample and padded by one character
    ''' width Lg. DinQ must be at least 1, because txtDATA(0) and txtDATA(DinQ-1) are read.
    ''' </summary>
    Private Sub SetDinData(ByRef DinQ As Short, ByRef Dnam() As String, ByRef dt() As String, ByRef OptQ As Short, ByRef Opt() As String)
        Dim Gap As Short
        Dim txtHeight, Lg As Integer
        Dim i As Short
        Dim w, Wm As Integer
        Dim Tp As Short
        Dim Wt As Integer
        Dim Pt1 As Short
        Dim fraTop As Short
        Dim pw As Integer
        Dim h As Integer
        Dim ph As Integer
        Dim Wg As Integer
        Dim LeftP As Short

        Dim q As Single
        Dim Xd As Integer
        Dim TopT As Short
        Dim sFt, mFt As System.Drawing.Font

        Const BtnHeight As Integer = 24 '21/06/16
        Const BtnWidth As Integer = 60
        Const BtnGap As Integer = 2
        '
        Call SetCtrlFont() ' New 5/30/98
        ' Measures one full-width character in the form font. w receives its height and Lg its
        ' width, and these are the units for all spacing below.
        Call GetStringSize(Me, "漢", Me.Font.Name, Me.Font.Size, w, Lg, System.Drawing.FontStyle.Regular)
        '
        LeftP = 30
        '
        '2001/07 Add
        If OptQ > 0 Then
            ReDim optSel(OptQ - 1)
            For i = 1 To OptQ
                optSel(i - 1) = New System.Windows.Forms.RadioButton
                optSel(i - 1).Text = Opt(i)
            Next i
            Me.Controls.AddRange(optSel)
        End If
        '
        With Me
            '----11/10/11----
            sFt = Font205.FontS
            mFt = Font205.FontM
            ' The three-character sample seeds both column widths, so a short name or an empty
            ' value still gets a usable width.
            Call GetStringSize(Me, "漢漢漢", mFt.Name, mFt.Size, txtHeight, Wm, System.Drawing.FontStyle.Regular)
            Wt = Wm
            For i = 1 To DinQ
                ' Grows Wm to the widest name and Wt to the widest initial value. For example, a
                ' sample of 60 with names measuring 40 and 90 ends with Wm = 90.
                Call GetStringSize(Me, Dnam(i - 1), sFt.Name, sFt.Size, txtHeight, pw, System.Drawing.FontStyle.Regular)
                Call GetStringSize(Me, dt(i - 1), mFt.Name, mFt.Size, txtHeight, Xd, System.Drawing.FontStyle.Regular)
                If Wm < pw Then Wm = pw
                If Wt < Xd Then Wt = Xd
            Next i
            '
            q = 1.5 * Lg
            '11/11/08-------------
            Tp = w * 2
            ' q, 1.5 character widths, is the left and right margin inside the frame. Tp starts
            ' two character heights down and moves 1.6 heights per row.
            ReDim lblDATA(DinQ - 1)
            ReDim txtDATA(DinQ - 1)
            For i = 0 To DinQ - 1
                lblDATA(i) = New System.Windows.Forms.Label
                With lblDATA(i)
                    .Width = Wm + Lg
                    .Left = q
                    ' Despite its name, TopT holds the text box's left edge: the label's right
                    ' edge plus half a character width.
                    TopT = .Left + .Width + Lg / 2
                    .Top = Tp
                    .Text = Dnam(i)
                    .Font = sFt
                    .Visible = True
                    .BorderStyle = System.Windows.Forms.BorderStyle.None
                    .Tag = i
                End With
                '
                txtDATA(i) = New System.Windows.Forms.TextBox
                With txtDATA(i)
                    SetDefaultTextBox(txtDATA(i), 0, 0, -2, -2)
                    .Width = Wt + Lg
                    .Left = TopT
                    .Top = Tp - 2
                    .Text = dt(i)
                    .Font = mFt
                    .Visible = True
                    ' Tab order follows the rows top to bottom.
                    .TabIndex = i
                    Call SetInBoxHandler(txtDATA(i), True, True, True)
                    .Tag = i
                End With
                '
                '2006/06/11
                Tp = Tp + w * 1.6
            Next i
            '
            With fraDATA
                .Controls.AddRange(lblDATA)
                .Controls.AddRange(txtDATA)
                ' The frame starts half a character height below the message label and LeftP
                ' pixels in from the form edge.
                .Top = lblMsg.Bottom + w * 0.5
                .Left = LeftP
                .Width = txtDATA(0).Right + q
                ' The frame height uses the first box's top again as a bottom margin, less 8
                ' pixels.
                .Height = txtDATA(DinQ - 1).Bottom + txtDATA(0).Top - 8
            End With
        End With
        Gap = txtDATA(0).Height * 1.5
        With cmdOkBtn
            Call SetDefaultButton(Me.cmdOkBtn, 2, -2, -2)
            .Width = BtnWidth
            .Height = BtnHeight
            .Top = Me.fraDATA.Bottom + w
            ' Centres the button pair (two widths plus the gap) under the frame. A 300-pixel frame
            ' gives Left = 30 + (300 - 122) / 2 = 119.
            .Left = LeftP + (Me.fraDATA.Width - ((BtnWidth * 2) + BtnGap)) / 2
        End With
        With cmdCancelBtn
            Call SetDefaultButton(Me.cmdCancelBtn, 2, -2, -2)
            .Width = BtnWidth
            .Height = BtnHeight
            .Top = Me.cmdOkBtn.Top
            .Left = Me.cmdOkBtn.Right + BtnGap
        End With
        If OptQ <> 0 Then
            ' Radio buttons stack from cmdOK's bottom edge, not cmdOkBtn's, one below the next by
            ' their own height.
            fraTop = cmdOK.Top + cmdOK.Height + w
            For i = 1 To OptQ
                optSel(i - 1).Top = fraTop
                fraTop = fraTop + optSel(i - 1).Height
                '11/11/08---------
                optSel(i - 1).Left = LeftP
                optSel(i - 1).Font = Font205.FontSS
            Next i
        End If
        '
        '--- 99/03/02 
        Call SetCtrlColor(DinQ, OptQ)
        '2002/03     UpDated   width limit
        Call GetWinSize(Wg, h, ph)
        ' Width is the wider of the message and the frame, plus LeftP on each side and twice the
        ' third value returned by GetWinSize.
        Pt1 = IsMax(lblMsg.Width, fraDATA.Width)
        Me.Width = Pt1 + LeftP * 2 + ph * 2
        Me.Height = cmdOK.Top + cmdOK.Height + w
        ' DataInX hides cmdOK, so the height is taken from cmdOkBtn instead, with 1.5 character
        ' heights below it.
        If cmdOK.Visible = False Then Me.Height = cmdOkBtn.Top + cmdOkBtn.Height + 1.5 * w
        '2001/07 Add
        If OptQ <> 0 Then
            Me.Height = Me.Height + optSel(0).Height * OptQ + w
        End If
        ' Adds the first and third GetWinSize values on top of the content height.
        Me.Height = Me.Height + (ph + Wg)
        Call CenteringCtrl(lblMsg, 0)
    End Sub
    '
    Private Sub SetCtrlFont()
        ' Two-step fallback: take the shared default font set, and if that is also uninitialized,
        ' initialize it with empty arguments.
        If Font205.InitializedFlag = 0 Then
            Font205 = Font205Default
        End If
        If Font205.InitializedFlag = 0 Then
            Font205.Initialize("", "")
        End If
        Me.Font = Font205.FontM
        lblMsg.Font = Font205.FontSp
        cmdCancelBtn.Font = Font205.FontSS
        cmdOkBtn.Font = Font205.FontSS
    End Sub
    '
    Private Sub SetCtrlColor(ByVal DinQ As Short, ByVal OptQ As Short)

        Dim i As Short
        Dim backC As Integer
        Dim ButtonGradBegin As Gradient

        ' Set color
        If Color205.InitializedFlag = 0 Then Color205 = Color205Default
        If Color205.InitializedFlag = 0 Then Color205.Initialize()

        ' LightBack is the base colour for the form, the labels and the start of the frame
        ' gradient.
        backC = Color205.LightBack

        Call SetColorFromOle(Me, -2, backC)

        For i = 1 To OptQ
            ' Transparent backgrounds let the form or frame colour, including the gradient, show
            ' through.
            optSel(i - 1).BackColor = Color.Transparent
        Next

        ' === 06/08/31 ===
        ' Set Gradient Color 
        If GradBtnFlag Then
            ' The frame gradient runs at 45 degrees from the background to ColorOffset(backC,
            ' -&H101010). It is drawn only when GradBtnFlag is True.
            ButtonGradBegin = New Gradient(backC, ColorOffset(backC, -&H101010), Gradient205.E_GradDirect.直線45, True)
            Call Gradient205.SetGradientControl(fraDATA, ButtonGradBegin)
        End If

        For i = 1 To DinQ
            Call SetColorFromOle(lblDATA(i - 1), Color205.Msg2, backC)
            lblDATA(i - 1).BackColor = Color.Transparent
            Call SetColorFromOle(txtDATA(i - 1), Color205.Msg1, -2)
        Next i
        '
        Call SetColorFromOle(cmdOkBtn, Color205.ButtonFore, Color205.ButtonBack)
        Call SetColorFromOle(cmdCancelBtn, Color205.ButtonFore, Color205.ButtonBack)

        ' === 06/08/31 ===
        If GradBtnFlag Then
            ' Both buttons share one gradient object built from the colour set's ButtonGradBegin
            ' and ButtonGradEnd.
            ButtonGradBegin = New Gradient(Color205.ButtonGradBegin, Color205.ButtonGradEnd, Gradient205.E_GradDirect.直線45, True)
            Call Gradient205.SetGradientButton(cmdOkBtn, ButtonGradBegin)
            Call Gradient205.SetGradientButton(cmdCancelBtn, ButtonGradBegin)

        End If
        '
        Call SetColorFromOle(lblMsg, Color205.Msg1, -2)

    End Sub
    ''' <summary>
    ''' Grid layout for date parts. RowQ = DinQ \ ColQ rows of ColQ fields each are placed directly
    ''' on the form, each text box followed by its label to the right. Unlike SetDinData, it uses no
    ''' frame, hides cmdOK and cmdCancel, and left-aligns image buttons with tooltips below the last
    ''' row. With DinQ 3 and ColQ 3 there is one row, with k = 0, 1, 2.
    ''' </summary>
    Private Sub SetDinDataDate(ByRef DinQ As Short, ByRef Dnam() As String, ByRef dt() As String, _
          ByRef OptQ As Short, ByRef Opt() As String, ByRef ColQ As Short)
        Dim Gap As Short
        Dim BtnHeight As Integer
        Dim txtHeight, Lg As Integer
        Dim i, j As Short
        Dim Tp As Short
        Dim w, Wm As Integer
        Dim LT As Short
        Dim Wt As Integer
        Dim pw As Integer
        Dim h As Integer
        Dim Wg As Integer
        Dim LeftP As Short

        Dim LeftT, q As Short
        Dim Xd, Xw As Integer
        Dim sFt, mFt As System.Drawing.Font
        Dim BtnImage As System.Drawing.Image
        Dim XL() As Short
        Dim RowQ, k As Short

        Const BtnWidth As Integer = 60 '2006/8/9
        Const BtnGap As Integer = 2 '2006/8/9
        '
        Icon = MainIcon
        Call SetCtrlFont() 'New 5/30/98
        BtnHeight = 22
        '
        LeftP = 30
        '----18/09/15----
        lblMsg.Left = LeftP + 7
        Call GetStringSize(Me, "漢", Me.Font.Name, Me.Font.Size, w, Lg, System.Drawing.FontStyle.Regular)
        '2001/07 Add
        If OptQ > 0 Then
            ReDim optSel(OptQ - 1)
            For i = 1 To OptQ
                optSel(i - 1) = New System.Windows.Forms.RadioButton
                optSel(i - 1).Text = Opt(i)
            Next i
            Me.Controls.AddRange(optSel)
        End If
        ' The first row starts one character height below the message label.
        LT = lblMsg.Top + lblMsg.Height + w
        '
        With Me
            '----11/10/11----
            sFt = Font205.FontS
            mFt = Font205.FontM
            Call GetStringSize(Me, "漢漢漢", mFt.Name, mFt.Size, txtHeight, Wt, System.Drawing.FontStyle.Regular)
            Xd = Wt
            ReDim XL(DinQ - 1)
            For j = 1 To DinQ
                Call GetStringSize(Me, Dnam(j - 1), sFt.Name, sFt.Size, txtHeight, Wm, System.Drawing.FontStyle.Regular)
                Call GetStringSize(Me, dt(j - 1), mFt.Name, mFt.Size, txtHeight, Xw, System.Drawing.FontStyle.Regular)
                ' Each label keeps its own measured width in XL, so labels are not padded to the
                ' widest name. Xd, the widest value or sample, sizes every text box.
                XL(j - 1) = Wm
                If Wt < Wm Then Wt = Wm
                If Xd < Xw Then Xd = Xw
            Next j
            RowQ = DinQ \ ColQ
            ' Row pitch is 1.5 character heights. q is Short here, so the product is rounded.
            q = w * 1.5
            '11/11/08-------------
            ReDim lblDATA(DinQ - 1)
            ReDim txtDATA(DinQ - 1)
            For j = 1 To RowQ
                LeftT = LeftP
                Tp = LT + (j - 1) * q
                For i = 1 To ColQ
                    ' k walks the fields row by row. With ColQ 2, row 2 column 1 gives k = (2-1)*2
                    ' + 1 - 1 = 2.
                    k = (j - 1) * ColQ + i - 1
                    txtDATA(k) = New System.Windows.Forms.TextBox
                    With txtDATA(k)
                        SetDefaultTextBox(txtDATA(k), 0, 0, -2, -2)
                        .Width = Xd + Lg
                        '----18/09/15----
                        .Height = w * 1.3
                        .Left = LeftT
                        .Top = Tp
                        .Text = dt(k)
                        .Font = mFt
                        .Visible = True
                        .TabIndex = k
                        Call SetInBoxHandler(txtDATA(k), True, True, True)
                        .Tag = k
                    End With
                    '
                    lblDATA(k) = New System.Windows.Forms.Label
                    With lblDATA(k)
                        .Width = XL(k)
                        ' The label sits a third of a character width right of its box, and LeftT
                        ' moves the next box one character width past the label.
                        .Left = txtDATA(k).Right + Lg / 3
                        LeftT = .Right + Lg
                        ' The label is lowered by a third of a character height relative to its
                        ' box.
                        .Top = Tp + w / 3 '2006/6/11
                        .Text = Dnam(k)
                        .Font = sFt
                        .Visible = True
                        .BorderStyle = System.Windows.Forms.BorderStyle.None
                        .Tag = k
                    End With
                    '
                Next i
            Next j
            '
        End With
        '---11/10/24 from 2auto2 
        Me.Controls.AddRange(lblDATA)
        Me.Controls.AddRange(txtDATA)
        With Me
            If F12Flag Then
                Gap = txtDATA(0).Height * 2
            Else
                Gap = txtDATA(0).Height * 2
            End If
            With cmdOK
                .Visible = False
            End With
            With cmdCancel
                .Visible = False
            End With
            With cmdOkBtn
                ' The OK image depends on key mode. FkeySelF 0 uses the Play2 resource; otherwise
                ' F12Flag picks F12 or Enter. The cancel button reuses that image unless FkeySelF
                ' is nonzero, in which case it gets ESC.
                If FkeySelF = 0 Then
                    BtnImage = My.Resources.Resources.Play2
                ElseIf F12Flag Then
                    BtnImage = My.Resources.Resources.F12
                Else
                    BtnImage = My.Resources.Resources.Enter
                End If
                Call SetWtopButton(cmdOkBtn, BtnImage, "実行", FkeySelF, 0, 1)
                .Width = BtnWidth
                .Height = BtnHeight
                ' The buttons sit below the top of the last row by Gap, which is twice a box
                ' height.
                .Top = Tp + Gap
                .Left = LeftP
                Call SetToolTip(cmdOkBtn, "この内容で確定します")
            End With
            With cmdCancelBtn
                If FkeySelF <> 0 Then
                    BtnImage = My.Resources.Resources.ESC
                End If
                Call SetWtopButton(cmdCancelBtn, BtnImage, "中止", FkeySelF, 0, 1)
                .Width = BtnWidth
                .Height = BtnHeight
                .Top = Me.cmdOkBtn.Top
                .Left = Me.cmdOkBtn.Left + BtnWidth + BtnGap
                If CancelBtnText <> "" Then .Text = CancelBtnText
                Call SetToolTip(cmdCancelBtn, "作業を中止して終了します")
            End With
            If OptQ <> 0 Then
                LT = cmdOK.Top + cmdOK.Height + w
                For i = 1 To OptQ
                    optSel(i - 1).Top = LT
                    LT = LT + optSel(i - 1).Height
                    '11/11/08-------
                    optSel(i - 1).Left = LeftP
                    optSel(i - 1).Font = Font205.FontSS
                Next i
            End If
            '
            '--- 99/03/02 
            Call SetCtrlColor(DinQ, OptQ)
            Call GetWinSize(Wg, pw, h)
            ' Width takes the rightmost of three edges: the message label, the last label of the
            ' first row (index ColQ-1) and cmdCancel. It then adds LeftP and twice the third
            ' GetWinSize value.
            j = IsMax(lblMsg.Left + lblMsg.Width, lblDATA(ColQ - 1).Left + lblDATA(ColQ - 1).Width)
            j = IsMax(j, cmdCancel.Left + cmdCancel.Width)
            Me.Width = j + LeftP + h * 2
            Me.Height = cmdOK.Top + cmdOK.Height + 1.5 * w
            '----18/09/12
            If cmdOK.Visible = False Then Me.Height = cmdOkBtn.Top + cmdOkBtn.Height + 1.5 * w
            '2001/07 Add
            If OptQ <> 0 Then
                Me.Height = Me.Height + optSel(0).Height * OptQ + w
            End If
            Me.Height = Me.Height + (h + Wg)
        End With
        '
    End Sub
    Private Sub SetToolTip(ByVal ct As System.Windows.Forms.Control, ByVal msg As String)
        ToolTip1.SetToolTip(ct, msg)
    End Sub
    Public Sub SetDinColor(ByRef DinQ As Short, ByRef col1 As Integer, Optional ByRef col2 As Integer = -2, Optional ByRef col3 As Integer = -2)
    End Sub
    ''' <summary>
    ''' Calls DataInX with a fixed prompt and title and X = Y = 0, so the dialog is centred on
    ''' frmMain.
    ''' </summary>
    Public Function DataIn(ByRef DinQ As Short, ByRef Dnam() As String, ByRef dt() As String) As Short
        DataIn = DataInX(DinQ, Dnam, dt, "該当データを入力してください。", "データ入力", 0, 0)
    End Function
    Public Function DataInOpt(ByRef DinQ As Short, ByRef Dnam() As String, ByRef dt() As String, ByRef msg As String, ByRef ttl As String, ByRef cmd1 As String, ByRef cmd2 As String, ByRef X As Short, ByRef Y As Short, ByRef OptQ As Short, ByRef Opt() As String, ByRef OptOn() As Boolean) As Short
    End Function 'End    DataInOpt()
    ''' <summary>
    ''' Runs the vertical dialog. It returns 0 after copying each box back into dt, or -1 when the
    ''' form closes without OK, leaving dt unchanged. X = Y = 0 centres on frmMain, and X &gt; 0
    ''' places the form at X, Y. Any other pair reuses the position where the previous DataInX
    ''' dialog was left; that includes X = 0 with a nonzero Y. Before the first call that position
    ''' is 0, 0.
    ''' </summary>
    Public Function DataInX(ByRef DinQ As Short, ByRef Dnam() As String, ByRef dt() As String, ByRef msg As String, ByRef ttl As String, ByRef X As Short, ByRef Y As Short) As Short
        Static j, n As Short
        Dim i As Short
        Dim optString(0) As String
        lblMsg.Text = msg
        Me.Text = ttl
        cmdOK.Visible = False
        cmdCancel.Visible = False
        cmdOkBtn.Visible = True
        cmdCancelBtn.Visible = True
        ' Enter acts as OK only when Key205.Type is 0. Esc is always mapped to cancel through
        ' CancelButton.
        If Key205.Type = 0 Then
            Me.AcceptButton = Me.cmdOkBtn
        End If
        Me.CancelButton = Me.cmdCancelBtn
        optString(0) = ""
        Call SetDinData(DinQ, Dnam, dt, 0, optString)
        '
        CancelF = True
        '
        If (X = 0) And (Y = 0) Then
            Call CenterForm2(Me, frmMain)
        ElseIf X > 0 Then
            Me.Left = X
            Me.Top = Y
        Else
            Me.Left = j
            Me.Top = n
        End If
        ' Flushes pending window messages before the modal loop starts.
        System.Windows.Forms.Application.DoEvents()
        '
        Me.ShowDialog()
        ' Saved in the static pair so a later call with a negative X reopens at the same place.
        j = Me.Left
        n = Me.Top
        '
        If CancelF Then
            ' CancelF was set True before ShowDialog, so it is still True unless an OK handler
            ' ran.
            Me.Close()
            DataInX = -1 'ESC key, Cancel key
        Else
            For i = 1 To DinQ
                dt(i - 1) = txtDATA(i - 1).Text
            Next i
            Me.Close()
            DataInX = 0
            Exit Function
        End If
    End Function 'End    DataIn()

    Public Function DataInX2(ByRef DinQ As Short, ByRef Dnam() As String, ByRef dt() As String, ByRef msg As String, ByRef ttl As String, ByRef cmd1 As String, ByRef cmd2 As String, ByRef X As Short, ByRef Y As Short) As Short
    End Function 'End    DataIn()
    '
    Public Function DataInXDate(ByRef DinQ As Short, ByRef Dnam() As String, ByRef dt() As String, ByRef msg As String, ByRef ttl As String, _
         ByRef cmd1 As String, ByRef cmd2 As String, ByRef X As Short, ByRef Y As Short, ByRef ColQ As Short) As Short
        ' A separate static position, kept apart from DataInX's, for calls with a negative X.
        Static l, p As Short
        Dim i As Short
        Dim optString(0) As String
        Dim buff As String

        lblMsg.Text = msg
        Me.Text = ttl
        cmdOK.Text = cmd1
        cmdCancel.Text = cmd2
        optString(0) = ""
        Call SetDinDataDate(DinQ, Dnam, dt, 0, optString, ColQ)

        CancelF = True
        '
        If (X = 0) And (Y = 0) Then
            Call CenterForm2(Me, frmMain)
        ElseIf X > 0 Then
            Me.Left = X
            Me.Top = Y
        Else
            Me.Left = l
            Me.Top = p
        End If

        System.Windows.Forms.Application.DoEvents()
' After an invalid date, control jumps back here and the dialog is shown again with the entered
' text still in the boxes.
ReTry:
        ShowDialog()
        l = Me.Left
        p = Me.Top
        '
        If CancelF Then
            Me.Close()
            DataInXDate = -1
            Exit Function
        Else
            For i = 1 To DinQ
                dt(i - 1) = txtDATA(i - 1).Text
            Next i
            ' Builds a slash-separated string for CheckDate. The first part is zero-padded to four
            ' digits and the second to two, so an entry of 7 becomes 0007. Two-column input gets a
            ' day part of 01.
            buff = Format(Val(dt(0)), "0000") & "/" & Format(Val(dt(1)), "00")
            If ColQ = 3 Then
                buff = buff & "/" & Format(Val(dt(2)), "00")
            Else
                buff = buff & "/01"
            End If

            ' A zero from CheckDate is treated as a valid date and ends the loop; anything else
            ' shows a message and retries.
            If CheckDate(buff) = 0 Then
                DataInXDate = 0
            Else
                MsgBox("日付が異常です")
                GoTo ReTry
            End If
            Me.Close()
            DataInXDate = 0
        End If

    End Function
    ''' <summary>
    ''' Splits dIn by position. A 10-character string has a four-digit year; any other length is
    ''' read as a two-digit year. The month starts after one separator character, and the day is the
    ''' last two characters. The character at NenL+1 is kept as the separator for rejoining. dOut is
    ''' written only on confirm, and a nonzero result (-1 on cancel) is returned unchanged.
    ''' </summary>
    Public Function DateInYMD(ByRef msg As String, ByVal dIn As String, ByRef dOut As String) As Short
        Dim YHead As String
        Dim Head(2) As String
        Dim Dt(2) As String
        Head(0) = "年"
        Head(1) = "月"
        Head(2) = "日"
        Dim Iq, NenL As Short
        If Len(dIn) = 10 Then
            NenL = 4
        Else
            NenL = 2
        End If
        Dt(0) = LeftAsc(dIn, NenL)
        Dt(1) = Mid(dIn, NenL + 2, 2)
        Dt(2) = RightAsc(dIn, 2)
        YHead = Mid(dIn, NenL + 1, 1)
        ' Three columns in one row: year, month and day, each edited in its own box.
        Iq = DataInXDate(3, Head, Dt, msg, "日付入力", " 入力確定 ", " 中 止 ", 0, 0, 3)
        If Iq Then
            DateInYMD = Iq
            Exit Function
        End If
        '
        dOut = Format(Val(Dt(0)), New String("0"c, NenL)) & YHead & Format(Val(Dt(1)), "00") _
            & YHead & Format(Val(Dt(2)), "00")
        DateInYMD = 0
    End Function

    ''' <summary>
    ''' Year-and-month version of DateInYMD. A 7-character string has a four-digit year, the month
    ''' is the last two characters, and the separator at NenL+1 is reused in dOut.
    ''' </summary>
    Public Function DateInYM(ByRef msg As String, ByVal dIn As String, ByRef dOut As String) As Short
        Dim YHead As String
        Dim Head(1) As String
        Dim Dt(1) As String
        Head(0) = "年"
        Head(1) = "月"
        Dim Iq, NenL As Short
        If Len(dIn) = 7 Then
            NenL = 4
        Else
            NenL = 2
        End If
        Dt(0) = LeftAsc(dIn, NenL)
        Dt(1) = RightAsc(dIn, 2)
        YHead = Mid(dIn, NenL + 1, 1)
        ' Two columns, so DataInXDate supplies day 01 when it validates the date.
        Iq = DataInXDate(2, Head, Dt, msg, "日付入力", " 入力確定 ", " 中 止 ", 0, 0, 2)
        If Iq Then
            DateInYM = Iq
            Exit Function
        End If

        dOut = Format(Val(Dt(0)), New String("0"c, NenL)) & YHead & Format(Val(Dt(1)), "00")
        DateInYM = 0
    End Function

End Class
