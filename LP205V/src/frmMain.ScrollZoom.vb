' Drives the label preview's zoom and scrolling on the main form, along with a few toolbar, save
' and undo handlers. The zoom track bar and up-down set LabelRatio. LabelResize then sizes
' picLabel from the picLblBack copy that BackUpPicture stores, and LabelScrlSet lays out and
' ranges the preview scroll bars. Scroll events move picLabel by the negated bar value.
' ZoomChangeF is 1 while the up-down has focus, which makes LabelResize skip ZoomReOn. Toolbar
' buttons route work through WorkSelF or MenuSel into WorkSelPrcs.
Imports DataGrid205.DataGrid205
Imports DataGrid205.DataGrid205CustomStr


Partial Friend Class frmMain

    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------------------------------
    '   メインルーチン
    '-------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------
    '   ラベルルーチン
    '-------------------------------------------------------------------------------

    Private Sub udZoom_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles udZoom.Leave
        ' Only a typed value that differs from the control's Value triggers ReZoom; ZoomChangeF is
        ' cleared whether or not it ran.
        With udZoom
            If (.Value <> Val(.Text)) Then
                '設定されてた値以外の値が入力
                ReZoom()
                ZoomChangeF = 0
            End If
        End With
        ZoomChangeF = 0
    End Sub

    Private Sub udZoom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles udZoom.Enter
        ' Holding ZoomChangeF at 1 while the up-down is being edited makes LabelResize return
        ' before ZoomReOn.
        ZoomChangeF = 1
    End Sub

    Public Sub LabelResize()
        ' Any failing size step is skipped and execution continues with the next line.
        On Error Resume Next
        With picLabel
            go_picLabel.Clear(.BackColor)
            ' The size is the backup size times the ratio, so a 400x300 picLblBack at LabelRatio
            ' 1.5 gives a 600x450 picLabel.
            .Width = picLblBack.Width * LabelRatio
            .Height = picLblBack.Height * LabelRatio
        End With
        If ZoomChangeF Then Exit Sub

        ZoomReOn()
    End Sub

    ''' <summary>
    ''' Keeps a copy of picLabel's image and size in picLblBack, which is the base that LabelResize
    ''' scales from.
    ''' </summary>
    Public Sub BackUpPicture()
        With picLblBack
            .SizeMode = PictureBoxSizeMode.AutoSize
            .Width = picLabel.Width
            .Height = picLabel.Height
            .Image = picLabel.Image
        End With

    End Sub

    ''' <summary>
    ''' Shows a preview scroll bar only on an axis where picLabel is larger than picPreView; on any
    ''' other axis the label is pinned at offset 0.
    ''' </summary>
    Public Sub LabelScrlSet()
        On Error GoTo ERROR_HANDLER
        Dim vTop As Integer
        Dim vLeft As Integer
        Dim vWid As Integer
        Dim vHei As Integer
        Dim lIsLblWidBiggerQ As Boolean
        Dim lIsLblHeiBiggerQ As Boolean
        Dim lFormCopy As Integer
        Dim lLargeChange As Short
        Dim lPrvValue As Single
        Dim lPrvValueH As Single
        Dim lPrvValueV As Single
        Dim lNotSetMaxQ As Boolean

        With Me
            With .picPreView
                vTop = .Top
                vLeft = .Left
                vWid = .Width
                vHei = .Height
            End With

            With .picLabel
                '大きさをチェックして、PreView用のScrollbarを表示させる
                If .Width > vWid Then
                    lIsLblWidBiggerQ = True
                Else
                    lIsLblWidBiggerQ = False
                    .Left = 0
                    Me.hscPrv.Value = 0
                End If
                If .Height > vHei Then
                    lIsLblHeiBiggerQ = True
                Else
                    lIsLblHeiBiggerQ = False
                    .Top = 0
                    Me.vscPrv.Value = 0
                End If
            End With

            '水平
            If lIsLblWidBiggerQ Then
                With .hscPrv
                    ' The 17-pixel bar runs along the bottom of picPreView and is narrowed by 17
                    ' when the vertical bar also occupies the corner.
                    .Top = vTop + vHei - 17
                    .Left = vLeft
                    .Height = 17

                    .Width = vWid
                    If lIsLblHeiBiggerQ Then
                        .Width = .Width - 17
                    End If

                    ' The old position is saved in SmallChange steps so it survives rescaling:
                    ' Value 60 with SmallChange 12 is 5 steps, restored later as 5 times the new
                    ' SmallChange.
                    If .SmallChange < 1 Then
                        lPrvValueH = 0
                    Else
                        lPrvValueH = CSng(.Value / .SmallChange)
                    End If

                    '画面端と端の余白分をあらかじめとっておく（（|+）

                    lNotSetMaxQ = False
                    ' A WinForms scroll bar can only reach Maximum - LargeChange + 1. This setting
                    ' makes the reachable range the overflow plus TssLabelQ, for example 1000 -
                    ' 600 + 20 = 420.
                    .Maximum = picLabel.Width - vWid + TssLabelQ + .LargeChange - 1
                    ' The error handler sets lNotSetMaxQ when the Maximum assignment above fails,
                    ' and this falls back to a fixed range of 32000.
                    If lNotSetMaxQ Then
                        .Maximum = 32000 + .LargeChange - 1
                    End If
                    If lIsLblHeiBiggerQ Then
                        ' The expression nets to Maximum + 17, so the part hidden under the other
                        ' scroll bar can still be scrolled into view.
                        .Maximum = .Maximum - .LargeChange + 1 + 17 + .LargeChange - 1
                    End If
                    ' The new LargeChange is one fifth of the reachable range, so 420 gives 84.
                    ' Maximum is then shifted by the difference so the reachable range stays 420
                    ' after LargeChange changes.
                    lLargeChange = CShort((.Maximum - .LargeChange + 1) / 5)
                    .Maximum = .Maximum + lLargeChange - .LargeChange
                    .LargeChange = lLargeChange
                    ' SmallChange is a fifth of LargeChange; 84 / 5 = 16.8 is rounded to 17 on
                    ' conversion to the integer property.
                    .SmallChange = .LargeChange / 5
                    .Value = IsMin(.Maximum, lPrvValueH * .SmallChange)
                    .Visible = True
                    ' The label moves opposite to the bar, so a Value of 100 draws it 100 pixels
                    ' left of the preview edge.
                    picLabel.Left = -1 * .Value
                End With
            Else '大きさをチェックして、PreView用のScrollbarを表示させる
                With .hscPrv
                    .Visible = False
                    Me.picLabel.Left = 0
                End With
            End If

            '垂直
            If lIsLblHeiBiggerQ Then
                ' Mirrors the horizontal case: a 17-pixel bar on the right edge, with the same
                ' range, step and position arithmetic applied to heights.
                With .vscPrv
                    .Top = vTop
                    .Left = vLeft + vWid - 17
                    .Width = 17
                    .Height = vHei
                    If .SmallChange < 1 Then
                        lPrvValueV = 0
                    Else
                        lPrvValueV = CSng(.Value / .SmallChange)
                    End If

                    '画面端と端の余白分をあらかじめとっておく（（|+）
                    lNotSetMaxQ = False
                    .Maximum = picLabel.Height - vHei + TssLabelQ + .LargeChange - 1
                    If lNotSetMaxQ Then
                        .Maximum = 32000 + .LargeChange - 1
                    End If
                    If lIsLblWidBiggerQ Then
                        .Maximum = .Maximum - .LargeChange + 1 + 17 + .LargeChange - 1
                    End If
                    lLargeChange = CShort((.Maximum - .LargeChange + 1) / 5)
                    .Maximum = .Maximum + lLargeChange - .LargeChange
                    .LargeChange = lLargeChange
                    .SmallChange = .LargeChange / 5
                    .Value = IsMin(.Maximum, lPrvValueV * .SmallChange)
                    .Visible = True
                    picLabel.Top = -1 * .Value
                End With
            Else '大きさをチェックして、PreView用のScrollbarを表示させる
                With .vscPrv
                    .Visible = False
                    Me.picLabel.Top = 0
                End With
            End If
        End With
        Exit Sub

' Records that a step failed and resumes at the next line, which lets the lNotSetMaxQ checks apply
' the fallback range.
ERROR_HANDLER:
        lNotSetMaxQ = True
        Resume Next
    End Sub

    Public Sub ScrlInit()
        ' Only the bar values are reset; picLabel keeps its offsets until LabelScrlSet or a scroll
        ' event moves it.
        vscPrv.Value = 0
        hscPrv.Value = 0
    End Sub

    Private Sub hscPrv_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles hscPrv.Scroll
        ' NewValue is used because the bar's Value is only updated after the Scroll event returns.
        hscPrv_Change(eventArgs.NewValue)
    End Sub

    Private Sub vscPrv_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles vscPrv.Scroll
        vscPrv_Change(eventArgs.NewValue)
    End Sub

    Private Sub hscPrv_Change(
     ByVal newScrollValue As Integer)

        ' Field frames are cleared before the label moves. Only the horizontal scale is redrawn,
        ' and focus is handed back afterwards.
        FldFrameOffAll()
        Me.picLabel.Left = 0 - newScrollValue
        LabelScaleOn(1, 0)
        RetFocus()

    End Sub
    Private Sub vscPrv_Change(
     ByVal newScrollValue As Integer)

        FldFrameOffAll()
        Me.picLabel.Top = 0 - newScrollValue
        LabelScaleOn(0, 1)
        RetFocus()

    End Sub

    Private Sub picLabel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picLabel.Paint
    End Sub

    ''' <summary>
    ''' KeyCode carries no modifier bits, so Shift plus an arrow arrives as the bare arrow key.
    ''' </summary>
    Private Sub picLabel_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles picLabel.PreviewKeyDown
        Dim vKeyCode As Short

        'Shiftは無効！
        vKeyCode = e.KeyCode
        ' The arrow keys stay with the label (not the dialog's navigation), so each press moves the field.
        If e.KeyCode >= Keys.Left And e.KeyCode <= Keys.Down Then e.IsInputKey = True
        If (FldKeyMove(vKeyCode) = 0) Then

        End If
    End Sub

    Private Sub picLabel_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLabel.SizeChanged
        ' The cached graphics object is rebuilt after each resize, but only once the form has set
        ' InitializedFlag.
        If Not Me.InitializedFlag Then Exit Sub
        go_picLabel = GetPbGraphicsObject(picLabel)
    End Sub

    Private Sub picSclH_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles picSclH.SizeChanged
        If Not Me.InitializedFlag Then Exit Sub
        go_picSclH = GetPbGraphicsObject(picSclH)
    End Sub

    Private Sub picSclV_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles picSclV.SizeChanged
        If Not Me.InitializedFlag Then Exit Sub
        go_picSclV = GetPbGraphicsObject(picSclV)
    End Sub

    Private Sub cmdSbr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSbr.Click
        ' The side-bar button always selects WorkSelSet before running WorkSelPrcs.
        WorkSelF = WorkSelSet
        Me.WorkSelPrcs()
    End Sub

    Private Sub tlbBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lWorkSelTmp As Short

        ' The button's Tag holds its work code. Save and new-label buttons set MenuSel and leave
        ' WorkSelF unchanged; a cancelled save-type choice returns before WorkSelPrcs.
        lWorkSelTmp = CShort(sender.tag)
        If (lWorkSelTmp = WorkSelLblSave) Then
            Select Case SelSaveType()
                Case 0
                    MenuSel = 1400
                Case 1
                    MenuSel = 1500
                Case Else
                    Exit Sub
            End Select
        ElseIf (lWorkSelTmp = WorkSelNewLbl) Then
            MenuSel = 1200
        Else
            WorkSelF = lWorkSelTmp
        End If

        Me.WorkSelPrcs()
    End Sub

    ''' <summary>
    ''' Asks for overwrite or save-as and maps menu item 1 or 2 to 0 or 1; values of zero or less
    ''' are returned as they are.
    ''' </summary>
    Private Function SelSaveType() As Short
        Dim vItems(1) As String
        vItems(0) = "上書き保存"
        vItems(1) = "名前を付けて保存"

        SelSaveType = frmSelect.SubMenu("保存タイプを選択してください", 1, 2, vItems, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
        If 0 < SelSaveType Then SelSaveType = SelSaveType - 1
    End Function

    Private Sub trbZoom_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbZoom.Scroll
        Dim vZoomVal As Single
        ' Up to tick 20 each tick is 0.1, so 10 gives 1.0 and 20 gives 2.0; above 20 each tick
        ' adds 0.2, so 25 gives 3.0.
        If trbZoom.Value > 20 Then
            vZoomVal = 2 + (trbZoom.Value - 20) * 0.1 * 2
        Else
            vZoomVal = trbZoom.Value * 0.1
        End If
        ' An out-of-range zoom beeps, is clamped to 0.1 or MaxLabelRatio, and moves the track bar
        ' back to the matching position.
        If (0.1F > vZoomVal) Or (vZoomVal > MaxLabelRatio) Then
            Beep()
            If (0.1F > vZoomVal) Then
                vZoomVal = 0.1F
            ElseIf (vZoomVal > MaxLabelRatio) Then
                vZoomVal = MaxLabelRatio
            End If

            sender.value = GetZoomValue(vZoomVal)
        End If

        ' The order matters: the ratio is set first, the label is resized, the scroll ranges are
        ' rebuilt for the new size, and only then are the preview, scales and frames redrawn.
        LabelRatio = vZoomVal
        Me.lblZoom.Text = GetZoomPct(LabelRatio)

        FldFrameOffAll()
        LabelResize()
        LabelScrlSet()
        PreViewOn(LabelRatio)
        LabelScaleOn(1, 1)
        VarStrFrameOn()
    End Sub

    Private Sub cmdUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUndo.Click
        ' Field frames are cleared before the undo step, and focus is returned to picLabel so
        ' arrow keys reach it again.
        FldFrameOffAll()
        UndoFM(-1)
        picLabel.Focus()
    End Sub

    Private Sub cmdRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRedo.Click
        ' Redo follows the same frame-clearing and refocus sequence as undo.
        FldFrameOffAll()
        UndoFM(2)
        picLabel.Focus()
    End Sub

End Class
