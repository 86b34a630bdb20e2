''' <summary>
''' Shows a modal one-column grid menu and returns the chosen row's value, or -1 on cancel. Each
''' public entry point sets the help ID, calls SelInit to size and lay out the grid, labels and
''' buttons, and marks the result as cancelled before ShowDialog. Only cmdOk_Click clears
''' SelCancelF, so any other way of closing gives -1. Fonts and colours come from SetFont/SetColor,
''' or from the defaults if these were not called before showing.
''' </summary>
Friend Class frmSelect
	Inherits System.Windows.Forms.Form
	
	Private SelCancelF As Boolean
	Private HelpIdNm As Short
	Public GradBtnFlag As Boolean = True
	Public HelpFileName As String = ""
	Private Font205 As FontStrct
	Private Color205 As ColorStrct
	
	Public Sub SetFont(ByVal FT As FontStrct)
		Font205 = FT
	End Sub
	
	Public Sub SetColor(ByVal CS As ColorStrct)
		Color205 = CS
	End Sub
	
	Public Function SubMenu(ByRef ttl As String, ByRef LstNm As Short, ByRef SelQ As Short, ByRef Sel As String(), Optional ByVal Align As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleCenter) As Short
		HelpIdNm = 0
		SelInit(ttl, LstNm, SelQ, Sel, Align)
		
		' Set after SelInit and before ShowDialog, so closing with Esc or the window box still
		' counts as a cancel.
		SelCancelF = True
		
		CenterForm2(Me, frmMain)
		
		Call Beep()
		Me.ShowDialog()
		Call Beep()
		
		If SelCancelF Then
			SubMenu = -1
		Else
			' Reads the grid's current row after the dialog ends, so it returns the value for the
			' highlighted row, not simply its index.
			SubMenu = CShort(Dgrid.GetDataY(Dgrid.CurrentCell.RowIndex))
		End If
		Me.Close()
		
		Application.DoEvents()
	End Function
	
	Public Function SubMenuH(ByRef ttl As String, ByRef LstNm As Short, ByRef SelQ As Short, ByRef Sel As String(), ByRef Hid As Short) As Short
		'１行選択メニュー　表示・呼び出し
		'■入力
		'  ttl   :メニュータイトル
		'  LstNm :初期値／戻り値（最後に選択された行）
		'  SelQ  :行数
		'  Sel[] :選択リスト
		'  Hid   :ヘルプID
		'■戻り値
		'  選択された行番号／Esc：-1
		HelpIdNm = Hid
		SelInit(ttl, LstNm, SelQ, Sel)
		
		'デフォルト値セット（戻り値）
		SelCancelF = True
		
		'中央表示
		CenterForm2(Me, frmMain)
		
		'フォームの表示
		Call Beep()
		Me.ShowDialog()
		Call Beep()
		
		If SelCancelF Then
			SubMenuH = -1
		Else
			SubMenuH = CShort(Dgrid.GetDataY(Dgrid.CurrentCell.RowIndex))
		End If
		Me.Close()
		
		Application.DoEvents()
	End Function
	
	Public Function SubMenuPos(ByRef ttl As String, ByRef LstNm As Short, ByRef SelQ As Short, ByRef Sel As String(), ByRef x As Integer, ByRef y As Integer) As Short
		'XY指定版　１行選択メニュー　表示・呼び出し
		HelpIdNm = 0
		SelInit(ttl, LstNm, SelQ, Sel)
		
		'デフォルト値セット（戻り値）
		SelCancelF = True
		
		' Uses the caller's coordinates instead of CenterForm2.
		Me.Top = y
		Me.Left = x
		
		'フォームの表示
		Call Beep()
		Me.ShowDialog()
		Call Beep()
		
		If SelCancelF Then
			SubMenuPos = -1
		Else
			SubMenuPos = CShort(Dgrid.GetDataY(Dgrid.CurrentCell.RowIndex))
		End If
		Me.Close()
		
		Application.DoEvents()
	End Function
	
	Private Sub SelInit(ByRef ttl As String, ByRef LstNm As Object, ByRef SelQ As Short, ByRef Sel As String(), Optional ByVal Align As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleCenter)
		'選択画面の準備
		Dim HelpPos As Integer
		Dim wp1, wp2, wp3 As Integer
		Dim i As Short
		Dim xx, yy As Integer
		Dim iwx, iwy, iwt, FontW, FontH As Integer
		
		' Fonts must be set before measuring, because FontH and FontW, read from "A" in the form
		' font, drive every margin below.
		SetCtrlFont() '初期View Font
		GetStringSize(Me, "A", Me.Font.Name, Me.Font.Size, FontH, FontW)
		lblMsgHelp.Text = "Wｸﾘｯｸするか、↓↑で選択して[実行]"
		'メッセージ幅
		wp1 = lblMsg.Width
		If lblMsgHelp.Width > wp1 Then wp1 = lblMsgHelp.Width
		lblMsgHelp.Top = 13
		lblMsg.Visible = False
		
		'グリッドの設定
		With Dgrid
			.InitialSet(1, SelQ, 0, True)
			.ColumnHeadersVisible = False
			.FontSet(Font205.FontS, Nothing, Nothing)
			
			Dim W(.ColumnCount - 1) As Integer
			Dim S(.ColumnCount - 1) As String
			Dim AL(.ColumnCount - 1) As DataGridViewContentAlignment
			Dim MaxStrW As Integer = 0
			
			'最長幅
			For i = 1 To SelQ
				GetStringSize(Dgrid, Sel(i - 1), .Font.Name, .Font.Size, xx, yy)
				' The fifth output of GetStringSize is compared here, so MaxStrW is the widest
				' item; FontW * 5 is then added as padding.
				If yy > MaxStrW Then MaxStrW = yy
			Next i
			W(0) = .GetOffsetCellWidth(MaxStrW) + FontW * 5 'データ部分
			AL(0) = Align
			.SizeSet(W, FontH * 1.5, SelQ)
			' With headers hidden, the grid is made shorter by the header height less one pixel.
			.Height -= .ColumnHeadersHeight - 1 'ヘッダが見えない分　狭く
			.AlignSet(AL)
			' Places the grid below the help label, with a gap of half a row.
			.Top = lblMsgHelp.Top + lblMsgHelp.Height + .Rows(0).Height / 2
			
			'幅の最大チェック
			If .Width > wp1 Then wp1 = .Width
			
			'データの設定
			.SetData(Nothing, Sel)
			
			'初期選択
			If LstNm < 1 Then LstNm = 1
			' Keeps the start row in 1..SelQ; with SelQ = 5, 0 becomes 1 and 9 becomes 5.
			If LstNm > SelQ Then LstNm = SelQ
			.CurrentCell = .Item(0, LstNm - 1)
			
		End With
		
		'ボタン設定
		Me.CancelButton = Me.cmdCancel
		Me.AcceptButton = Me.cmdOK
		' wp3 is the width of the button row: three 60-wide buttons with 1-pixel gaps give 3*60+2
		' = 182; OK and Cancel with a 3-pixel gap give 2*60+3 = 123.
		If HelpIdNm Then
			HelpPos = 1
			wp3 = 180 + HelpPos * 2
		Else
			HelpPos = 3
			wp3 = 120 + HelpPos
		End If
		If wp3 > wp1 Then wp1 = wp3
		wp2 = FontW * 2
		' The form is the widest of label, grid and button row, plus a 2*FontW margin on each side
		' and both frame edges.
		Me.Width = wp1 + (wp2 * 2) + WinFrameWidth * 2
		
		'ラベル、グリッド
		CenteringCtrl(lblMsg)
		CenteringCtrl(lblMsgHelp)
		CenteringCtrl(Dgrid)
		
		' wp2 is reused from here on as the top of the button row: one FontH below the grid.
		wp2 = Dgrid.Top + Dgrid.Height + FontH 'OK Top
		
		'OK、Canセル
		CenteringCtrl(cmdOK, wp3)
		With cmdOK
			SetDefaultButton(cmdOK, 2)
			.Height = 25
			.Width = 60
			.Visible = True
			.Top = wp2
		End With
		
		With cmdCancel
			.Visible = True
			SetDefaultButton(cmdCancel, 2)
			.Height = 25
			.Width = 60
			.Top = wp2
		End With
		If HelpIdNm Then
			With cmdHelp
				.Visible = True
				SetDefaultButton(cmdHelp, 2)
				.Height = 25
				.Width = 60
				.Top = wp2
				.Left = cmdOK.Left + cmdOK.Width + HelpPos
			End With
			cmdCancel.Left = cmdHelp.Left + cmdHelp.Width + HelpPos
		Else
			cmdHelp.Visible = False
			cmdCancel.Left = cmdOK.Left + cmdOK.Width + HelpPos
		End If
		
		SetCtrlColor() 'コントロールの色変え
		
		Me.Text = ttl
		
		'ウィンドウ高さ再計算
		GetWinSize(iwy, iwx, iwt)
		' Button top, plus 25 for the button height (Mono draws no caption on a lower one), plus a
		' FontH bottom margin, plus the window metrics.
		Me.Height = wp2 + 25 + FontH + iwy + iwt * 2
	End Sub
	
	Private Sub SetCtrlFont()
		'コントロールのフォント指定
		'初期設定
		If Font205.InitializedFlag = False Then
			' Falls back to the shared default when SetFont was not called, and initializes the
			' font set only if that default is also uninitialized.
			Font205 = Font205Default
		End If
		If Font205.InitializedFlag = False Then
			Font205.Initialize(, )
		End If
		
		'フォーム全体のFont　ラベル、コマンドボタンに反映
		Me.Font = Font205.FontM
		
		'個別指定
		lblMsg.Font = Font205.FontMp
		lblMsgHelp.Font = Font205.FontSSp
		cmdCancel.Font = Font205.FontS
		cmdOK.Font = Font205.FontS
		
	End Sub
	
	Private Sub SetCtrlColor()
		'コントロールの色変え
		Dim GradBtn, GradGrid As Gradient205.Gradient
		Dim GDT, GDB As Integer
		
		'初期設定
		If Color205.InitializedFlag = False Then
			' Same fallback order as in SetCtrlFont, for colours.
			Color205 = Color205Default
		End If
		If Color205.InitializedFlag = False Then
			Color205.Initialize()
		End If
		
		SetColorFromOle(Me, , Color205.LightBack) 'フォームの背景色
		
		Dgrid.ColorSet(Color205.GridFore, Color205.GridBack, Color205.GridHdFore, Color205.GridHdBack, Color205.GridEditBack, -2, -2, Color205.GridSelFore, Color205.GridSelBack)
		SetColorFromOle(cmdOK, Color205.ButtonFore, Color205.ButtonBack) 'コマンドボタン
		SetColorFromOle(cmdCancel, Color205.ButtonFore, Color205.ButtonBack)
		SetColorFromOle(cmdHelp, Color205.ButtonFore, Color205.ButtonBack)
		
		'ラベル
		SetColorFromOle(lblMsg, Color205.ButtonFore)
		SetColorFromOle(lblMsgHelp, Color205.ButtonFore)
		
		'グラデーション
		If GradBtnFlag Then
			'ボタン
			GradBtn = New Gradient205.Gradient(Color205.ButtonGradBegin, Color205.ButtonGradEnd, 1, True)
			SetGradientButton(cmdOK, GradBtn)
			SetGradientButton(cmdCancel, GradBtn)
			SetGradientButton(cmdHelp, GradBtn)
			
			'データグリッド
			GDT = Color205.GridSelBack
			' The grid gradient runs from the selection back colour to that colour offset by
			' -&H303030.
			GDB = ColorOffset(GDT, -&H303030)
			GradGrid = New Gradient205.Gradient(GDT, GDB, 1)
			Dgrid.Tag = 0
			SetGradientGrid(Dgrid, 0, Nothing, 0, Nothing, 1, GradGrid, 0)
			
		End If
		
	End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		' An open help window is closed first, so it does not outlive the dialog.
		If HelpOnF Then CloseHhelp()
		SelCancelF = True
		Me.Close()
	End Sub
	
	Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
		' HelpNonFocusF decides whether focus goes back to the grid, so the arrow keys keep moving
		' the selection.
		ShowHhelpCT((Me.Handle.ToInt32), HelpFileName, HelpIdNm)
		If HelpNonFocusF Then Dgrid.Focus()
	End Sub
	
	Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		If HelpOnF Then CloseHhelp()
		SelCancelF = False
		' DialogResult ends ShowDialog with SelCancelF False (Mono enables the other forms again only
		' then, not after Hide), and the caller then reads the grid's current row.
		Me.DialogResult = DialogResult.OK
	End Sub
	
	Private Sub frmSelect_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		' KeyPreview lets the form see Return, F1 and Alt+F4 before the grid handles them.
		Me.KeyPreview = True
		Dgrid.Focus()
	End Sub
	
	Private Sub frmSelect_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		Select Case KeyCode
			Case System.Windows.Forms.Keys.Return
				' Return always confirms, even when no help is set; the help keys below work only
				' with a non-zero HelpIdNm.
				eventArgs.Handled = True
				cmdOK.PerformClick()
				Exit Sub
		End Select
		
		If HelpIdNm = 0 Then Exit Sub
		
		' While help is open, Alt+F4 closes only the help window and is marked handled, so the
		' dialog stays open.
		If eventArgs.Alt And KeyCode = System.Windows.Forms.Keys.F4 Then
			If HelpOnF Then
				eventArgs.Handled = True
				CloseHhelp()
				Exit Sub
			End If
		End If
		
		Select Case KeyCode
			Case System.Windows.Forms.Keys.F1
				eventArgs.Handled = True
				cmdHelp_Click(cmdHelp, New System.EventArgs())
		End Select
	End Sub
	
	Private Sub Dgrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dgrid.DoubleClick
		' A double-click confirms the same way as the OK button, so the same result path is used.
		cmdOK.PerformClick()
		
	End Sub
End Class
