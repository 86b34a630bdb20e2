' The form is a dialog for picking or typing a variable item. VarBoxInit gathers the designer
' controls into arrays (four radio buttons with group boxes, and six label and text box pairs),
' sets their handlers and applies fonts and colours from Font205 and Color205, so SetFont and
' SetColor only take effect if called before it. VarFocusNm chooses the input that gets focus when
' the form is activated or a radio button is checked. OK and Cancel end the dialog through
' DialogResult and leave 1 or -1 in VarSelNm. Choosing a date or a known name writes the matching
' text into txtString.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class frmVar
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' FormClosing reads 0 here as "no button pressed yet", so it should hold 0 whenever the form
    ''' is shown if a title-bar close is to be turned into Cancel.
    ''' </summary>
    Public VarSelNm As Short '変数設定で選択された変数項目Noを返す
    ''' <summary>
    ''' 0 selects txtString, 1 to 6 select txtSN(0) to txtSN(5), 7 selects txtVarCopy, 8 selects
    ''' cboVarDate and 9 selects cboVarName; any other value sends focus to cmdOK.
    ''' </summary>
    Public VarFocusNm As Short
    Private EscOnFlag As Boolean 'ESCキー押下時のタイミング調整用

    ''' <summary>
    ''' These arrays are empty until VarBoxInit fills them. Each control's Tag equals its index in
    ''' its array.
    ''' </summary>
    Friend fraVar() As System.Windows.Forms.GroupBox
    Friend lblSN() As System.Windows.Forms.Label
    Friend txtSN() As System.Windows.Forms.TextBox
    Friend optVar() As System.Windows.Forms.RadioButton


    Private Font205 As FontStrct
    Private Color205 As ColorStrct
	
	''' <summary>
	''' This must run before the form is used, because SetCtrlFont, SetCtrlColor and
	''' optVar_CheckedChanged all index the arrays built here.
	''' </summary>
	Sub VarBoxInit()
        Dim J As Short

        ReDim fraVar(3)
        ReDim optVar(3)
        ReDim lblSN(5)
        ReDim txtSN(5)

        fraVar(0) = _fraVar_0
        fraVar(1) = _fraVar_1
        fraVar(2) = _fraVar_2
        fraVar(3) = _fraVar_3

        optVar(0) = Me._optVar_0
        optVar(1) = Me._optVar_1
        optVar(2) = Me._optVar_2
        optVar(3) = Me._optVar_3

        lblSN(0) = Me._lblSN_0
        lblSN(1) = Me._lblSN_1
        lblSN(2) = Me._lblSN_2
        lblSN(3) = Me._lblSN_3
        lblSN(4) = Me._lblSN_4
        lblSN(5) = Me._lblSN_5

        txtSN(0) = Me._txtSN_0
        txtSN(1) = Me._txtSN_1
        txtSN(2) = Me._txtSN_2
        txtSN(3) = Me._txtSN_3
        txtSN(4) = Me._txtSN_4
        txtSN(5) = Me._txtSN_5

        For J = 0 To 3
            With fraVar(J)
                fraVar(J).Tag = J
            End With
        Next

        For J = 0 To 3
            With optVar(J)
                .AutoSize = True
                .Tag = J
                ' Removing the handler first keeps a single subscription if VarBoxInit runs more
                ' than once. RemoveHandler does nothing when the handler is not attached.
                RemoveHandler .CheckedChanged, AddressOf optVar_CheckedChanged
                AddHandler .CheckedChanged, AddressOf optVar_CheckedChanged
            End With
        Next

        For J = 0 To 5
            With lblSN(J)
                .Tag = J
            End With
        Next

        For J = 0 To 5
            SetDefaultTextBox(txtSN(J), 0, 0, -2, -2)
            SetInBoxHandler(txtSN(J), True, True, True)
            txtSN(J).Tag = J
        Next

        Me.Controls.AddRange(fraVar)

        ' All six label and text box pairs are placed in the first frame only. Adding a control to
        ' a Controls collection takes it out of any earlier parent.
        fraVar(0).Controls.AddRange(lblSN)
        fraVar(0).Controls.AddRange(txtSN)

        Me.Controls.AddRange(optVar)

        SetDefaultTextBox(txtString, 0, 0, -2, -2)
        txtString.TextAlign = HorizontalAlignment.Left
        SetInBoxHandler(txtString, True, True, True)

        SetDefaultTextBox(txtVarCopy, 0, 0, -2, -2)
        txtVarCopy.TextAlign = HorizontalAlignment.Left
        SetInBoxHandler(txtVarCopy, True, True, True)

        SetDefaultComboBox(cboVarDate, 0, 0, -2, -2)
        SetInBoxHandler(cboVarDate, True, True, True)

        SetDefaultComboBox(cboVarName, 0, 0, -2, -2)
        cboVarName.DropDownStyle = ComboBoxStyle.DropDown
        SetInBoxHandler(cboVarName, True, True, True)

        SetDefaultButton(cmdOK, 2, -2, -2)
        SetDefaultButton(cmdCancel, 2, -2, -2)
        With cmdOK
            .Width = 50
            .Height = 20
        End With

        With cmdCancel
            .Width = 50
            .Height = 20
        End With

        ' The counts 6 and 4 match the sizes of the arrays above. Larger counts would index past
        ' their ends.
        SetCtrlFont(6, 4)
        SetCtrlColor(6, 4)

        Icon = MainIcon
    End Sub

    Sub SetFont(ByVal FT As FontStrct)
        Font205 = FT
    End Sub
    Sub SetColor(ByVal CS As ColorStrct)
        Color205 = CS
    End Sub

    Private Sub SetCtrlFont(ByVal SnQ As Short, ByVal VarQ As Short)
        Dim J As Short

        ' If no font was set, the shared default is used. If that default is also uninitialized,
        ' it is initialized in place with empty arguments.
        If Not Font205.InitializedFlag Then
            Font205 = Font205Default
        End If

        With Me
            If Not Font205.InitializedFlag Then
                Font205.Initialize("", "")
            End If

            .Font = Font205.FontM

            .txtString.Font = Font205.FontL

            For J = 0 To VarQ - 1
                .fraVar(J).Font = Font205.FontS
                .optVar(J).Font = Font205.FontS
            Next

            For J = 0 To SnQ - 1
                .lblSN(J).Font = Font205.FontS
                .txtSN(J).Font = Font205.FontL
            Next

            .lblVarCopy.Font = Font205.FontS
            .txtVarCopy.Font = Font205.FontL

            .lblVarDate.Font = Font205.FontS
            .cboVarDate.Font = Font205.FontM

            .lblVarName.Font = Font205.FontS
            .cboVarName.Font = Font205.FontL

            .cmdOK.Font = Font205.FontSS
            .cmdCancel.Font = Font205.FontSS
        End With

    End Sub
    Private Sub SetCtrlColor(ByVal SnQ As Short, ByVal VarQ As Short)
        Dim J As Short
        Dim BackColor As Integer
        Dim GradCol1 As Gradient

        ' This uses the same fallback as SetCtrlFont: the shared default first, then Initialize if
        ' that is still uninitialized.
        If Not Color205.InitializedFlag Then
            Color205 = Color205Default
        End If

        With Me

            If Not Color205.InitializedFlag Then
                Color205.Initialize()
            End If
            BackColor = Color205.LightBack

            SetColorFromOle(Me, -2, BackColor)
            ' The frame gradient runs from the light background to an offset of it. The same
            ' gradient is reused for fraString and each fraVar.
            GradCol1 = New Gradient(BackColor, ColorOffset(BackColor, -657930), Gradient.Direc.Right_90, True)

            SetColorFromOle(fraString, -2, BackColor)

            SetColorFromOle(lblString, Color205.Msg1, -2)

            SetGradientControl(fraString, GradCol1)

            For J = 0 To VarQ - 1
                SetColorFromOle(.fraVar(J), -2, BackColor)
                SetColorFromOle(.optVar(J), Color205.Msg2, BackColor)
                SetGradientControl(.fraVar(J), GradCol1)
            Next

            For J = 0 To SnQ - 1
                SetColorFromOle(.lblSN(J), Color205.Msg2, BackColor)
                SetColorFromOle(.txtSN(J), Color205.Msg1, -2)
            Next

            SetColorFromOle(.lblVarCopy, Color205.Msg2, BackColor)
            SetColorFromOle(.txtVarCopy, Color205.Msg1, -2)

            SetColorFromOle(.lblVarDate, Color205.Msg2, BackColor)
            SetColorFromOle(.cboVarDate, Color205.Msg2, -2)

            SetColorFromOle(.lblVarName, Color205.Msg2, -2)
            SetColorFromOle(.cboVarName, Color205.Msg2, -2)

            SetColorFromOle(.cmdOK, Color205.ButtonFore, Color205.ButtonBack)
            SetColorFromOle(.cmdCancel, Color205.ButtonFore, Color205.ButtonBack)

            Dim GradCol2 As Gradient

            GradCol2 = New Gradient(Color205.ButtonGradBegin, Color205.ButtonGradEnd, Gradient.Direc.Right_90, True)

            SetGradientButton(.cmdOK, GradCol2)
            SetGradientButton(.cmdCancel, GradCol2)
        End With
    End Sub
    Private Sub cboVarDate_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboVarDate.SelectedIndexChanged
        ' The list position is turned into a 1-based number string. For example, the third entry
        ' (SelectedIndex 2) passes "3" to ConvVarDate, and with no selection (-1) it passes "0".
        txtString.Text = ConvVarDate(Format(cboVarDate.SelectedIndex + 1))
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' The caller reads -1 for cancel and 1 for OK after the dialog ends (by DialogResult, as
        ' Mono enables the other forms again only then, not after Hide).
        VarSelNm = -1
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Private Sub cmdCancel_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdCancel.MouseDown

    End Sub
    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        VarSelNm = 1
        Me.DialogResult = DialogResult.OK
    End Sub
	
	''' <summary>
	''' KeyPreview lets the form's KeyDown see Esc and F12 before the focused control does. Focus is
	''' set again on each activation, so VarFocusNm takes effect every time the form is shown.
	''' </summary>
	Private Sub frmVar_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        KeyPreview = True
        EscOnFlag = False
        VarSetFocus()
    End Sub
	
	Sub VarSetFocus()

        ' A failed Focus call is skipped without error, so the dialog still opens.
        On Error Resume Next

        With Me
            Select Case VarFocusNm
                Case 0
                    .txtString.Focus()
                Case 1, 2, 3, 4, 5, 6
                    ' The value is shifted down by one to get the array index, so VarFocusNm 3
                    ' focuses txtSN(2).
                    .txtSN(VarFocusNm - 1).Focus()
                Case 7
                    .txtVarCopy.Focus()
                Case 8
                    .cboVarDate.Focus()
                Case 9
                    .cboVarName.Focus()
                Case Else
                    .cmdOK.Focus()
            End Select
        End With
    End Sub

    Private Sub frmVar_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason
        ' Closing from the title bar (no button pressed yet) is turned into Cancel, so VarSelNm
        ' becomes -1 and the form is hidden rather than disposed and can be shown again.
        If UnloadMode = CloseReason.UserClosing And VarSelNm = 0 Then
            e.Cancel = True
            ' PerformClick runs cmdCancel_Click, which sets VarSelNm to -1 and DialogResult to
            ' Cancel. That ends the dialog through the same path as the Cancel button.
            cmdCancel.PerformClick()
        End If
    End Sub

    Private Sub frmVar_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Esc and F12 call the Cancel and OK handlers directly, so pressing these keys gives the
        ' same VarSelNm and DialogResult as clicking the buttons.
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Escape '&H1B
                KeyCode = 0
                cmdCancel_Click(cmdCancel, New System.EventArgs())
            Case System.Windows.Forms.Keys.F12 '&H7B
                KeyCode = 0
                cmdOk_Click(cmdOK, New System.EventArgs())
        End Select
    End Sub
	
	Private Sub optVar_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' CheckedChanged is raised for both the button that is cleared and the one that becomes
        ' checked, so only the checked one does any work. Access here is late-bound because Option
        ' Strict is off.
        If eventSender.Checked Then
            Dim Index As Short = eventSender.tag
            ' Tags 0 to 3 become frame numbers 1 to 4. For example, checking the second option
            ' (Tag 1) calls SetVarFrame(2).
            SetVarFrame(Index + 1)
            VarSetFocus()
        End If
    End Sub

	Private Sub cboVarName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboVarName.Leave
    End Sub
	
	Private Sub cboVarname_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboVarName.SelectedIndexChanged
        Dim I As Short
        ' SrchTable gives a negative index when the text matches no entry, and then txtString is
        ' left unchanged. A match copies the right-trimmed VarName(1, I) into it.
        I = SrchTable(cboVarName, cboVarName.Text)

        If I >= 0 Then
            txtString.Text = VB.RTrim(VarName(1, I))
        End If

    End Sub

    ''' <summary>
    ''' This does the same lookup as the selection handler, so typing a name that matches a list
    ''' entry fills txtString without picking from the list.
    ''' </summary>
    Private Sub cboVarName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboVarName.TextChanged
        Dim I As Short
        I = SrchTable(cboVarName, cboVarName.Text)

        If I >= 0 Then
            txtString.Text = VB.RTrim(VarName(1, I))
        End If
    End Sub

End Class
