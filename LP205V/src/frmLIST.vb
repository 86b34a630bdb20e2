' Shows a list form whose result goes back through shared flags rather than a return value:
' ListMenuSel holds a 1-based menu number and ListCancelF tells whether the user cancelled. The
' caller must run cmdMENUInit before the form is activated, and optSortInit before the sort
' options are used. Confirming hides the form so it can be shown again, while cancelling closes
' it. Escape maps to Cancel, and F2 to F4 map to the menu buttons.
Option Explicit On

Partial Friend Class frmLIST
    Inherits System.Windows.Forms.Form
    Friend cmdMENU() As System.Windows.Forms.Button   '可変ｺﾏﾝﾄﾞﾎﾞﾀﾝ配列
    Friend optSort() As System.Windows.Forms.RadioButton
    Private cmdMenuQ As Short       'ｺﾏﾝﾄﾞﾎﾞﾀﾝ数
    '***********************************************
    Dim EscOnF As Boolean           'Esc==>Cancel処理一括(ListMenuSelが全部変んでしまうのをふせぐ）
    Public GridFocusF As Boolean    ''frmLIST_Activated==>Gridにするか？そうでないならcmdMENU(0)にする。
    '***********************************************
    Public Sub cmdMENUInit(ByVal MenuQ As Integer)
        '----- 可変ｺﾏﾝﾄﾞﾎﾞﾀﾝの構成( ｶｽﾀﾑ用2/2 ) ----------
        Dim i As Short
        '----- ｺﾏﾝﾄﾞﾎﾞﾀﾝ数のｶｽﾀﾑ ----------
        cmdMenuQ = CShort(MenuQ)          'cmdMenuの数Max
        ' A MenuQ of 3 gives indexes 0 to 2.
        ReDim cmdMENU(cmdMenuQ - 1)

        For i = 0 To cmdMenuQ - 1
            cmdMENU(i) = New System.Windows.Forms.Button
            With cmdMENU(i)
                ' Removing the handler before adding it keeps a single subscription, so each click
                ' runs cmdMenu_Click once.
                RemoveHandler .Click, AddressOf cmdMenu_Click
                AddHandler .Click, AddressOf cmdMenu_Click
                ' The tag is 0-based, and cmdMenu_Click adds 1, so button 0 reports ListMenuSel 1.
                .Tag = i  '1ｵﾘｼﾞﾝ ReturnCode
            End With
        Next i
        Me.Controls.AddRange(cmdMENU)   '既存のフォームに動的なコントロールを追加

    End Sub
    Public Sub optSortInit()
        Dim i As Short
        Dim SortQ As Short = 3

        ReDim optSort(SortQ - 1)
        ' Putting the designer radio buttons into an array lets them share one handler, which
        ' tells them apart by Tag.
        optSort(0) = _optSort_0
        optSort(1) = _optSort_1
        optSort(2) = _optSort_2

        For i = 0 To SortQ - 1
            With optSort(i)
                RemoveHandler .CheckedChanged, AddressOf optSort_CheckedChanged
                AddHandler .CheckedChanged, AddressOf optSort_CheckedChanged
                .Tag = i  '0ｵﾘｼﾞﾝ optSort配列インデックス
                .Visible = True
            End With
        Next i
    End Sub

    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Call OkReturnPrcs()
    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Call CancelReturnPrcs()
    End Sub
    Private Sub CancelReturnPrcs()
        ' A Cancel click while ListLblSelF is set records LblGrpSelF, but Escape sets EscOnF
        ' first, so that path is skipped.
        If mdlLIST.ListLblSelF AndAlso EscOnF = False Then
            mdlLIST.LblGrpSelF = True
        End If
        mdlLIST.ListCancelF = True
        Me.Close()
    End Sub
    Private Sub OkReturnPrcs()
        ' OK needs exactly one selected row; otherwise focus goes back to the grid with a beep,
        ' and the flags stay untouched.
        If Dgrid.SelectedRows.Count <> 1 Then
            Dgrid.Focus()
            Beep()
            Exit Sub
        End If
        mdlLIST.ListCancelF = False
        Me.Hide()
    End Sub

    Private Sub frmLIST_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' Errors are ignored, so activation still finishes when cmdMENU is empty or not yet built.
        On Error Resume Next
        Me.KeyPreview = True
        If GridFocusF = True Then
            Dgrid.Focus()
        ElseIf cmdMENU(0).Visible = True Then
            cmdMENU(0).Focus()
        End If

        EscOnF = False  'Esc==>Cancel処理一括(ListMenuSelが全部変んでしまうのをふせぐ）
    End Sub

    Private Sub frmLIST_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = CShort(eventArgs.KeyCode)
        ' Dividing by &H10000 moves the modifier bits down: Shift becomes 1, Control 2 and Alt 4.
        Dim Shift As Short = CShort((eventArgs.KeyData \ &H10000))
        Dim CmdIndex As Short
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Escape
                EscOnF = True
                eventArgs.Handled = True
                Call cmdCancel_Click(cmdCancel, New System.EventArgs())

            Case System.Windows.Forms.Keys.F2 To System.Windows.Forms.Keys.F4
                ' F2 gives CmdIndex 2 and clicks cmdMENU(1). With three buttons, F4 gives 4, which
                ' is above cmdMenuQ, so nothing happens.
                CmdIndex = KeyCode - System.Windows.Forms.Keys.F1 + 1
                eventArgs.Handled = True
                If CmdIndex <= cmdMenuQ Then
                    Call cmdMenu_Click(cmdMENU(CmdIndex - 1), New System.EventArgs())
                Else
                    Exit Sub
                End If
        End Select
    End Sub
    Private Sub Dgrid_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Dgrid.DoubleClick
        ' A grid pick reports menu 1, the same value as the first menu button.
        mdlLIST.ListMenuSel = 1
        OkReturnPrcs()
    End Sub
    Private Sub Dgrid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dgrid.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            mdlLIST.ListMenuSel = 1
            Call OkReturnPrcs()
        End If
    End Sub

    Private Sub cmdMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        'Menu番号
        Dim tagNo As Short = CShort(eventSender.tag)
        ListMenuSel = tagNo + 1
        ListCancelF = False             'Okｴﾝﾄﾘ(cancel=No)
        Me.Hide()

    End Sub
    'SortOrderOption(Opt)ｸﾘｯｸ処理(VBRUN.pas)-------
    Private Sub optSort_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' CheckedChanged also fires on the option being unchecked, so only the newly checked one
        ' acts.
        If eventSender.Checked Then
            Dim tagNo As Short = CShort(eventSender.tag)
            ' The first option enables cmdMENU(3) and the others disable it, so at least four menu
            ' buttons must exist.
            If tagNo = 0 Then       '無しの場合のみ
                cmdMENU(3).Enabled = True
            Else
                cmdMENU(3).Enabled = False
            End If
        End If

    End Sub

End Class
