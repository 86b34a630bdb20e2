' Switches the detached text box on or off from a button whose Tag selects the action: Tag 0
' brings an open window to the front or, when none exists, sets IT.TextWdwUseF to 1 and starts it;
' any other Tag sets the flag to 0 and closes it.
Partial Class frmString
    Inherits System.Windows.Forms.Form

#Region "コマンドボタン(2組)"
    '分離BOXの表示/消去　切り替えボタン
    Private Sub cmdTextWdw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Select Case CInt(sender.tag)
            Case 0
                If Not IsNothing(ObjTextWdw) Then   '窓がでている
                    ObjTextWdw.BringToFront()
                Else
                    IT.TextWdwUseF = 1        '変数委譲
                    Call TextWdwStart()    '分離BOX起動
                End If
            Case Else
                IT.TextWdwUseF = 0      'lpvaryにも設定
                TextWdwEnd()     '分離BOX閉じる サブルーチン
        End Select

    End Sub

#End Region

End Class
