' Shows a modal dialog asking how many sheets to print and, when label printing is on, which label
' position to start from. PrStart lays out and colours the form through FormSet, then shows it
' again and again until the entries pass validation or the user cancels. It returns 0 for start or
' -1 for cancel, and writes the form position back through its ByRef arguments. SetFont, SetColor
' and GradBtnFlag only take effect if set before PrStart, because fonts and colours are applied
' inside FormSet. PrStartSel is the state the button handlers and the closing handler share with
' the PrStart loop.
Option Strict Off
Option Explicit On

Imports BaseLib205
Imports Gradient205

Friend Class frmPrStart
	Inherits System.Windows.Forms.Form
	' 操作指示ﾌｫｰﾑ　ﾒｲﾝ     2007/8/15
	
	Private PrStartSel As Short
	''' <summary>
	''' When True, SetCtrlColor lays gradients over both frames and both buttons.
	''' </summary>
	Public GradBtnFlag As Boolean = True
	
	''' <summary>
	''' If SetFont or SetColor was never called, these stay uninitialized and
	''' SetCtrlFont/SetCtrlColor fall back to the defaults.
	''' </summary>
	Private Font205 As BaseLib205.FontStrct
	Private Color205 As BaseLib205.ColorStrct
	Public Sub SetFont(ByVal FT As BaseLib205.FontStrct)
		
		Font205 = FT
		
	End Sub
	Public Sub SetColor(ByVal CS As BaseLib205.ColorStrct)
		Color205 = CS
	End Sub
	
	Public Function PrStart(ByRef Sheet As Short, ByRef MaxSheet As Integer, ByRef LoPrFlag As Short, ByRef StrtPos As Short, ByRef MaxPos As Short, ByRef FormPosX As Integer, ByRef FormPosY As Integer) As Short
		
		Dim MsgTxt As String
		
		FormSet(Sheet, LoPrFlag, StrtPos, FormPosX, FormPosY)
		' udSheet takes the focus when the dialog shows. (Shown and hidden first, the form would stay
		' among Mono's open forms, and ShowDialog would disable it itself.)
		Me.ActiveControl = udSheet
		Do 
			
			' Each pass reshows the same form after a failed check, so the values typed before the
			' error stay visible.
			Me.ShowDialog()
			
			' A cancel leaves the loop before Sheet and StrtPos are reassigned, so the caller
			' keeps its inputs; only the form position is updated.
			If PrStartSel < 0 Then Exit Do
			
			' Parsed from the text as shown and kept in range, as Value does; Mono's Value can miss an
			' edit typed after a value was read.
			Sheet = Math.Max(Math.Min(Val(udSheet.Text), udSheet.Maximum), udSheet.Minimum)
			' Clamping only enforces the control's 30000 limit, so this check is still needed. For
			' example, with MaxSheet 500, an entry of 800 stays 800, the message appears, and the
			' dialog is shown again.
			If Sheet < 1 Or Sheet > MaxSheet Then
				MsgTxt = "印刷数が異常です。" & vbCrLf & "( 1 ～ " & Format(MaxSheet) & " )"
				MsgBox(MsgTxt)
			Else
				' With LoPrFlag 0, udPos is hidden and never read.
				If LoPrFlag = 0 Then Exit Do
				StrtPos = Math.Max(Math.Min(Val(udPos.Text), udPos.Maximum), udPos.Minimum)
				If StrtPos < 1 Or StrtPos > MaxPos Then
					MsgTxt = "開始ﾗﾍﾞﾙ位置が異常です。" & vbCrLf & "( 1 ～ " & Format(MaxPos) & " )"
					MsgBox(MsgTxt)
				Else
					Exit Do
				End If
			End If
			
		Loop 
		
		' The position is saved on both start and cancel, so the caller can reopen the dialog in
		' the same place.
		FormPosX = Me.Left
		FormPosY = Me.Top
		PrStart = PrStartSel
		
		Me.Close()
		
	End Function
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		PrStartSel = -1
		Me.DialogResult = DialogResult.Cancel
	End Sub
	
	Private Sub cmdStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStart.Click
		PrStartSel = 0
		Me.DialogResult = DialogResult.OK
	End Sub
	
	Private Sub frmPrStart_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = e.Cancel
		Dim UnloadMode As CloseReason = e.CloseReason
		' Closing from the title bar counts as cancel, the same as the cancel button. (Mono gives
		' UserClosing for the buttons' DialogResult too; only the start button sets OK.)
		If UnloadMode = CloseReason.UserClosing And DialogResult <> DialogResult.OK Then
			PrStartSel = -1
		End If
	End Sub
	
	Private Sub FormSet(ByRef Sheet As Short, ByRef LoPrFlag As Short, ByRef StrtPos As Short, ByRef FormPosX As Integer, ByRef FormPosY As Integer)
		
		Dim MinYSize As Integer
		
		SetCtrlFont()
		
		
		With udSheet
			.TextAlign = HorizontalAlignment.Center
			.Maximum = 30000
			.Increment = 1
			.Width = 80
			.Top = lblSheet.Top - 3
			.Left = lblSheet.Left + 120
			.Value = Sheet
		End With
		
		' MinYSize follows the bottom of the lowest visible element, and it sets the form height
		' later on.
		MinYSize = fraSheet.Top + fraSheet.Height
		If LoPrFlag Then
			fraPos.Visible = True
			With udPos
				.TextAlign = HorizontalAlignment.Center
				.Increment = 1
				.Width = 80
				.Top = lblPos.Top - 3
				.Left = lblPos.Left + 120
				.Maximum = 30000
				.Value = StrtPos
			End With
			MinYSize = fraPos.Top + fraPos.Height
		Else
			fraPos.Visible = False
		End If
		
		With cmdStart
			SetDefaultButton(cmdStart, 2, -2, -2)
			.Top = MinYSize + 10
			' Two 75-wide buttons plus a 2-pixel gap make 152, centred under fraSheet. For
			' example, a frame width of 300 puts cmdStart at fraSheet.Left + 74.
			.Left = fraSheet.Left + (fraSheet.Width - 152) \ 2
			.Height = 25
			.Width = 75
			MinYSize = .Bottom
		End With
		
		With cmdCancel
			SetDefaultButton(cmdCancel, 2, -2, -2)
			.Top = cmdStart.Top
			.Left = cmdStart.Left + cmdStart.Width + 2
			.Height = 25
			.Width = 75
		End With
		
		SetCtrlColor()
		
		Me.Icon = MainIcon
		
		Me.Height = MinYSize + WinTitleHeight + WinFrameWidth + lblMsg.Top
		Me.Left = FormPosX
		Me.Top = FormPosY
		
		With System.Windows.Forms.Screen.PrimaryScreen
			' Only a position beyond the primary screen's right or bottom edge triggers centring;
			' a negative position is kept.
			If Me.Left > .Bounds.Width Or Me.Top > .Bounds.Height Then
				CenterForm(Me)
			End If
		End With
		
	End Sub
	
	Private Sub SetCtrlFont()
		
		If Font205.InitializedFlag = False Then Font205 = Font205Default
		' If the default structure is also uninitialized, the fonts are built from empty names.
		If Font205.InitializedFlag = False Then Font205.Initialize("", "")
		
		Me.Font = Font205.FontM
		
		lblMsg.Font = Font205.FontSp
		
		lblSheet.Font = Font205.FontM
		lblPos.Font = Font205.FontM
		udSheet.Font = Font205.FontL
		udPos.Font = Font205.FontL
		cmdStart.Font = Font205.FontSS
		cmdCancel.Font = Font205.FontSS
		
	End Sub
	
	Private Sub SetCtrlColor()
		
		Dim BackColor As Integer
		Dim Grad As Gradient205.Gradient
		
		If Color205.InitializedFlag = False Then Color205 = Color205Default
		If Color205.InitializedFlag = False Then Color205.Initialize()
		BackColor = Color205.LightBack
		
		SetColorFromOle(Me, -2, BackColor)
		SetColorFromOle(fraSheet, -2, BackColor)
		SetColorFromOle(fraPos, -2, BackColor)
		If GradBtnFlag Then
			' The second gradient colour is derived from the background through ColorOffset, so
			' the frames shade from the plain background colour.
			Grad = New Gradient205.Gradient(BackColor, ColorOffset(BackColor, -1052688), 1, True)
			Gradient205.SetGradientControl(fraSheet, Grad)
			Gradient205.SetGradientControl(fraPos, Grad)
		End If
		
		SetColorFromOle(lblSheet, Color205.Msg2, -2)
		SetColorFromOle(lblPos, Color205.Msg2, -2)
		
		SetColorFromOle(cmdStart, Color205.ButtonFore, Color205.ButtonBack)
		SetColorFromOle(cmdCancel, Color205.ButtonFore, Color205.ButtonBack)
		If GradBtnFlag Then
			Grad = New Gradient205.Gradient(Color205.ButtonGradBegin, Color205.ButtonGradEnd, 1, True)
			Gradient205.SetGradientButton(cmdStart, Grad)
			Gradient205.SetGradientButton(cmdCancel, Grad)
		End If
		
		SetColorFromOle(lblMsg, Color205.Msg1, -2)
		
	End Sub
End Class
