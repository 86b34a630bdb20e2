' Handles the events of a form for editing one print field (text, barcode or QR code, line and
' image settings) and routes nearly every change to FldPreview so the preview follows the
' controls. Combo box text handlers preview only when the typed value is in range, while Leave
' handlers show the min/max message from DtInErr and return focus until the value is fixed.
' InitializedFlag stops text events from previewing before setup, EscOnFlag turns off the Leave
' checks, and udImageSkipF breaks the loop between the two linked image-size spinners.
' TextWdwStart and TextWdwEnd must be used as a pair: the first hands txtString to a separate text
' window, and the second takes the text and that window's geometry back.
Partial Friend Class frmString
	Inherits System.Windows.Forms.Form

	Private Sub cboBarWidth_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboBarWidth.TextChanged
		' TextChanged can fire while the form's controls are being filled, so no preview runs
		' until InitializedFlag is set.
		If Not InitializedFlag Then Exit Sub
		FldPreview()
	End Sub
	Private Sub cboBarWidth_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cboBarWidth.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' The modifier keys sit in the upper bits of KeyData, so integer division by &H10000
		' leaves Shift=1, Ctrl=2 and Alt=4 as a bitmask, e.g. Ctrl+Shift+A gives &H30041 \ &H10000
		' = 3.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call KeySet205(2, KeyCode, Shift)
	End Sub
	Private Sub cboBarWidth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboBarWidth.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Conv_KeyPressCBO(cboBarWidth, KeyAscii)
		' Whatever character code Conv_KeyPressCBO leaves in KeyAscii replaces the typed
		' character, and a zero code marks the key as handled so nothing is inserted.
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub cboBarWidth_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboBarWidth.SelectedIndexChanged
		FldPreview()
	End Sub
	Private Sub cboBarWidth_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboBarWidth.Leave
	End Sub
	Private Sub cboLineType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboLineType.SelectedIndexChanged
		FldPreview()
	End Sub
	Private Sub cboBarHeight_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboBarHeight.TextChanged
		If Not InitializedFlag Then Exit Sub
		With cboBarHeight
			If GetQrFlag = True Then
				' For a QR code only 1 or 2 are valid, otherwise the range is
				' MinBarHeight..MaxBarHeight; out-of-range or half-typed text is ignored here, and
				' the error message waits for Leave.
				If Val(.Text) <> 1 And Val(.Text) <> 2 Then Exit Sub
			Else
				If Val(.Text) < MinBarHeight Or Val(.Text) > MaxBarHeight Then Exit Sub
			End If
		End With
		FldPreview()
	End Sub
	Private Sub cboBarHeight_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cboBarHeight.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call KeySet205(2, KeyCode, Shift)
	End Sub
	Private Sub cboBarHeight_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboBarHeight.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Conv_KeyPressCBO(cboBarHeight, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub cboBarHeight_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboBarHeight.SelectedIndexChanged
		FldPreview()
	End Sub
	Private Sub cboBarHeight_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboBarHeight.Leave
		' While EscOnFlag is set the check is skipped, so the user can back out of the form
		' without being held in an invalid field.
		If EscOnFlag Then Exit Sub
		With cboBarHeight
			If GetQrFlag() = True Then
				If Val(.Text) <> 1 And Val(.Text) <> 2 Then
					DtInErr(1, 2)
					' Focus is pulled back, so the user cannot leave the box until its value
					' passes the same test TextChanged uses.
					.Focus()
				End If
			Else
				If Val(.Text) < MinBarHeight Or Val(.Text) > MaxBarHeight Then
					DtInErr(MinBarHeight, MaxBarHeight)
					.Focus()
				End If
			End If
		End With
	End Sub
	Private Function GetQrFlag() As Boolean
		' The QR choice is assumed to be the last entry in cboBcName, so adding items after it
		' would change which entry counts as QR.
		If cboBcName.SelectedIndex = cboBcName.Items.Count - 1 Then
			GetQrFlag = True
		Else
			GetQrFlag = False
		End If
	End Function
	Private Sub cboBarRatio_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboBarRatio.SelectedIndexChanged
		FldPreview()
	End Sub
	Private Sub cboBcName_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboBcName.SelectedIndexChanged
		Dim No As Short
		With cboBcName
		' The last entry maps to -1 (QR) and the others to a 1-based number, e.g. with 5 items
		' index 4 gives -1 and index 2 gives 3; SetBcQr runs before FldPreview so the preview uses
		' the new type.
		If (.SelectedIndex + 1) = .Items.Count Then
			No = -1
		Else
			No = .SelectedIndex + 1
		End If
		End With
		SetBcQr(No)
		FldPreview()
	End Sub
	Private Sub cboFontName_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFontName.SelectedIndexChanged
		FldPreview()
	End Sub
	Private Sub cboFontRot_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFontRot.SelectedIndexChanged
		FldPreview()
	End Sub
	Private Sub cboBcRot_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboBcRot.SelectedIndexChanged
		FldPreview()
	End Sub
	Private Sub cboFontSize_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFontSize.TextChanged
		If Not InitializedFlag Then Exit Sub
		With cboFontSize
			' Val reads only a leading number, so text such as "abc" becomes 0 and is rejected
			' whenever MinFontSize is above zero.
			If Val(.Text) < MinFontSize Or Val(.Text) > MaxFontSize Then Exit Sub
		End With
		FldPreview()
	End Sub
	Private Sub cboFontSize_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cboFontSize.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call KeySet205(2, KeyCode, Shift)
	End Sub
	Private Sub cboFontSize_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cboFontSize.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Conv_KeyPressCBO(cboFontSize, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub cboFontSize_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFontSize.SelectedIndexChanged
		FldPreview()
	End Sub
	Private Sub cboFontSize_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFontSize.Leave
		If EscOnFlag Then Exit Sub
		With cboFontSize
			If Val(.Text) < MinFontSize Or Val(.Text) > MaxFontSize Then
				DtInErr(MinFontSize, MaxFontSize)
				.Focus()
			End If
		End With
	End Sub
	Private Sub cboFontStyle_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFontStyle.SelectedIndexChanged
		FldPreview()
	End Sub
	Private Sub cboFontWdRatio_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFontWdRatio.TextChanged
		If Not InitializedFlag Then Exit Sub
		With cboFontWdRatio
			If Val(.Text) < MinFontWdRatio Or Val(.Text) > MaxFontWdRatio Then Exit Sub
		End With
		FldPreview()
	End Sub
	Private Sub cboFontWdRatio_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFontWdRatio.SelectedIndexChanged
		FldPreview()
	End Sub
	Private Sub cboFontWdRatio_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFontWdRatio.Leave
		If EscOnFlag Then Exit Sub
		With cboFontWdRatio
			' The fixed literal in this comparison is accepted as-is and bypasses the numeric
			' range check; any other text must fall within MinFontWdRatio..MaxFontWdRatio.
			If RTrim(.Text) <> "自動" Then
				If Val(.Text) < MinFontWdRatio Or Val(.Text) > MaxFontWdRatio Then
					DtInErr(MinFontWdRatio, MaxFontWdRatio)
					.Focus()
				End If
			End If
		End With
	End Sub
	''' <summary>
	''' Builds a two-line message that shows the allowed minimum and maximum, formatted from the
	''' Single arguments, and shows it modally.
	''' </summary>
	Private Sub DtInErr(ByRef MinVal As Single, ByRef MaxVal As Single)
		Dim ErrMsg As String

		ErrMsg = "入力内容が異常です" & vbCrLf
		ErrMsg = ErrMsg & "( 最小値＝" & Format(MinVal) & "：最大値＝" & Format(MaxVal) & " )"
		MsgBox(ErrMsg)
	End Sub
	Private Sub cboStrPos_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboStrPos.SelectedIndexChanged
		' Index 0 needs no length, so the length box is cleared and disabled; any other position
		' enables it and previews only once it holds a positive length.
		If cboStrPos.SelectedIndex = 0 Then
			StrLenOff()
			FldPreview()
		Else
			StrLenOn()
			If txtStrLen.Visible = True Then
				txtStrLen.Focus()
			End If
			If Val(txtStrLen.Text) > 0 Then
				FldPreview()
			End If
		End If
	End Sub
	Public Sub StrLenOn()
		txtStrLen.Enabled = True
		lblStrLen.Enabled = True
	End Sub
	Public Sub StrLenOff()
		' Clearing the text here means a later switch back to a non-zero position starts from an
		' empty length, which txtStrLen_Leave then demands.
		txtStrLen.Text = ""
		txtStrLen.Enabled = False
		lblStrLen.Enabled = False
	End Sub
	Private Sub chkVtFont_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVtFont.CheckStateChanged
		FldPreview()
	End Sub
	Private Sub chkFontST_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFontST.CheckStateChanged
		FldPreview()
	End Sub
	Private Sub chkFontUL_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFontUL.CheckStateChanged
		FldPreview()
	End Sub
	Private Sub chkVar_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVar.CheckStateChanged
		' cmdVar can be pressed only while chkVar is checked.
		If chkVar.CheckState <> 0 Then
			cmdVar.Enabled = True
		Else
			cmdVar.Enabled = False
		End If
	End Sub
	Private Sub cmdPathName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim FlgNo As Short
		Dim PathName As String

		' The dialog mode comes from the sender's Tag through late binding, so whatever raises
		' this handler needs a numeric Tag.
		FlgNo = eventSender.tag
		PathName = GetImageFileName(FlgNo)
		If PathName <> "" Then
			' The preview is refreshed only when SetImageFile returns 0.
			If SetImageFile(PathName) = 0 Then
				FldPreview()
			End If
		End If
	End Sub
	Private Function GetImageFileName(ByRef flag As Short) As String
		On Error GoTo ErrorExit
        Dim HrCheck As Short
        Dim Path As String
        Dim DlgRc As System.Windows.Forms.DialogResult

        With cdlOpenFile
            .ShowReadOnly = False
            .CheckFileExists = True
            .CheckPathExists = True
            .RestoreDirectory = False
            .Multiselect = False
            .Filter = "イメージ ファイル|*.jpg;*.gif;*.jpeg;*.bmp;*.ico"
            ' Mode 1 opens at ImageFilePath with the gallery title; any other mode starts with no
            ' initial folder and a generic prompt.
            If flag = 1 Then
                .Title = "「イメージ ギャラリ」"
                .InitialDirectory = ImageFilePath
            Else
                .Title = "イメージ ファイルを選択してください。"
                .InitialDirectory = ""
            End If
            .FileName = ""
            DlgRc = .ShowDialog()
            Path = RTrim(.FileName)
            ' Cancel or an empty name both count as no selection: ResetPath runs and the caller
            ' gets "", which cmdPathName_Click treats as nothing chosen.
            If DlgRc <> System.Windows.Forms.DialogResult.OK Or Path = "" Then
                ResetPath()
                GetImageFileName = ""
                Exit Function
            End If
        End With

        HrCheck = FileCheck(Path)
        If HrCheck = 0 Then
            GetImageFileName = Path
            Exit Function
        End If
        ' FileCheck result 0 returns the path, 1 beeps and reports that the file is missing, and
        ' any other value returns "" with no message.
        If HrCheck = 1 Then
            Beep()
            MsgBox("該当ファイルがありません。")
        End If
        GetImageFileName = ""
        Exit Function

' Any runtime error in the dialog code also ends with ResetPath and an empty result, just like a
' cancel.
ErrorExit:
		Call ResetPath()
		GetImageFileName = ""
	End Function
	Private Sub GetColor(ByRef ColBox As System.Windows.Forms.Control)
		On Error GoTo ErrorExit
		Dim OldColor As System.Drawing.Color

        With cdlColor
            ' The dialog colour is saved first so that a cancel, or an error, puts the dialog back
            ' to its earlier colour.
            OldColor = .Color
            If .ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
                cdlColor.Color = OldColor
                ColBox.Focus()
            Else
                ColBox.BackColor = .Color
                ColBox.Focus()
            End If
        End With
		' The preview runs after both OK and Cancel, but not after an error, which jumps past it.
		Call FldPreview()
		Exit Sub
ErrorExit: 
		cdlColor.Color = OldColor
		ColBox.Focus()
	End Sub
	Private Sub cmdColBox2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdColBox2.Click
		GetColor(picColBoxHead2)
	End Sub
	Private Sub cmdColBoxBC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdColBoxBC.Click
		GetColor(picColBoxHeadBC)
	End Sub
	Private Sub cmdColBox_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdColBox.Click
		GetColor(picColBoxHead)
	End Sub
	Private Sub cmdVar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdVar.Click
		Dim x, y As Integer : Dim PgRc As Short : Dim StrWk As String
		With Me
			' Converts the button's position into screen coordinates by adding the form origin,
			' the fraString offset, the title bar height and the frame width, and it uses the
			' button's right edge so the variable box appears just beside cmdVar.
			y = .Top + .fraString.Top + WinTitleHeight
			y = y + .cmdVar.Top
			x = .Left + .fraString.Left + WinFrameWidth
			x = x + .cmdVar.Left + .cmdVar.Width
		End With

		StrWk = Me.txtString.Text
		SetVarBox(StrWk, x, y)
		PgRc = VarRgst(StrWk)
		' The text is copied back to txtString after the calls, and the checkbox shows whether
		' VarRgst returned a nonzero code.
		Me.txtString.Text = StrWk
		If PgRc = 0 Then
			Me.chkVar.CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			Me.chkVar.CheckState = System.Windows.Forms.CheckState.Checked
		End If
	End Sub
	Private Sub udLineWidth2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udLineWidth2.ValueChanged
		' The Static flag starts True, so the first ValueChanged on this form instance is ignored
		' and every later change is checked and previewed.
		Static TxtSkipF As Boolean = True

		If TxtSkipF Then TxtSkipF = False : Exit Sub
		With udLineWidth2
			If .Value < .Minimum Or .Value > .Maximum Then Exit Sub
		End With
		Call FldPreview()
	End Sub
	Private Sub udLineX2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udLineX2.ValueChanged
		With udLineX2
			' X and Y cannot both be zero; the changed value is set to 0.1 instead, and values
			' outside the spinner range are clamped with a beep.
			If .Value = 0 And udLineY2.Value = 0 Then
				Beep()
				.Value = 0.1D
			ElseIf .Value < .Minimum Then
				.Value = .Minimum
				Beep()
			ElseIf .Value > .Maximum Then
				.Value = .Maximum : Beep()
			End If
		End With
		Call FldPreview()
	End Sub
	Private Sub udLineY2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udLineY2.ValueChanged
		With udLineY2
			If .Value = 0 And udLineX2.Value = 0 Then
				Beep()
				.Value = 0.1D
			ElseIf .Value < .Minimum Then
				.Value = .Minimum
				Beep()
			ElseIf .Value > .Maximum Then
				.Value = .Maximum : Beep()
			End If
		End With
		Call FldPreview()
	End Sub
	Private Sub udimagex2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udImageX2.ValueChanged
		' Setting a spinner's Value from code raises ValueChanged again; udImageSkipF is set just
		' before each such assignment so the next handler call consumes the flag and returns at
		' once.
		If udImageSkipF Then udImageSkipF = False : Exit Sub
		Try
			Dim imgx As Single
			Dim imgy As Single
			With udImageX2
				imgx = .Value
				If imgx < .Minimum Then
					imgx = CSng(.Minimum)
					' If the spinner minimum is below 0.01, the clamped size becomes 1 instead of
					' a near-zero value.
					If imgx < 0.01 Then
						imgx = 1
					End If
					Beep()
				ElseIf imgx > .Maximum Then
					imgx = CSng(.Maximum)
					Beep()
				End If
				' With a stored ratio and NoImgRatioF off, Y follows X, e.g. ratio 0.75 and X set
				' to 80 gives Y = 60; if Y would pass its maximum of, say, 50, Y becomes 50 and X
				' is set back to 50 / 0.75 ≈ 66.67.
				If KeepImgRatio > 0.01 And NoImgRatioF = False Then
					If imgx > 0.01 And udImageY2.Value > 0.01 Then
						imgy = imgx * KeepImgRatio
						With udImageY2
							If imgy < .Minimum Then
								imgy = CSng(.Minimum)
								If imgy < 0.01 Then
									imgy = 1
								End If
								imgx = imgy / KeepImgRatio
							ElseIf imgy > .Maximum Then
								imgy = CSng(.Maximum)
								imgx = imgy / KeepImgRatio
							End If
							udImageSkipF = True : .Value = System.Convert.ToDecimal(imgy)
						End With
					End If
				End If
				udImageSkipF = True : .Value = System.Convert.ToDecimal(imgx)
			End With
		Catch ex As Exception
		End Try
		FldPreview()
		' The flag is cleared at the end so that a later user change is not swallowed.
		udImageSkipF = False
	End Sub
	Private Sub udimageY2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udImageY2.ValueChanged
		If udImageSkipF Then udImageSkipF = False : Exit Sub
		Try
			Dim imgx As Single
			Dim imgy As Single
			With udImageY2
				imgy = .Value
				If imgy < .Minimum Then
					imgy = CSng(.Minimum)
					If imgy < 0.01 Then
						imgy = 1
					End If
					Beep()
				ElseIf imgy > .Maximum Then
					imgy = CSng(.Maximum)
					Beep()
				End If
				' This mirrors the X handler: X is derived as Y / KeepImgRatio, and if X hits its
				' limits, Y is recalculated from the clamped X.
				If KeepImgRatio > 0.01 And NoImgRatioF = False Then
					If imgy > 0.01 And udImageX2.Value > 0.01 Then
						imgx = imgy / KeepImgRatio
						With udImageX2
							If imgx < .Minimum Then
								imgx = CSng(.Minimum)
								If imgx < 0.01 Then
									imgx = 1
								End If
								imgy = imgx * KeepImgRatio
							ElseIf imgx > .Maximum Then
								imgx = CSng(.Maximum)
								imgy = imgx * KeepImgRatio
							End If
							udImageSkipF = True : .Value = System.Convert.ToDecimal(imgx)
						End With
					End If
				End If
				udImageSkipF = True : .Value = System.Convert.ToDecimal(imgy)
			End With
		Catch ex As Exception
		End Try
		FldPreview()
		udImageSkipF = False
	End Sub
	Private Sub txtString_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtString.TextChanged
		If Not InitializedFlag Then Exit Sub
		FldPreview()
	End Sub
	Private Sub txtString_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtString.Leave
	End Sub
	Private Sub txtStrLen_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStrLen.TextChanged
		If Not InitializedFlag Then Exit Sub
		FldPreview()
	End Sub
	Private Sub txtStrLen_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStrLen.Leave
		If EscOnFlag Then Exit Sub
		' For a non-zero position an empty length is not accepted: Retry returns focus, and Cancel
		' sets the position back to 0, which raises cboStrPos_SelectedIndexChanged and clears and
		' disables the length box.
		If cboStrPos.SelectedIndex > 0 And RTrim(txtStrLen.Text) = "" Then
			If MsgBox("左寄せでなければ、桁数の入力が必要です。", MsgBoxStyle.RetryCancel, "印字内容の桁数指定") = MsgBoxResult.Retry Then
				txtStrLen.Focus()
			Else
				cboStrPos.SelectedIndex = 0
			End If
		End If
	End Sub
	Private Sub Conv_KeyPressCBO(ByRef Cbo As System.Windows.Forms.ComboBox, ByRef KeyAscii As Short)
		' The selection length travels through the Shift argument of KeySet205 and is written back
		' afterwards, so KeySet205 can change both the character and how much text is selected.
		Dim Shift As Short = CShort(Cbo.SelectionLength)
        Call KeySet205(1, KeyAscii, Shift)
		Cbo.SelectionLength = Shift
	End Sub
	Private Sub frmString_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
		' On activation the separate text window opens on its own when the stored setting asks for
		' it and no window object exists yet; in that case focus is not moved to txtString.
		If TextWdwSetF Then
			If IT.TextWdwUseF = 1 And IsNothing(ObjTextWdw) Then
				Call TextWdwStart() : Exit Sub
			End If
		End If
		If txtString.Visible = True Then txtString.Focus()
	End Sub
	Private Sub frmString_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		FormHeight = Height
		' KeyPreview lets frmString_KeyDown see keys before the focused control, so Esc, F5,
		' Insert and F12 are handled for the whole form.
		KeyPreview = True
		EscOnFlag = False
	End Sub
	Private Sub frmString_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = e.KeyCode
		Dim Shift As Short = e.KeyData \ &H10000
		Select Case KeyCode
			' Esc (27) acts like clicking the cmdSel cancel button; F5 (116) is only swallowed;
			' Insert (45) toggles Key205.InsMode.
			Case 27
                Call cmdSel_Click(cmdSel(WorkSelCancel), New System.EventArgs())
				e.Handled = True
			Case 116
				e.Handled = True
			Case 45 'Insert
                Key205.InsMode = Not Key205.InsMode
				e.Handled = True
			Case 123 '[F12]
				' F12 (123) works only while the extra barcode panel fraBC2 is shown, and then it
				' leaves the panel the same way the return button does.
				If fraBC2.Visible = True Then
					e.Handled = True : cmdBcRet_Click(cmdBcRet, New System.EventArgs())
				End If
		End Select
	End Sub
	Private Sub udFontPitch_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udFontPitch.ValueChanged
		With udFontPitch
			If .Value < .Minimum Then
				.Value = .Minimum
				Beep()
			ElseIf .Value > .Maximum Then
				.Value = .Maximum : Beep()
			End If
		End With
		Call FldPreview()
	End Sub
	Private Sub udLfWidth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udLfWidth.ValueChanged
		With udLfWidth
			If .Value < .Minimum Then
				.Value = .Minimum
				Beep()
			ElseIf .Value > .Maximum Then
				.Value = .Maximum : Beep()
			End If
		End With
		Call FldPreview()
	End Sub
	Private Sub cmdBcXtra_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBcXtra.Click
		' Opening the extra barcode panel disables the rest of the form and cmdSel(1);
		' cmdBcRet_Click undoes exactly these settings, so the two must stay in step.
		fraBC.Visible = False : fraBC2.Visible = True
		fraString.Enabled = False : cboAtrbt.Enabled = False : chkNoPrint.Enabled = False
		cmdSel(1).Enabled = False
		cmdBcRet.Focus()
	End Sub
	Private Sub cmdBcRet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBcRet.Click
		fraBC.Visible = True : fraBC2.Visible = False
		cmdSel(1).Enabled = True
		fraString.Enabled = True : cboAtrbt.Enabled = True : chkNoPrint.Enabled = True
	End Sub
	Private Sub cboCdType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCdType.SelectedIndexChanged
		Call FldPreview()
	End Sub
	Private Sub cboStartChar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStartChar.SelectedIndexChanged
		Call FldPreview()
	End Sub
	Private Sub cboStopChar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStopChar.SelectedIndexChanged
		Call FldPreview()
	End Sub
	Private Sub udOcrWidth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udOcrWidth.ValueChanged
		Call FldPreview()
	End Sub
	Private Sub udOcrHeight_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udOcrHeight.ValueChanged
		Call FldPreview()
	End Sub
	Private Sub chkKpRatio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkKpRatio.CheckedChanged
		' The ratio is taken as Y / X at the moment the box is checked, e.g. 40 x 30 gives 0.75;
		' zero turns syncing off, and an X below 0.001 also gives zero, which avoids dividing by
		' zero.
		If chkKpRatio.Checked = False Then
			KeepImgRatio = 0
		Else
			Dim ix, iy As Single
			ix = CSng(udImageX2.Value)
			If ix < 0.001 Then
				KeepImgRatio = 0
			Else
				iy = CSng(udImageY2.Value)
				KeepImgRatio = iy / ix
			End If
		End If
	End Sub
	Public Sub TextWdwStart()
		If TextWdwSetF = False Then Exit Sub
		If IsNothing(ObjTextWdw) = False Then Exit Sub
		ObjTextWdw = New frmTextWdw
		Dim s As String = txtString.Text
		' Slot 4 of the IT geometry arrays holds this text window's position and size; TextWdwEnd
		' writes the same slot back.
		Dim n As Integer = 4
		Dim TextWdwWidth As Integer = IT.FormWidth2(n)
		' Width and height are passed through IsMin and IsMax with the screen size and with a
		' floor based on txtString's size plus frame, menu and margin space.
		TextWdwWidth = IsMin(TextWdwWidth, Screen.PrimaryScreen.Bounds.Width)
		TextWdwWidth = IsMax(TextWdwWidth, txtString.Width + WinFrameWidth * 2 + 20)
		Dim TextWdwHeight As Integer = IT.FormHeight2(n)
		TextWdwHeight = IsMin(TextWdwHeight, Screen.PrimaryScreen.Bounds.Height)
		TextWdwHeight = IsMax(TextWdwHeight, txtString.Height + WinMenuHeight + WinFrameWidth * 2 + 40)
		Dim TextWdwLeft As Integer = IT.FormPosX(n)
		' The window position is limited so that it stays on screen, with at least about half the
		' window's width and height visible.
		TextWdwLeft = IsMax(IsMin(TextWdwLeft, Screen.PrimaryScreen.Bounds.Width - TextWdwWidth \ 2), 0)
		Dim TextWdwTop As Integer = IT.FormPosY(n)
		TextWdwTop = IsMax(IsMin(TextWdwTop, Screen.PrimaryScreen.Bounds.Height - TextWdwHeight \ 2), 0)
		Dim TextWdwFontSize As Integer = IsMin(IsMax(IT.TextWdwFontSize, 1), 100)
		Dim Rc As Integer = ObjTextWdw.TextWdwOn(txtString, s, TextWdwLeft, TextWdwTop, TextWdwWidth, TextWdwHeight, TextWdwFontSize)
		' A negative result means the window could not be opened: txtString stays editable and
		' TextWdwUseF is reset to 0 so Activated does not try again; on success txtString is
		' disabled while the window holds the text.
		If Rc < 0 Then
			txtString.Enabled = True : cmdTextWdw(1).Enabled = False : IT.TextWdwUseF = 0
		Else
			txtString.Enabled = False : cmdTextWdw(1).Enabled = True
		End If
	End Sub
	Public Sub TextWdwEnd()
		If TextWdwSetF = False Then Exit Sub
		Dim s As String = ""
		Dim n As Integer = 4
		Dim TextWdwLeft As Integer, TextWdwTop As Integer, TextWdwWidth As Integer, TextWdwHeight As Integer, TextWdwFontSize As Integer
		Dim Rc As Integer = ObjTextWdw.TextWdwOff(txtString, s, TextWdwLeft, TextWdwTop, TextWdwWidth, TextWdwHeight, TextWdwFontSize)
		' On failure nothing changes, and ObjTextWdw is kept.
		If Rc < 0 Then Exit Sub
		txtString.Text = s
		' The window's last position, size and font size are saved into slot 4, so the next
		' TextWdwStart reopens it the same way.
		IT.FormPosX(n) = TextWdwLeft
		IT.FormPosY(n) = TextWdwTop
		IT.FormWidth2(n) = TextWdwWidth
		IT.FormHeight2(n) = TextWdwHeight
		IT.TextWdwFontSize = CShort(TextWdwFontSize)
		cmdTextWdw(1).Enabled = False
		txtString.Enabled = True
		If IT.TextWdwUseF = 0 Then
			txtString.Focus()
		End If
		' Clearing ObjTextWdw lets Activated or TextWdwStart create a new window later.
		ObjTextWdw = Nothing : Exit Sub
	End Sub
End Class
