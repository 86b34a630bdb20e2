' Shows a splash or about box whose colors come from Color205Default and whose fonts come from
' Font205Default, both initialized on first use. SplashOn fills the program name, version and
' provider labels. It then places the icon, title image, labels and OK button from top left,
' carrying running coordinates from one control to the next, and sizes the form to fit them. The
' flag argument picks a modal box with an OK button or a modeless one without it. Either way, the
' box is closed through SplashOff.
Option Strict Off
Option Explicit On

Friend Class frmSplash
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Read only inside SplashOn, so it must be set before that call; when True the OK button gets
	''' a gradient.
	''' </summary>
	Public GradBtnFlag As Boolean = True
	
	Public Sub SplashOn(ByRef SysNam As String, ByRef PrgNam As String, ByRef Ver As String, ByRef Provider As String, ByRef flag As Short)
		
		Dim i As Short
		' Each pair holds two designer labels; only index 1 is filled and shown, and index 0 is
		' hidden below.
		Dim lblName(1) As System.Windows.Forms.Label
		Dim lblVer(1) As System.Windows.Forms.Label
		Dim lblPro(1) As System.Windows.Forms.Label
		lblName(0) = _lblProgramName_0
		lblName(1) = _lblProgramName_1
		lblVer(0) = _lblVersion_0
		lblVer(1) = _lblVersion_1
		lblPro(0) = _lblProvider_0
		lblPro(1) = _lblProvider_1
		
		If Not Color205Default.InitializedFlag Then
			Color205Default.Initialize()
		End If
		
		With Me
			
			Dim backColor As Integer = Color205Default.LightBack
			SetColorFromOle(picBG, -2, backColor)
			
			With picIcon
				.BorderStyle = System.Windows.Forms.BorderStyle.None
			End With
			SetColorFromOle(picIcon, -2, backColor)
			
			SetColorFromOle(lblName(1), Color205Default.Msg2, -2)
			SetColorFromOle(lblVer(1), Color205Default.Msg2, -2)
			SetColorFromOle(lblPro(1), Color205Default.Msg1, -2)
			
			SetDefaultButton(cmdOK, 2, Color205Default.ButtonFore, Color205Default.ButtonBack)
			
            If (GradBtnFlag) Then
                Dim gradation As Gradient = New Gradient(Color205Default.ButtonGradBegin, Color205Default.ButtonGradEnd, 1, True)
                SetGradientButton(cmdOK, gradation)
            End If
			
			lblName(1).Visible = True
			lblName(0).Visible = False
			lblVer(0).Visible = False
			lblPro(0).Visible = False
			
			
			Dim font_large As System.Drawing.Font
			Dim font_medium As System.Drawing.Font
			Dim font_small_ita As System.Drawing.Font
			
			If Not Font205Default.InitializedFlag Then
				Font205Default.Initialize("", "")
			End If
			
			Dim sty As System.Drawing.FontStyle
			sty = FontStyle.Bold
			font_large = New System.Drawing.Font(Font205Default.FontL, sty)
			sty = FontStyle.Regular
			font_medium = New System.Drawing.Font(Font205Default.FontM, sty)
			sty = FontStyle.Italic
			font_small_ita = New System.Drawing.Font(Font205Default.FontSS, sty)
			
			
			If Not IsNothing(MainIconImage) Then
				picIcon.Image = MainIconImage
			End If
			
			If Not IsNothing(MainTitleImage) Then
				picTitle.Image = MainTitleImage
			End If
			
			Dim curleft, fitleft, fittop As Short
			
			curleft = 0
			i = 1
			
			'UPGRADE_WARNING: オブジェクト lblName().Text の既定プロパティが変更されました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
			With lblName(i)
				.Text = PrgNam
				.Font = font_large
				.AutoSize = True
			End With
			
			'UPGRADE_WARNING: オブジェクト lblVer().Text の既定プロパティが変更されました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
			With lblVer(i)
				.Text = Ver
				.Font = font_medium
				.AutoSize = True
			End With
			
			'UPGRADE_WARNING: オブジェクト lblPro().Text の既定プロパティが変更されました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
			With lblPro(i)
				.Text = Provider
				.Font = font_small_ita
				.AutoSize = True
			End With
			
			'|	 ***** ダイアログの外側の枠を含めたサイズを計算 *****
			fittop = 30
			' Layout trace: the icon sits at (50,30). The title starts 20 right of the icon and 5
			' lower, and the name starts 20 below the title's bottom.
			fitleft = 50
			With picIcon
				.Left = fitleft
				.Top = fittop
				fitleft = .Left + .Width
			End With
			With picTitle
				.Left = fitleft + 20
				.Top = fittop + 5
				fittop = .Top + .Height
			End With
			
			With lblName(1)
				.Left = picIcon.Left
				.Top = fittop + 20
				fitleft = .Left + .Width
				fittop = .Top + .Height
			End With
			
			With lblVer(1)
				.Left = fitleft
				' Version and OK button are bottom-aligned with the name label, since each top is
				' the name's bottom minus its own height.
				.Top = fittop - .Height
				fitleft = .Left + .Width
			End With
			
			With cmdOK
				.Height = 25
				.Width = 50
				.Left = fitleft + 20
				.Top = fittop - .Height
			End With
			
			' If the button's right edge is 400, the width is 50*2+400-20 = 480.
			.Width = picIcon.Left * 2 + cmdOK.Right - 20
			
			With lblPro(1)
				' Centers the provider within the width less 6, the same 6 the background panel
				' subtracts.
				.Left = (Me.Width - 6 - .Width) / 2
				.Top = fittop + 20
				fittop = .Top + .Height
			End With
			
			' Leaves a 30 margin below the provider plus the same 6.
			.Height = fittop + 30 + 6
			
			'|	 ***** Panel のサイズを設定 *****
			With picBG
				.Width = Me.Width - 6
				.Height = Me.Height - 6
				.Left = 0
				.Top = 0
			End With
			
			
			' When non-zero, ShowDialog blocks until OK is clicked; otherwise the form stays open
			' until SplashOff is called.
			If flag Then
				Call CenterForm2(Me, My.Forms.frmMain)
				cmdOK.Visible = True
				.ShowDialog()
			Else
				Call CenterForm(Me)
				cmdOK.Visible = False
				.Show()
				
				' Paints the modeless form before control returns to the caller.
				.Refresh()
			End If
			
		End With
		
	End Sub
	
	
	
	Public Sub SplashOff()
		Me.Close()
	End Sub
	
	''' <summary>
	''' This is the only path by which the modal box closes itself.
	''' </summary>
	Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Call SplashOff()
	End Sub
End Class
