''' <summary>
''' Lets the user copy the program's data files between the data folder and another folder, in
''' either direction. SelectCopy asks through two menu dialogs for the direction (1 store, 2
''' restore) and the data kind (1 print data, 2 other settings, 3 all), and returns both by
''' reference. AllFileCopy takes those two codes, asks for the other folder, asks the user to
''' confirm, and copies the matching files with Scripting.FileSystemObject, adding an images
''' subfolder for kinds 1 and 3. Both return 0 on success and -1 when the user cancels; AllFileCopy
''' also returns -1 when copying fails.
''' </summary>
Module mdlSub
    Public Const SetNameQ As Short = 3
    Public Const SetAllPrQNm As Short = 0
    Public Const SetXofNm As Short = 1
    Public Const SetYofNm As Short = 2

    Public Function SelectCopy(ByRef CopyType As Short, ByRef DataType As Short) As Short
        Dim RetCode As Short
        Dim TtlMDS(1) As String
        Dim itemNm(2) As String

        TtlMDS(0) = "登録データの保管(例:HD→CD)"
        TtlMDS(1) = "保管データの復帰(例:CD→HD)"

        itemNm(0) = FmDispName & " (印字内容データ)"
        itemNm(1) = "その他 (初期設定・外部変数名等)"
        itemNm(2) = "全データ(" & FmDispName & "･その他)"

        '複写の方向(保管or復帰?)入力ダイアログ
        RetCode = frmSelect.SubMenu("複写の種類(方向)を選択してください。", 1, 2, TtlMDS, DataGridViewContentAlignment.MiddleCenter)
        ' A result below 1 means the menu was cancelled; CopyType is written only when a choice is
        ' made.
        If RetCode < 1 Then
            SelectCopy = -1
            Exit Function
        Else
            CopyType = RetCode
        End If

        'データタイプ選択ダイアログ
        RetCode = frmSelect.SubMenu("複写するデータを選択してください。", 1, 3, itemNm, DataGridViewContentAlignment.MiddleCenter)
        ' If the second menu is cancelled, the function returns -1 but CopyType already holds the
        ' first choice, while DataType keeps its old value.
        If RetCode < 1 Then
            SelectCopy = -1
            Exit Function
        End If
        DataType = RetCode
        SelectCopy = 0

    End Function

    Public Function AllFileCopy(ByRef CopyType As Short, ByRef DataType As Short) As Short

        'FileSystemObjectによるファイルコピー

        Dim SearchPath As String = ""
        Dim ToDriv As String = ""
        Dim itemNm(2) As String
        Dim fO As Object
        Dim FrDriv As String
        Dim SearchKey As String = ""
        Dim ReadKind As Short
        Dim TtlMSG(1) As String    'メニュー補助行
        Dim xMsg As String = ""    'メッセージ
        Dim RetCode As Short

        itemNm(0) = FmDispName & " (印字内容データ)"
        itemNm(1) = "その他 (初期設定・外部変数名等)"
        itemNm(2) = "全データ(" & FmDispName & "･その他)"

        '-- ファイルシステムオブジェクト作成 -------
        fO = CreateObject("Scripting.FileSystemObject")

        '検索キーを設定(通常はファイル名)
        Select Case DataType
            ' The file pattern for kind 1 depends on FmDataType: "*.lpv" when it is 1, otherwise
            ' "*" followed by PrPrim.
            Case 1
                If FmDataType = 1 Then
                    SearchKey = "*.lpv"
                Else
                    SearchKey = "*" & PrPrim
                End If
                ReadKind = 2
            Case 2
                SearchKey = "*.lp"
                ReadKind = 2
            Case 3
                SearchKey = "*.*"
                ReadKind = 2
        End Select

        '-- データの所在いじり -----
        SearchPath = DataPath
        ' Set before every early exit below, so cancelling a folder dialog or the confirmation, or
        ' reaching ErrTrap, returns -1.
        AllFileCopy = -1

        ' When restoring (CopyType 2), the user picks the source folder and DataPath becomes the
        ' destination; when storing (CopyType 1), DataPath is the source and the user picks the
        ' destination.
        If CopyType = 2 Then
            '-- 複写元(保管場所)をユーザーに求める --
            ToDriv = SearchPath        'search をtodrivに流し込む(すぐ下があるから)
            xMsg = "複写データのあるフォルダ(ドライブ)を指定してください。"
            FrDriv = ""
            RetCode = GetDirName2(frmINI, "データの複写", xMsg, FrDriv, 0)
            If RetCode <> 0 Then
                Exit Function
            End If

            SearchPath = FrDriv
        End If

        '-- 複写先(保管場所)をユーザーに求める --
        If CopyType = 1 Then
            FrDriv = SearchPath
            xMsg = "複写先のフォルダ(ドライブ)を指定してください。"
            ToDriv = ""
            RetCode = GetDirName2(frmINI, "データの複写", xMsg, ToDriv, 0)
            If RetCode <> 0 Then
                Exit Function
            End If
        Else
            FrDriv = SearchPath
        End If

        '---- データのコピー元(FrDriv)及びコピー先(ToDriv)確定 ----

        If CopyType = 1 Then
            ' DataType 1 to 3 selects itemNm(0) to itemNm(2) for the confirmation text.
            xMsg = "( " & itemNm(DataType - 1) & " を " & ToDriv & " へ )"
        Else
            xMsg = "( " & FrDriv & " の " & itemNm(DataType - 1) & " をシステムへ )"
        End If

        '機能説明(と処理開始の確認)
        xMsg = "データの複写を開始します。" & vbCrLf & xMsg
        TtlMSG(0) = "Ｏ  Ｋ"
        TtlMSG(1) = "中  止"
        ' Copying goes ahead only when the dialog returns 1, the first button.
        If frmMSG.Msg205(2, TtlMSG, xMsg, "データの複写", frmMain, 0, 0) <> 1 Then
            Exit Function
        End If

        '---- データの複写(コピー) ----

        frmMSG.MsgOn("データの複写中....", "データの複写")
        ' The trailing backslash is added so that the pattern and the images folder can be joined
        ' straight onto the path.
        If Right(FrDriv, 1) <> "\" Then FrDriv = FrDriv & "\"
        If Right(ToDriv, 1) <> "\" Then ToDriv = ToDriv & "\"

        On Error GoTo ErrTrap
        ' FileSystemObject.CopyFile with a wildcard copies every matching file into the
        ' destination folder and, by default, overwrites files that already exist there.
        fO.copyfile(FrDriv & SearchKey, ToDriv)

        '-- 印字内容データがイメージデータ付きならば、そのデータも移行する --
        If DataType = 1 Or DataType = 3 Then
            FrDriv = FrDriv & "images\"
            ' Dir with vbDirectory returns a non-empty string only when the source images folder
            ' exists, so the image copy is skipped when there is no such folder.
            If (Dir(FrDriv, vbDirectory) <> "") Then
                SearchKey = "*.*"
                ToDriv = ToDriv & "images\"
                ' MkDir fails when the images folder already exists, so errors are ignored for
                ' that one call. From the next line on they go back to ErrTrap, which removes
                ' the progress message.
                On Error Resume Next
                MkDir(ToDriv)
                On Error GoTo ErrTrap
                fO.copyfile(FrDriv & SearchKey, ToDriv)
            End If
        End If

        frmMSG.MsgOff()
        xMsg = "データの複写が完了しました。"
        frmMSG.MsgOK(xMsg, "データの複写", frmMain, 0, 0)
        fO = Nothing

        AllFileCopy = 0
        Exit Function

' Reached on any copy error; the progress message is removed before the error is shown, and the
' function still returns -1.
ErrTrap:
        frmMSG.MsgOff()
        BaseLib205.ErrDisp("データの複写", Err.Description)
        fO = Nothing
        Exit Function

    End Function

End Module
