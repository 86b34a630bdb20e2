' Shows a second, resizable window that mirrors a caller's TextBox, so its text can be edited in a
' larger box with its own font size. TextWdwOn stores the caller's box, shows the form, lays it
' out from the saved position, size and font size, and then loads the text; TextWdwOff reads the
' text, position, size and font size back into the caller's variables and disposes the form. While
' the window is open, every edit is copied straight into the caller's box. InitializedFlag is the
' shared state: it stays False during setup so that the Resize, Activated and TextChanged handlers
' do nothing until layout and the starting text are in place.
Partial Public Class frmTextWdw
    Private ArgBox As TextBox    '呼び出し元BOX

    ''' <summary>
    ''' False from the start of TextWdwOn until the starting text is loaded; the Resize, Activated
    ''' and TextChanged handlers test it and do nothing while it is False.
    ''' </summary>
    Private InitializedFlag As Boolean

#Region "パラメータ_単位はすべてピクセル"
    Private BoxLRMgn As Single = 2     'ボックスと枠の左右の隙間
    Private BoxTopMgn As Single = 2   'ボックスと枠の最上部の隙間 
    Private BoxBtmMgn As Single = 2    'ボックスと 文字ｻｲｽﾞを決めるボタンの間
    ''' <summary>
    ''' Taken from the height of udFontSize after its font is set, and used both as the height of
    ''' the bottom button bar and as the space kept free under the text box.
    ''' </summary>
    Private BtmBarHeight As Single     '枠下部の高さ

    '最初にきめる部品の寸法
    Private Const UdFS_FontSize As Integer = 16    '文字サイズを決めるupdownの文字サイズ
#End Region

#Region "Open/Close処理(他から呼び出されるSub/Function)"

    '文字列分離Box呼び出し
    'ArgBox:呼び出し元BOX  
    'txt(inout)スタートテキスト      'アウト時修正後テキスト
    'wdwX,wdwY,wdwWd,wdwHt,(inout)窓表示アドレスはinoutです。
    Public Function TextWdwOn(ByVal Sbox As TextBox, _
                              ByRef txt As String, _
                              ByRef WdwX As Integer, _
                              ByRef WdwY As Integer, _
                              ByRef WdwWd As Integer, _
                              ByRef WdwHt As Integer, _
                              ByRef Fsize As Integer) As Integer

        ' 0 means shown; -1 means the setup threw and the form was closed.
        TextWdwOn = 0
        Try

            ' Cleared before Show, because showing and sizing the form raise Activated and Resize,
            ' and loading the text raises TextChanged; with the flag False those handlers skip
            ' their work.
            InitializedFlag = False
            ArgBox = Sbox
            ' The form is shown before it is laid out, so FormSet positions a window that is
            ' already visible.
            Me.Show()
            FormSet(WdwX, WdwY, WdwWd, WdwHt, Fsize)

            ' Loaded while the flag is still False, so this assignment is not copied back into
            ' ArgBox.
            txtStringBox.Text = txt      'テキストを表示
            InitializedFlag = True

        Catch ex As Exception
            ErrDisp("分離BOX表示処理", Err.Description)
            Me.Close()
            TextWdwOn = -1
        End Try

    End Function

    '文字列分離Box消去
    Public Function TextWdwOff(ByVal Sbox As TextBox, _
                               ByRef txt As String, _
                               ByRef WdwX As Integer, _
                               ByRef WdwY As Integer, _
                               ByRef WdwWd As Integer, _
                               ByRef WdwHt As Integer, _
                               ByRef Fsize As Integer) As Integer

        ' The form is disposed after the Try block, so it goes away even when reading the values
        ' back fails.
        TextWdwOff = 0

        '戻り値用変数は未設定ならば、前に設定した値がそのままでかえる
        Try

            With Me
                txt = .txtStringBox.Text    'txt(inout)スタートテキスト
                WdwX = .Left
                WdwY = .Top
                WdwWd = .Width
                WdwHt = .Height
                ' Returns the point size the box currently uses, which comes from the up/down
                ' control.
                Fsize = .txtStringBox.Font.Size
            End With

        Catch ex As Exception
            ErrDisp("分離BOX消去処理", Err.Description)
            TextWdwOff = -1
        End Try

        'Me.Close()をすると、プログラム終了してしまう場合があり 
        '（このフォームはTDI(メディアうごかす？) or SDI の在り方で違う）

        Me.Dispose()    'フォームを閉じるだけ　アンロードはしない
    End Function

#End Region

#Region "Open/Close用のフォーム制御"

    '初期　窓設定
    Private Sub FormSet(ByVal WdwX As Integer, _
                        ByVal WdwY As Integer, _
                        ByVal WdwWd As Integer, _
                        ByVal WdwHt As Integer, _
                        ByVal Fsize As Integer)

        '窓の大きさ、位置決め
        With Me
            '準備のため、つぎの7行は常に設定する
            .Font = ArgBox.Font
            ' Size is set before position; each change raises Resize, which does nothing here
            ' because InitializedFlag is still False.
            .Width = WdwWd
            .Height = WdwHt
            .Left = WdwX
            .Top = WdwY
            '---------------------------------
            .ControlBox = False
            .MaximizeBox = False
            .MinimizeBox = False
            .Text = "印字内容（分離ＢＯＸ）"
        End With

        SetColorFromOle(Me, -2, Color205Default.DarkBack)  '「Ｋ」と同じ
        SetColorFromOle(Me, -2, &HD0D0D0)  '「Ｋ」と同じ

        '文字サイズ選択コントロール 'NumericUpDown
        With udFontSize
            .Minimum = 5      '最小サイズ
            .Maximum = 100     '最大サイズ
            .Increment = 1     '増加単位
            ' The up/down font is set before its height is read on the next line, because that
            ' height depends on the font and sets the height of the whole bottom bar.
            .Font = SetNewFont(Me.Font.Name, UdFS_FontSize, Me.Font.Style)
            BtmBarHeight = .Height       '枠下部の高さは大きくなる
            ' Keeps the control twice as wide as it is tall.
            .Width = .Height * 2
            ' Fsize is passed ByVal, so replacing an out-of-range size with 20 changes only the
            ' value used here, not the caller's variable; for example a saved size of 0 or 150
            ' opens the box at 20.
            If Fsize < .Minimum Or Fsize > .Maximum Then
                Fsize = 20               'テキストBOXアドレスぼけてたときの設定
            End If
            ' Setting Value raises ValueChanged, which applies the font to the text box through
            ' StringBoxFontSet.
            .Value = Fsize         'テキストBOXアドレスの値
        End With

        '文字サイズ指定ラベル
        With lblFontSize
            .Font = SetNewFont(Me.Font.Name, 8, Me.Font.Style)    '普通の大きさ
            SetColorFromOle(lblFontSize, &H444444, &HBFBFBF)
            .Text = "文字サイズ"
        End With

        '戻るボタンの設定
        With cmdSbox
            SetDefaultButton(cmdSbox, 2, -2, -2)
            .Font = Font205Default.FontSS
            .Text = "固定BOX"
            .Image = My.Resources.ViewRevert                          'イメージ(左アイコン) 
            .Height = BtmBarHeight                                       '枠下部の高さ
            .Width = 80
            Dim grd As New Gradient205.Gradient( _
                                       Color205Default.ButtonGradBegin, _
                                       Color205Default.ButtonGradEnd, _
                                       1, True)
            SetColorFromOle(cmdSbox, Color205Default.ButtonFore, Color205Default.ButtonBack)
            SetGradientButton(cmdSbox, grd)
        End With

        'ツールチップの設定
        Dim xMsg As String
        ' ToolTipSetting uses the tooltip stored in BaseLib205.NowToolTip, so this form's ToolTip1
        ' is set there before the three calls below.
        BaseLib205.NowToolTip = ToolTip1
        xMsg = "分離BOXの文字ｻｲｽﾞを(ﾎﾟｲﾝﾄ単位で)指定します"
        ToolTipSetting(udFontSize, xMsg)
        ToolTipSetting(lblFontSize, xMsg)
        xMsg = "固定BOXに戻ります"
        ToolTipSetting(cmdSbox, xMsg)


        '分離ボックス設定--------
        StringBoxSet()

        '枠表示再描画
        FormResize()

    End Sub


    'フォント設定 
    Private Sub StringBoxFontSet()
        ' If the font lookup or SetNewFont throws, the assignment is skipped and the text box
        ' keeps its previous font.
        Try
            '文字変更による要素幅変更にともない,表示寸法変更の必要もあり
            With frmString
                '分離BOXに設定するフォント条件は「フォント名+文字サイズ(ポイント単位)」
                txtStringBox.Font = SetNewFont(.cboFontName.Text, udFontSize.Value, 0)
            End With
        Catch ex As Exception

        End Try
    End Sub

    '分離BOX設定　(下端のドラッグボータン用の空隙を取る)
    Private Sub StringBoxSet()
        ' Called both from FormSet and from every FormResize, so the text box always fills the
        ' current client area except for the bottom bar.
        With txtStringBox
            .Multiline = True       '複数行指定
            .WordWrap = False
            .BorderStyle = BorderStyle.None  '枠無し
            .Left = BoxLRMgn                  '文字列分離BOXの開始位置　左下の表で決めたポジション
            .Top = BoxTopMgn                  '文字列分離BOXの開始位置　左下の表で決めたポジション

            '文字列分離BOX　幅、高さは直接指定
            .Width = Me.Width - BoxLRMgn * 2 - WinFrameWidth * 2   '枠の左右を覆っているぶん　引く
            ' Subtracts the top margin, the bottom margin, the caption height and both frame
            ' edges; with a height of 300, caption 20 and frame 4 this gives 300 - 2 - 2 - 20 - 8
            ' = 268, and the next step takes off BtmBarHeight + 2 more.
            .Height = Me.Height - BoxTopMgn - BoxBtmMgn - _
                       WinMenuHeight - WinFrameWidth * 2         '枠の上下を覆っているぶん　引く
            '次に、下部ドラッグボータン用の空隙を引く 
            With txtStringBox
                .Height = .Height - (BtmBarHeight + BoxBtmMgn)
            End With
            '分離BOXの両方にスクロールバー設定
            .ScrollBars = ScrollBars.Both
        End With

        ' The font is applied after the sizes are set; later font changes through StringBoxFontSet
        ' leave the box's size as it is.
        StringBoxFontSet()    'フォントの設定

    End Sub

    ' 分離BOX再描画（枠設定はもちろん)
    Private Sub FormResize()
        '分離BOX設定再度行って終了
        StringBoxSet()

        ' The bottom bar is laid out from left to right: the button sits just under the text box
        ' at its left edge, the label follows, and the up/down comes last, so each control depends
        ' on the one placed before it.
        With cmdSbox
            '表示場所修正（サイズ変更の時必要）　倍率は移行後やってある
            .Top = txtStringBox.Bottom + BoxBtmMgn      'テキストの下   
            .Left = txtStringBox.Left
        End With
        With lblFontSize
            .Top = cmdSbox.Bottom - .Height - 2    'ボタンの丁度中央　２はテーンと合わせるため
            ' The gap between the button and the label is half the bar height, for example 13
            ' pixels when the up/down is 26 pixels tall.
            .Left = cmdSbox.Right + (BtmBarHeight / 2)  'ボタンの横に　’down ﾎﾞﾀﾝの巾の半分あける
        End With
        With udFontSize
            .Top = txtStringBox.Bottom + BoxBtmMgn      'テキストの下   
            .Left = lblFontSize.Right + BoxLRMgn 'ラベルの右に
        End With

    End Sub


    '新ウィンドウがアクティブにきたとき(コマンドボタンを押した時もくる)
    Private Sub frmTextWdw_Activated(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Activated
        ' Activation is also raised when the user returns from frmString, so reapplying the font
        ' here picks up a font name chosen in frmString.cboFontName meanwhile.
        If InitializedFlag Then
            StringBoxFontSet()    'フォントの設定
        End If
    End Sub

    '窓パネルの閉じるボタン押された
    Private Sub frmTextWdw_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
Handles Me.FormClosing
    End Sub

    'リサイズ中発生
    Private Sub frmTextWdw_Resize(ByVal sender As Object, ByVal e As System.EventArgs) _
Handles Me.Resize
        ' After setup, each resize by the user reruns the whole layout so that the box and the
        ' bottom bar follow the new window size.
        If InitializedFlag Then
            FormResize()
        End If
    End Sub

#End Region

#Region "分離BOX及びfrmString.txtStringBoxとの対話"

    '文字列分離BOXからメインBOXに文字列写し
    Private Sub txtStringBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                                Handles txtStringBox.TextChanged
        '前の発生元から呼び出されたSUBのため、フォームとオブジェクト設定必要
        If InitializedFlag Then
            ' Each edit replaces the whole text of the caller's box, so both boxes always hold the
            ' same string while the window is open.
            ArgBox.Text = txtStringBox.Text
        End If
    End Sub
#End Region

#Region "固定BOX戻り"

    '大きさ変更
    Private Sub udFontSize_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                                 Handles udFontSize.ValueChanged
        ' Raised both when the user changes the size and when FormSet sets the starting Value.
        StringBoxFontSet()
    End Sub
    '固定BOXに戻るボタン
    Private Sub cmdSbox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                 Handles cmdSbox.Click
        'frmStringの同名サブルーチンを呼ぶ
        If Me.Visible Then
            ' Does the same as the non-zero Tag branch of frmString.cmdTextWdw_Click: it clears
            ' the flag and then lets frmString close the window.
            IT.TextWdwUseF = 0
            frmString.TextWdwEnd()    '分離ボックスを閉じる 
        End If
    End Sub

#End Region

End Class
