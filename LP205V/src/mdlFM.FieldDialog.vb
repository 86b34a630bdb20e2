' Runs the dialog for adding or editing one label field. FmFldRgst creates or picks the field in
' the working form WkFm and its sample print data WkPRSN. FmSetting then fills frmString through
' SettingBoxOn, shows it, and on apply reads the controls back through GetFmFld. Both working
' structures are snapshotted first and restored whenever the result is negative, so a cancel or a
' failed check undoes a half-built field. WkFldNm is the shared 1-based field number that every
' step indexes with. FstDspF blocks live preview while the dialog is being filled.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports System.Drawing

Partial Module mdlFM

    ''' <summary>
    ''' nm is 0 for a new field or an existing 1-based field number; LineFlag 1 means a line was
    ''' already dragged from (LineFstX, LineFstY) to (x, y). Returns -1 on cancel or failure, -2
    ''' when a line must be drawn first, 0 after delete, 1 when the field moved to the top, else the
    ''' field number.
    ''' </summary>
    Public Function FmFldRgst(ByRef nm As Short, ByRef x As Single, ByRef y As Single, _
                                    ByRef LineFlag As Short, _
                                    Optional ByRef LineFstX As Single = 0, Optional ByRef LineFstY As Single = 0) As Short
        Dim NewF As Boolean
        On Error GoTo LabelError

        Dim i As Short
        Dim Tmp As String
        Dim DispOrderCnt As Short '登録順フィールド番号(0=未登録)
        Dim res As Short
        Dim WkType As Short
        Dim FmDvCopy As FmDvStrct
        Dim PrSnCopy As PrSnStrct

        'フィールド情報
        Dim FldType As FldType

        ' 文字種選択
        FldType = FldType.AllFld
        ' The local FldType holds the enum's AllFld value and is used as the count of field types,
        ' so the menu lists names 0 to AllFld-1.
        Dim FldName(FldType - 1) As String
        For i = 1 To FldType
            FldName(i - 1) = FldTypeName(i - 1)
        Next

        ' Snapshots taken before anything changes; LabelEnd copies them back when the result is
        ' negative.
        FmDvCopy = New FmDvStrct
        PrSnCopy = New PrSnStrct
        PrSnCopy.Initialize()
        CopyFMStrct(FmDvCopy, LP205V.mdlFM.WkFm)
        CopyPrSnStrct(PrSnCopy, LP205V.mdlFM.WkPRSN)

        ' Only the new-field branch grows fldQ, so the count check and default setup happen here.
        If nm = 0 Then
            NewF = True
            ' MAXに近づくと最後のメッセージにする
            If WkFm.fldQ >= MaxFldQ Then
                Tmp = "フィールド最大数(" & Format(MaxFldQ) & ")超過" & vbCrLf & _
                      "これ以上追加できません。"
                MsgBox(Tmp)
                FmFldRgst = -1
                GoTo LabelEnd
            End If

            If LineFlag = 1 Then
                WkType = 2
            Else
                ' SubMenu answers 1-based, so subtracting 1 gives the field type code; a negative
                ' answer is a cancel.
                WkType = frmSelect.SubMenu("(新規)文字種を選択してください", 1, FldType, FldName, DataGridViewContentAlignment.MiddleCenter)
                WkType = WkType - 1
                If WkType < 0 Then
                    FmFldRgst = -1
                    GoTo LabelEnd
                End If

                ' A line picked from the menu has no coordinates yet, so the user is told to drag
                ' one. Nothing has been modified at this point, which is why it can leave without
                ' the restore in LabelEnd.
                If WkType = 2 Then
                    '[+カーソル]ドラグ描画なので
                    Tmp = "ライン（罫線）の登録は、最初に画面上で[＋カーソル]を" & vbCrLf & _
                            "ドラグ（マウスで左ボタンを押したまま移動）して描画します。"
                    frmMSG.MsgOK(Tmp, "ラインの新規登録", frmMain, 0, 0)
                    FmFldRgst = -2
                    Exit Function
                End If
            End If
            ' Zero means no earlier field to copy from.
            DispOrderCnt = 0

            '画像以外なら
            '登録済みフィールドから存在するか調べる
            If WkType <> 3 Then
                ' Searches from the last field backwards, so a new field copies the settings of
                ' the most recently added field of the same type. Images always start from
                ' DrvPrDefault.
                For i = WkFm.fldQ To 1 Step -1
                    If WkFm.FldDt(i - 1).FldType = WkType Then
                        DispOrderCnt = i
                        Exit For
                    End If
                Next
            End If

            'フィールド数追加
            WkFm.fldQ = WkFm.fldQ + 1
            WkFldNm = WkFm.fldQ
            If DispOrderCnt > 0 Then
                WkFm.FldDt(WkFldNm - 1) = WkFm.FldDt(DispOrderCnt - 1) 'コピー登録
            Else
                DrvPrDefault(WkFm.FldDt(WkFldNm - 1))
            End If

            ' Coordinates arrive in screen pixels at zoom PicZoom and are stored in mm.
            With WkFm.FldDt(WkFldNm - 1)
                .FldType = WkType
                .Atrbt = 0
                .x = ConvPixeltoMM(x / PicZoom)
                .y = ConvPixeltoMM(y / PicZoom)
                ' A line may be dragged in any direction, so its origin takes the smaller corner.
                ' For a drag from x=50 to x=20, LineFstX > x and the origin uses 20, with the
                ' width taken from the absolute difference 30.
                If .FldType = 2 Then
                    'ライン始点と終点を比較し、正しい値にしておく
                    If LineFstX > x Then
                        .x = ConvPixeltoMM(x / PicZoom)
                    Else
                        .x = ConvPixeltoMM(LineFstX / PicZoom)
                    End If
                    If LineFstY > y Then
                        .y = ConvPixeltoMM(y / PicZoom)
                    Else
                        .y = ConvPixeltoMM(LineFstY / PicZoom)
                    End If
                    'ラインの縦横チェックは表示時
                    .ImgWidth = ConvPixeltoMM(Math.Abs(LineFstX - x) / PicZoom) * 10
                    ' Sizes are kept in tenths of a mm, hence the factor 10; the dialog shows them
                    ' divided by 10.
                    .ImgHeight = ConvPixeltoMM(Math.Abs(LineFstY - y) / PicZoom) * 10
                End If
                If .FldType = 3 Then
                    '初期の枠線はある
                    .LineType = 1
                End If
            End With

            '印刷サンプルデータを作成
            '仮登録なのでサンプルデータのみ作成しておく
            GetNewFldPrSn(LP205V.mdlFM.WkPRSN, LP205V.mdlFM.WkFldNm)
            ' Lines and images carry no text, so a placeholder stands in for the sample data.
            If WkType = 2 Then
                LP205V.mdlFM.WkPRSN.PrDt(LP205V.mdlFM.WkFldNm - 1) = "(罫線)"
            ElseIf WkType = 3 Then
                LP205V.mdlFM.WkPRSN.PrDt(LP205V.mdlFM.WkFldNm - 1) = "(画像)"
                LP205V.mdlFM.WkFm.FldDt(LP205V.mdlFM.WkFldNm - 1).FontName = "( 未設定 )"
            End If
        Else
            '既存フィールド
            WkFldNm = nm
            WkType = WkFm.FldDt(WkFldNm - 1).FldType
        End If

        '情報設定
        res = FmSetting(WkFldNm, NewF)
        ' Any result other than the three cases leaves FmFldRgst at its default 0.
        Select Case res
            Case Is < 0
                FmFldRgst = -1
            Case WorkSelDelete
                '削除する
                FmFldDelete(WkFm, WkPRSN, WkFldNm)
                LP205V.mdlFM.DspFldDelete(WkFldNm)
                FmFldRgst = 0
            Case WorkSelEnd
                '保存
                If WkType = 3 Then
                    With WkPRSN
                        .PrDt(WkFldNm - 1) = "(画像)" & WkFm.FldDt(WkFldNm - 1).FontName
                    End With
                End If
                FmFldRgst = WkFldNm
        End Select

' Reached both by falling through and by GoTo from the early failures.
LabelEnd:
        'キャンセルなので数字を元に戻す
        If FmFldRgst < 0 Then
            ' Whole-structure copies throw away the added field, the fldQ increase and any dialog
            ' edits.
            WkFm = FmDvCopy
            WkPRSN = PrSnCopy
            ' Redrawn so the canvas matches the restored data.
            frmMain.LabelPreView()
        Else
            '表示中の処理
            frmMain.lblFldQ.Text = StrConv(CStr(LP205V.mdlFM.WkFm.fldQ), VbStrConv.Wide)

            ' Atrbt is read again after the dialog, so this checks the value the user just chose.
            If FmFldRgst > 0 AndAlso WkFm.FldDt(WkFldNm - 1).Atrbt = 2 Then
                ' The field moves to the top only when it was kept (a deleted field's slot holds
                ' the next field, and 0 is returned) and auto-trim (2) is newly chosen: either the
                ' field is new, or the snapshot held another value. Auto-trim with no-print is
                ' stored as 12, so it never moves.
                If NewF Or (Not NewF And FmDvCopy.FldDt(WkFldNm - 1).Atrbt <> 2) Then
                    'オートトリムの場合最初に移動する
                    FmFldMoveTop(WkFldNm)
                    ' After FmFldMoveTop the field is first, so 1 is its new number.
                    FmFldRgst = 1
                End If
            End If
        End If
        Exit Function

LabelError:
        ' Any runtime error skips to the next statement instead of leaving the function.
        Resume Next
    End Function

    ''' <summary>
    ''' FldNm is WkFldNm in the only shown call, so mixing the two names reads the same field.
    ''' Returns -1 for cancel or a failed check, otherwise the dialog's SelNm.
    ''' </summary>
    Private Function FmSetting(ByRef FldNm As Short, ByRef NewF As Boolean) As Short
        On Error GoTo LabelError

        Dim FileName As String
        Dim res As Short
        Dim Tmp As String
        Dim TextWk As String = ""

        '元のデータ
        FileName = WkPRSN.RealDt(FldNm - 1)

        ' The image name before the dialog is kept, because the dialog may replace FontName and a
        ' delete must reach both files.
        With WkFm.FldDt(WkFldNm - 1)
            If .FldType = 3 Then
                'もとの画像名
                TextWk = RTrim(.FontName)
            End If
        End With

        'ダイアログ設定
        With frmString
            SettingBoxOn(WkFm.FldDt(FldNm - 1), FileName)

            ' Preset to cancel so that closing the window without a button counts as a cancel.
            .SelNm = WorkSelCancel
            .ValueChangeF = False
            .ShowDialog()

            ' The text window is ended after the dialog closes and the flag is written back to 1,
            ' so it reads as before the call.
            If IT.TextWdwUseF = 1 Then
                .TextWdwEnd()
                IT.TextWdwUseF = 1
            End If
            ResetPath()

            'フォームの位置を記録
            If .WindowState = FormWindowState.Normal Then
                ' Slot 3 holds this dialog's position; a minimised or maximised window is not
                ' recorded.
                IT.FormPosX(3) = .Left
                IT.FormPosY(3) = .Top
            End If

            If .SelNm = WorkSelCancel Then
                'キャンセル
                FmSetting = -1

            ElseIf .SelNm = WorkSelDelete Then
                'フィールド削除
                FmSetting = .SelNm

                'フィールドタイプチェック
                With WkFm.FldDt(WkFldNm - 1)
                    If .FldType = 3 Then
                        'イメージ削除
                        res = SelectImageDel()
                        If res < 0 Then
                            FmSetting = -1
                        ElseIf res = 1 Then
                            DeleteImageFile(TextWk)
                            DeleteImageFile(.FontName)
                        End If
                    End If
                End With  'フィールドタイプチェック

            Else
                '適用
                FmSetting = .SelNm

                ' On apply the dialog values are checked and then copied into the field.
                With WkFm.FldDt(WkFldNm - 1)
                    '非表示で数量エラー回避
                    ReMoveFldPos(WkFldNm)

                    '適用中にデータチェック
                    'これが無いと先に適用したことになり変数エラーチェックの結果がおかしくなる
                    If .FldType <> 2 Then
                        ' An image field with no file name fails here and returns -1, so FmFldRgst
                        ' rolls back the whole edit.
                        If .FldType = 3 Then
                            Tmp = RTrim(.FontName)
                            If Tmp = "" Then
                                FmSetting = -1
                                Exit Function
                            End If
                        End If
                    End If

                    '画面を初期設定に戻しておく
                    GetFmFld()
                    If RtrimNull(WkPRSN.PrDt(WkFldNm - 1)) = "" Then
                        ' A blank sample is stored as one space, matching GetFmFld's rule for
                        ' empty text.
                        WkPRSN.PrDt(WkFldNm - 1) = " "
                    End If
                    GetRealPrDt(WkFm, WkPRSN)

                End With
            End If
        End With
        Exit Function

LabelError:
        Resume Next
    End Function

    ''' <summary>
    ''' Returns -1 on cancel, 0 to keep the image file and 1 to delete it too, from SubMenu's
    ''' 1-based answer.
    ''' </summary>
    Private Function SelectImageDel() As Short
        Dim i As Short
        Dim msg(2 - 1) As String

        msg(0) = "ラベルからこのフィールドを削除するが画像ﾌｧｲﾙは残す"
        msg(1) = "画像ファイルも(イメージギャラリから)削除する"
        i = frmSelect.SubMenu("削除の方法を選択してください", 0, 2, msg, DataGridViewContentAlignment.MiddleCenter)
        If i < 0 Then
            SelectImageDel = -1
        Else
            SelectImageDel = i - 1
        End If
    End Function

    ''' <summary>
    ''' A blank name or the error placeholder image is never deleted. On Error Resume Next makes a
    ''' missing file a silent no-op.
    ''' </summary>
    Private Sub DeleteImageFile(ByRef FileName As String)
        Dim ImgPath As String
        On Error Resume Next

        'ファイルを消す
        ImgPath = RTrim(FileName)
        If ImgPath = "" Or ImgPath = "ImageErr.jpg" Then
        Else
            ' FileName is relative to the image gallery folder ImageFilePath.
            Kill(ImageFilePath & ImgPath)
        End If
    End Sub

    ''' <summary>
    ''' Called on dialog control changes. FstDspF is set while SettingBoxOn fills controls, so
    ''' half-filled values are not read back.
    ''' </summary>
    Public Sub FldPreview()
        If FstDspF = True Then Exit Sub

        'プレビュー
        GetFmFld()
        GetRealPrDt(WkFm, WkPRSN)
        frmMain.LabelPreView()
        ' The edited field is outlined on the redrawn label.
        FldFrameOn(frmMain.picLabel, WkFldNm, FldFrmColor)
        ' Tells the dialog that the shown values differ from what it opened with.
        frmString.ValueChangeF = True
    End Sub


    ''' <summary>
    ''' Copies frmString's controls into WkFm.FldDt and WkPRSN for field WkFldNm. FmSetting calls it
    ''' on apply and FldPreview calls it on each change.
    ''' </summary>
    Private Sub GetFmFld()
        Dim TextWk As String
        Dim frm As frmString = frmString
        Dim tp As Short
        Dim Tmp As String

        '入力値からフォームの変数にデータを戻す
        With WkFm.FldDt(WkFldNm - 1)
            Select Case .FldType
                Case 2, 3
                    'ライン、画像
                Case Else
                    TextWk = RTrim(frm.txtString.Text)
                    ' Empty text becomes one space, so the sample is never empty.
                    If TextWk = "" Then TextWk = " "

                    If frm.chkVar.Checked = False Then
                        WkPRSN.VarType_Renamed(WkFldNm - 1) = 0
                        WkPRSN.PrDt(WkFldNm - 1) = TextWk
                        ' Blank text has become one space, whose RTrim is empty, so this returns
                        ' before the attribute and type settings below are read.
                        If RTrim(TextWk) = "" Then Exit Sub
                        tp = 0
                    Else
                        ' With the variable box ticked, only variable types 1 and 4 take the typed
                        ' text; other types keep their sample data.
                        tp = WkPRSN.VarType_Renamed(WkFldNm - 1)
                        Select Case tp
                            Case 1
                                WkPRSN.PrDt(WkFldNm - 1) = TextWk
                            Case 4
                                WkPRSN.PrDt(WkFldNm - 1) = TextWk
                        End Select
                    End If
            End Select
        End With

        '共通項目
        With WkFm.FldDt(WkFldNm - 1)
            .Atrbt = frm.cboAtrbt.SelectedIndex
            If frm.chkNoPrint.Checked = True Then
                ' No-print is stored as an offset of 10: attribute index 2 with no-print gives 12,
                ' and SettingBoxOn splits it back with Mod 10.
                .Atrbt = .Atrbt + 10
            End If

            'フィールド毎の部分
            If .FldType = 0 Then
                ''文字
                .Pos = frm.cboStrPos.SelectedIndex
                ' Position 0 has no fixed length, so FldLen is cleared instead of read.
                If .Pos = 0 Then
                    .FldLen = 0
                Else
                    .FldLen = CDbl(Val(frm.txtStrLen.Text))
                End If
                ' The up-down shows mm with one decimal; 1.5 is stored as 15 tenths.
                .LfWidth = frm.udLfWidth.Value * 10

                .FontName = LeftAsc(frm.cboFontName.Text, 30)
                If frm.chkVtFont.Checked = True Then
                    ' Vertical text uses the "@"-prefixed font name. The prefix is added once, and
                    ' LeftAsc keeps the stored name within 30.
                    If VB.Left(WkFm.FldDt(WkFldNm - 1).FontName, 1) <> "@" Then
                        .FontName = LeftAsc("@" & WkFm.FldDt(WkFldNm - 1).FontName, 30)
                    End If
                End If
                GetFontStyle(.FontBold, .FontItalic)
                .FontSize = CDbl(Val(frm.cboFontSize.Text))
                .FontWdRatio = GetFontWdRatio()
                .FontPitch = frm.udFontPitch.Value * 10
                .Rot = frm.cboFontRot.SelectedIndex
                .FontForeColor = frm.cdlColor.Color.ToArgb
                If frm.chkFontST.Checked = True Then
                    .FontStrikethrough = True
                Else
                    .FontStrikethrough = False
                End If
                If frm.chkFontUL.Checked = True Then
                    .FontUnderline = True
                Else
                    .FontUnderline = False
                End If
            ElseIf .FldType = 1 Then
                ''バーコード
                .Pos = 0
                .FldLen = 0

                .BcType = frm.cboBcName.SelectedIndex + 1
                ' The sixth list entry, index 5, gives 6, but QR is stored as 12.
                If .BcType = 6 Then .BcType = 12   'QRは定数が6じゃない
                .Element = CDbl(frm.cboBarWidth.Text)
                .Rot = frm.cboBcRot.SelectedIndex
                .FontForeColor = frm.cdlColor.Color.ToArgb
                .BarColor = frm.cdlColor.Color.ToArgb

                '高さ指定がない場合
                If .BcType = 12 Then
                    ' For QR, the height and ratio combos hold model (1-based) and error level
                    ' instead of sizes.
                    .QrModel = frm.cboBarHeight.SelectedIndex + 1
                    .QrLevel = frm.cboBarRatio.SelectedIndex
                Else
                    .BarHeight = CDbl(frm.cboBarHeight.Text)

                    'W.bar比率
                    If .BcType = 1 Or .BcType = 4 Or .BcType = 3 Then
                        .BlackRatio = CInt(Val(frm.cboBarRatio.Text))
                    Else
                        .BarRatio = CDbl(frm.cboBarRatio.Text)
                    End If

                    'font
                    If frm.chkBcOcr.Checked = True Then
                        ' A ticked box stores 0 and an unticked box 1, for both Message and
                        ' CheckChar.
                        .Message = 0
                    Else
                        .Message = 1
                    End If

                    'ﾁｪｯｸ文字
                    If frm.chkBcCd.Checked = True Then
                        .CheckChar = 0
                    Else
                        .CheckChar = 1
                    End If
                    .CharWidth = CDbl(Val(frm.udOcrWidth.Text))
                    .CharHeight = CDbl(Val(frm.udOcrHeight.Text))
                    .CheckPattern = frm.cboCdType.SelectedIndex
                    ' The text of the selected list item is stored.
                    Tmp = RTrim(frm.cboStartChar.Items.Item(frm.cboStartChar.SelectedIndex))
                    .StartChar = Tmp
                    Tmp = RTrim(frm.cboStopChar.Items.Item(frm.cboStopChar.SelectedIndex))
                    .StopChar = Tmp
                End If
            ElseIf .FldType = 2 Then
                .FontForeColor = frm.cdlColor.Color.ToArgb
                .LineType = frm.cboLineType.SelectedIndex
                .ImgWidth = frm.udLineX2.Value * 10
                .ImgHeight = frm.udLineY2.Value * 10
                .LineWidth = frm.udLineWidth2.Value * 10
            ElseIf .FldType = 3 Then
                .Rot = frm.cboImageRot.SelectedIndex
                .ImgWidth = frm.udImageX2.Value * 10
                .ImgHeight = frm.udImageY2.Value * 10
                ' The keep-ratio box is stored in LineType, 1 meaning ratio kept; SettingBoxOn
                ' reads it back the same way.
                If frm.chkKpRatio.Checked = True Then
                    '比率保存の場合は初期の枠線はあり
                    .LineType = 1
                Else
                    .LineType = 0
                End If
            End If
        End With  'フォームの値をデータに保存
    End Sub

    ''' <summary>
    ''' GetShortPathNameA writes a null-terminated short path into the 260-character buffer; the
    ''' text before the first null is returned.
    ''' </summary>
    Public Function GetShortPath(ByVal PathName As String) As String
        Dim lpszShortPath As String
        lpszShortPath = New String(" "c, 260)
        GetShortPathNameA(PathName, lpszShortPath, Len(lpszShortPath))
        GetShortPath = Left(lpszShortPath, InStr(lpszShortPath, vbNullChar) - 1)
    End Function

    ''' <summary>
    ''' FileNameS is a full source path. The image is copied into the gallery under a name the user
    ''' may change, then bound to the current field. Returns -1 if the rename prompt is cancelled,
    ''' else 0.
    ''' </summary>
    Public Function SetImageFile(ByRef FileNameS As String) As Short
        Dim msg() As String
        Dim Item() As String
        Dim res As Short
        Dim ImageFileName As String = ""
        Dim ImageFilePathFullName As String = ""

        On Error Resume Next
        'イメージ登録
        GetPathFile(FileNameS, ImageFilePathFullName, ImageFileName)

        'ファイルが存在するか調べる
        ReDim msg(0)
        ReDim Item(0)
        ' Short, lowercased paths are compared so that a file already in the gallery folder is
        ' used in place without copying.
        If StrConv(GetShortPath(ImageFilePathFullName), VbStrConv.Lowercase) = StrConv(GetShortPath(mdlDvPr.ImageFilePath), VbStrConv.Lowercase) Then
        Else
            ' Repeats until the name is free, so each rename is checked again.
            Do While Dir(mdlDvPr.ImageFilePath & ImageFileName, FileAttribute.Normal) <> ""
                'ファイル名を変更
                msg(0) = ImageFileName
                Item(0) = ImageFileName & Space(10)
                res = frmDIN.DataInX(1, msg, Item, "[ｲﾒｰｼﾞｷﾞｬﾗﾘｰ]内に同名のファイルがあります。" & vbCrLf & "ファイル名を変更してください。", "[ｲﾒｰｼﾞｷﾞｬﾗﾘｰ]自動登録", 0, 0)
                If res < 0 Then
                    SetImageFile = -1
                    Exit Function
                Else
                    ' Item(0) is padded with 10 spaces for editing, so the answer is trimmed.
                    ImageFileName = RTrim(Item(0))
                End If
            Loop

            'イメージをファイルコピー
            FileCopy(FileNameS, mdlDvPr.ImageFilePath & ImageFileName)
        End If

        With WkFm.FldDt(WkFldNm - 1)
            .FontName = LeftAsc(ImageFileName, 30)
            Dim WkImgWidth, WkImgHeight As Short
            ' The sizes are kept from before the preview so the dialog is only updated where the
            ' field had no size yet.
            WkImgWidth = .ImgWidth
            WkImgHeight = .ImgHeight

            'イメージ反映
            FldPreview()
            frmString.lblImageName.Text = .FontName

            If WkImgWidth = 0 Then
                ' The stored tenths are shown in mm, so 250 shows as 25.0.
                frmString.udImageX2.Value = .ImgWidth / 10
            End If
            If WkImgHeight = 0 Then
                frmString.udImageY2.Value = .ImgHeight / 10
            End If
        End With
        SetImageFile = 0
    End Function

    ''' <summary>
    ''' Loads field DP and text dt into frmString. FstDspF stays True throughout so control events
    ''' do not trigger FldPreview.
    ''' </summary>
    Private Sub SettingBoxOn(ByRef DP As DrvPrStrct, ByRef dt As String)
        Dim BcpSel As Short
        Dim Fp As Boolean

        If DP.FldType = 0 Then
            Fp = True
        Else
            Fp = False
        End If
        FstDspF = True
        '属性
        Dim Cnt As Integer
        With frmString
            'ダイアログ作成
            'すでに最初のデフォルト設定値は設定されている
            .FormSet(DP.FldType, WkFldNm)

            '==============================================
            'フィールド毎の部分
            '文字
            .txtString.Text = dt

            '変数
            If WkPRSN.VarType_Renamed(WkFldNm - 1) > 0 Then
                .chkVar.CheckState = CheckState.Checked
                .cmdVar.Enabled = True
            Else
                .chkVar.CheckState = CheckState.Unchecked
                .cmdVar.Enabled = False
            End If

            Cnt = .cboAtrbt.Items.Count
            ' Mod 10 removes the no-print offset: 12 selects index 2 and the next line ticks
            ' no-print.
            .cboAtrbt.SelectedIndex = IsMin(.cboAtrbt.Items.Count - 1, DP.Atrbt Mod 10)  '非印刷の場合２０まで
            .chkNoPrint.Checked = (DP.Atrbt >= 10)

            If DP.FldType = 0 Then
                ''文字
                SetStrPosLen(.cboStrPos, DP.Pos, .txtStrLen, DP.FldLen)
                .udLfWidth.Text = Conv01String(DP.LfWidth)
                SetFontName(.cboFontName, DP.FontName)
                SetFontSize(.cboFontSize, DP.FontSize)
                SetFontWdRatio(.cboFontWdRatio, DP.FontWdRatio)
                .udFontPitch.Text = Conv01String(DP.FontPitch)
                SetFontStyle(.cboFontStyle, DP.FontBold, DP.FontItalic)
                SetFontRot(.cboFontRot, DP.Rot)
                .cdlColor.Color = Color.FromArgb(DP.FontForeColor)
                .picColBoxHead.BackColor = .cdlColor.Color

                If DP.FontStrikethrough = True Then
                    .chkFontST.CheckState = CheckState.Checked
                Else
                    .chkFontST.CheckState = CheckState.Unchecked
                End If
                If DP.FontUnderline = True Then
                    .chkFontUL.CheckState = CheckState.Checked
                Else
                    .chkFontUL.CheckState = CheckState.Unchecked
                End If
            ElseIf DP.FldType = 1 Then
                ''バーコード
                If DP.BcType = 12 Then
                    ' QR, stored as 12, is the last list entry; BcpSel -1 tells SetBcQr to use the
                    ' QR layout, otherwise it gets the type code.
                    .cboBcName.SelectedIndex = .cboBcName.Items.Count - 1
                    BcpSel = -1
                Else
                    .cboBcName.SelectedIndex = DP.BcType - 1
                    BcpSel = DP.BcType
                End If
                SetBcWidth(.cboBarWidth, DP.Element)
                SetFontRot(.cboBcRot, DP.Rot)
                .cdlColor.Color = Color.FromArgb(DP.BarColor)
                .picColBoxHeadBC.BackColor = .cdlColor.Color

                SetBcQr(BcpSel)

            ElseIf DP.FldType = 2 Then
                '罫線
                .udLineX2.Text = Conv01String(DP.ImgWidth)
                .udLineY2.Text = Conv01String(DP.ImgHeight)
                .udLineWidth2.Text = Conv01String(DP.LineWidth)
                .cboLineType.SelectedIndex = DP.LineType
                .cdlColor.Color = Color.FromArgb(DP.FontForeColor)
                .picColBoxHead2.BackColor = .cdlColor.Color
            ElseIf DP.FldType = 3 Then
                '画像
                .lblImageName.Text = DP.FontName
                SetFontRot(.cboImageRot, DP.Rot)

                If DP.LineType = 0 Then
                    .chkKpRatio.Checked = False
                    KeepImgRatio = 0.0!
                Else
                    'チェックをON
                    .chkKpRatio.Checked = True
                    ' Height over width, both in tenths: 300 and 200 give 1.5. A zero width (a new
                    ' image) gives zero, which means no ratio is kept.
                    If DP.ImgWidth = 0 Then KeepImgRatio = 0.0! Else KeepImgRatio = DP.ImgHeight / DP.ImgWidth 'コントロールでは/100
                End If

                ' Without this flag, setting one size would change the other through the kept
                ' ratio.
                NoImgRatioF = True   '連動を避けるため
                .udImageX2.Text = Conv01String(DP.ImgWidth)
                .udImageY2.Text = Conv01String(DP.ImgHeight)
                NoImgRatioF = False
            End If
        End With
        FstDspF = False
    End Sub

    ''' <summary>
    ''' Turns tenths into one-decimal text: 15 gives "1.5".
    ''' </summary>
    Private Function Conv01String(ByRef Num As Short) As String
        Conv01String = VB.Format(Num / 10, "0.0")
    End Function

    Private Function Conv05String(ByRef Num As Short) As String
        ' Rounds tenths to the nearest multiple of 5 before formatting: 17 gives (17+2)\5*5 = 15,
        ' so "1.5"; 18 gives 20, so "2.0".
        Conv05String = VB.Format(((CShort(Num + 0.001) + 2) \ 5 * 5) / 10, "0.0")
    End Function


End Module
