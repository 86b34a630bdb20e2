''************************************************************************************************
''　クラス名     ：frmFM (frmFM.frm)
''
''　機能　       ：要素(階層)フォームの基本クラス
''
''（「プログラミング作法」より引用）
''　補足　       ：最低限はず「基本クラス」側に書くべしというような作りは行わない
''                 あえて既定値のまま使う場合にも書いておくぐらいの感じで書く
''                 「基本クラス」はあくまで基本であり全てではない。不足分は追加するのみ
''
''　履歴　       ：2005/05/19　作成
''
''************************************************************************************************
Option Strict Off
Option Explicit On 

''' <summary>
''' Base form for the element (hierarchy) forms: it holds two DataGrid205 grids and six selection
''' buttons, and all six buttons share one click handler that tells them apart by their Tag index. A
''' button click stores that index in FmSelF and then moves within the grid, cancels (asking first
''' when FmChngF is set), or checks the current cell through CheckFmData and ends the dialog.
''' Leaving a cell sets FmChngF when the edited value differs. While PrRegF is set, clicking the
''' last column opens a variable box placed over that cell. FmGridInit and cmdFmSelInit must run
''' before any handler fires, because they create the grids and buttons the handlers use.
''' </summary>
Friend Class frmFM
	Inherits System.Windows.Forms.Form
	
	'選択ボタンの数
	Private Const AllSelBtnQ As Short = 6
	
	'ボタン用配列
	Friend cmdFmSel2(AllSelBtnQ - 1) As System.Windows.Forms.Button
    Friend WithEvents FmGrid As DataGrid205.DataGrid205
    Friend WithEvents FmGridSub As DataGrid205.DataGrid205

	'-----------------------------------------------------------------------------
	Public Sub FmGridInit()
		FmGrid = New DataGrid205.DataGrid205
		FmGridSub = New DataGrid205.DataGrid205
        Controls.Add(FmGrid)
        Controls.Add(FmGridSub)
	End Sub
	
	'選択ボタン用配列作成プロシージャ
	'   戻り値　　: なし
	'   機能説明　: 選択コマンドボタンの配列を作成する
	'   引数説明　: なし
	'
	'v3.5        1998/11/09  追加・変更
	Public Sub cmdFmSelInit()
		Dim Cnt As Short
		For Cnt = 0 To AllSelBtnQ - 1
			cmdFmSel2(Cnt) = New System.Windows.Forms.Button
			With cmdFmSel2(Cnt)
				RemoveHandler .Click, AddressOf cmdFmSel_Click
				AddHandler .Click, AddressOf cmdFmSel_Click
				' The Tag holds the index 0 to 5, which cmdFmSel_Click reads back to choose the
				' action.
				.Tag = Cnt
			End With
		Next Cnt
		Controls.AddRange(cmdFmSel2)
	End Sub
	
	'選択ボタンのイベントプロシージャ
	'   戻り値　　: なし
	'   機能説明　: 選択コマンドボタンが押された時の処理
	'   引数説明　: なし
	'
	'v3.5        1998/11/09  追加
	Private Sub cmdFmSel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' With Option Strict Off, the boxed Short tag is converted late-bound.
		Dim Index As Integer = eventSender.tag
		
		FmSelF = CShort(Index)
		
		Select Case FmSelF
			Case FmSelMoveDown
				'移動　下
				FmFldGridMove(1)
				SetGridReadOnly(FmGrid)
			Case FmSelMoveUp
				'移動　上
				FmFldGridMove(-1)
				SetGridReadOnly(FmGrid)
			Case FmSelCancel
				'キャンセル
				If CancelSelect() = 0 Then
					Cancel_Prcs()
				Else
					EditRestart()
				End If
			' Any index other than the three handled above ends up here and ends the form.
			Case Else
				'完了
				End_prcs()
		End Select
	End Sub
	
	'前ポップアップ終了処理
	'   戻り値　　: なし
	'   機能説明　: "完了"・"次へ"の時の処理を行う
	'   引数説明　: なし
	'
	'v1.0        1998/06/16  新規
	'v3.5        1998/11/09  変更
	Private Sub End_prcs()
		Dim FldCell As Integer
		Dim FldRow As Integer
		Dim InpData As String
		Dim Result As Short
		
		With FmGrid
			' GetDataX and GetDataY turn the displayed column and row into the data coordinates
			' that CheckFmData expects.
			FldCell = .GetDataX(.CurrentCell.ColumnIndex)
			FldRow = .GetDataY(.CurrentCell.RowIndex)
			InpData = RTrim(.CurrentCell.Value)
		End With
		
		' Result 1 resumes editing, 2 cancels and closes, anything else only ends the dialog so the
		' form is not disposed (by DialogResult: Mono enables the other forms again only then).
		Result = CheckFmData(InpData, CShort(FldCell), CShort(FldRow), 1)
		Select Case Result
			Case 1
				EditRestart()
			Case 2
				Cancel_Prcs()
			Case Else
				DialogResult = DialogResult.OK
		End Select
	End Sub

	Private Sub Cancel_Prcs()
		' Setting FmSelF here lets code outside the form see a cancel even when the close comes
		' from End_prcs or CheckInData.
		FmSelF = FmSelCancel
		Close()
	End Sub
	Private Function CancelSelect() As Integer
		If FmChngF Then
			CancelSelect = frmMSG.MsgYesNo("変更したデータを保存せずに作業を中止てもよろしいですか。", "作業中止", Me, 0, 0, 0)
		Else
			CancelSelect = 0
		End If
	End Function
	Private Sub EditRestart()
		With FmGrid
			.Focus()
			.BeginEdit(True)
		End With
	End Sub
	
	'グリッドが入力状態になった時に行う処理
	'   戻り値　　: なし
	'
	'v3.6        1998/11/09
	Private Sub frmFM_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		'編集可能状態にする
		FmGrid.BeginEdit(True)
	End Sub
	
	Private Sub FmGrid_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FmGrid.CellClick
		Dim ModifyResult As Integer
		With sender
			' The last column is the "..." column, and RowIndex -1 is the header row, so header
			' clicks are ignored. And does not short-circuit, so every operand is evaluated.
			If (PrRegF And (e.ColumnIndex = (.columncount - 1)) And (e.RowIndex >= 0)) Then
				'「..」をクリックした時
				ModifyResult = ModifyVarData(e.ColumnIndex, e.RowIndex)
				' Moves the current cell back to the column just left of the "...", which holds
				' the value.
				.currentcell = .item(e.ColumnIndex - 1, e.RowIndex)
			End If
		End With
	End Sub
	
	Private Sub FmGrid_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FmGrid.CellEnter
		'ヘルプ表示
		Fm1ptHelpOn(1, CShort(e.ColumnIndex), CShort(e.RowIndex))
		sender.cellEnter205(e)
	End Sub
	
	Private Sub FmGrid_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FmGrid.CellLeave
		sender.cellleave205(e)
		' A difference between the edited text and the stored value marks the data as changed, and
		' this drives the prompt in CancelSelect.
		If sender.CurrentCell.editedformattedvalue <> sender.CurrentCell.Value Then
			FmChngF = True
		End If
	End Sub

	'データチェックイベント
	'   戻り値　　: なし
	'   機能説明　: グリッド内のデータをチェックする
	'   引数説明　: InDataはセットされた値
	'   　　　　　: DataXはデータが含まれる列
	'   　　　　　: DataYはデータが含まれる行
	'   　　　　　: Resultは、チェック結果
	'
	'v1.0        1998/06/16  新規
	'v3.1        1998/10/25  "終了時チェック"作成
	'v3.5        1998/11/09
	Private Sub FmGrid_CheckInData(ByRef InData As String, ByVal DataX As Integer, ByVal DataY As Integer, ByRef Result As Integer) Handles FmGrid.CheckInData
		Dim RetFlg As Short
		'データチェック
		RetFlg = CheckFmData(InData, CShort(DataX), CShort(DataY), 1)
		' Result is the same in both branches; a value of 2 also closes the form.
		If RetFlg = 2 Then
			Cancel_Prcs()
			Result = RetFlg
		Else
			Result = RetFlg
		End If
	End Sub
	
	Private Sub SetCellBackColor(ByVal Grid As DataGrid205.DataGrid205, ByVal ColumnIndex As Integer, ByVal RowIndex As Integer, ByVal BackColor As Color, ByVal flag As Boolean)
		' Because this is Static, the colour saved by a True call is restored by the next False
		' call, so the two calls must come in pairs.
		Static OldBackColor As Color
		With Grid
			If flag Then
				OldBackColor = .DefaultCellStyle.SelectionBackColor
				.DefaultCellStyle.SelectionBackColor = BackColor
				.Item(ColumnIndex, RowIndex).Selected = True
			Else
				.Item(ColumnIndex, RowIndex).Selected = False
				If (IsNothing(OldBackColor)) Then
					.DefaultCellStyle.SelectionBackColor = Color.Empty
				Else
					.DefaultCellStyle.SelectionBackColor = OldBackColor
				End If
			End If
		End With
	End Sub
	
	Private Function ModifyVarData(ByVal ColumnIndex As Integer, ByVal RowIndex As Integer) As Integer
		Dim j As Integer
		Dim ModifyResult As Integer
		Dim Left_Renamed As Integer
		Dim Top As Integer
		Dim DataY As Integer
		Dim VarF As Integer
		Dim varn As String
		Dim SelCellColor As Color
		
		SelCellColor = System.Drawing.ColorTranslator.FromOle(&HDDFFDD)
		With FmGrid
			'選択されたセルの色を変える
			SetCellBackColor(FmGrid, ColumnIndex, RowIndex, SelCellColor, True)
			DataY = .GetDataY(RowIndex)
			
			VarF = GetVarFlag(DataY)
			Call SetWkFldNm(DataY)
			'チェックフラグを落とす
			Call VarFlagOnOff(DataY, VarF)
			' The box opens over the "..." cell. For example, with form Left 100, grid Left 10,
			' frame width 4 and columns 0 and 1 of width 80 and 60, ColumnIndex 2 gives
			' 100+10+4+80+60 = 254.
			Top = Me.Top + .Top + WinTitleHeight
			Left_Renamed = Me.Left + .Left + WinFrameWidth
			For j = 0 To ColumnIndex - 1
				Left_Renamed = Left_Renamed + .Columns(j).Width
			Next j
			
			varn = .Item(ColumnIndex - 1, RowIndex).Value
			Call SetVarBox(varn, Left_Renamed, Top)
			'可変子でデータを登録する
			VarF = VarRgst(varn)
			
			'varrgstでchngfがたつ！
			.Item(ColumnIndex - 1, RowIndex).Value = varn
			' The flag is set again from VarRgst's result, undoing the change made before the box
			' opened.
			Call VarFlagOnOff(DataY, VarF)
			SetCellBackColor(FmGrid, ColumnIndex, RowIndex, SelCellColor, False)
		End With
	End Function
End Class
