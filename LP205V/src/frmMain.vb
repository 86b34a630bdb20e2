' Starts the main window once: it stores the font and color settings, checks the login result,
' shows a splash, and then runs StartPrcs. StartPrcs reads the command-line argument to choose the
' data to open, restores the window state, and either shows that data or goes to sample selection.
' Control runs from Load into StartPrcs. A login result of -1, a negative StartPrcs result, or an
' error ends the application through AllEndPrcs, and each error handler first reports a tag
' through ErrTrapPrcs.
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    'Public Var

    'メッセージテキスト

    'Private Var

    Public Sub SetFont(ByVal FT As BaseLib205.FontStrct)

        ' Only stores the structure in a shared field; no control is redrawn here.
        Font205 = FT

    End Sub

    '色情報を設定する
    Public Sub SetColor(ByVal CS As BaseLib205.ColorStrct)

        Color205 = CS

    End Sub

    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The static flag is set before any work, so a second Load event, even one raised during
        ' startup, returns at once.
        Static AppLoadF As Boolean
        Dim LoginReturn As Short

        On Error GoTo ErrorHandler

        If AppLoadF Then Exit Sub
        AppLoadF = True

        Me.KeyPreview = True

        '変数初期化
        InitialVarSet()
        '数値項目初期化
        PRSN.Initialize()

        'タイトルバー、メニューバーの高さと、フレームの幅を取得
        GetWinSize(WinTitleHeight, WinMenuHeight, WinFrameWidth)

        '表示できるフォームの最大幅を取得
        MaxFormWidth = CShort(System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Width)
        '表示できるフォームの最大高さを取得
        MaxFormHeight = CShort(System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Height)

        'USERの処理
        LoginReturn = frmUsr.UserCheckPrcs(TssLabelQ)
        ' A result of -1 ends with code 1, 1 marks demo mode and 0 normal mode. Any other value
        ' leaves DemoF as it was.
        Select Case LoginReturn
            Case -1
                Call AllEndPrcs(1)
                Exit Sub
            Case 1
                DemoF = True
                ' This must happen before SplashOn, because the splash receives Version, for
                ' example "... Demo".
                Version = Version & " Demo"
            Case 0
                DemoF = False
        End Select

        frmSplash.SplashOn(ProgramName, ProgramFile, Version, Provider, 0)
        ' A negative return ends the application with code 0. StartPrcs turns the splash off on
        ' its own failure paths.
        If StartPrcs() < 0 Then
            AllEndPrcs(0)
            Exit Sub
        End If

        Exit Sub

ErrorHandler:
        Call ErrTrapPrcs("fM.Load")
        Call AllEndPrcs(0)
    End Sub

    ''' <summary>
    ''' Returns 0 when startup completes and -1 when MainPrcs fails or the argument points outside
    ''' DataPath. The splash is closed on each of those paths.
    ''' </summary>
    Private Function StartPrcs() As Short
        Dim FmNm As String                     '起動フォームネーム
        Dim MsgStr As String                    'メッセージデータ

        Dim ReturnCode As Short                 'Functionの戻り値用
        Dim LineCntr As Short

        Dim FmFileNm As String 'フォームデータファイル名
        Dim PrFileNm As String 'プリントデータファイル名

        On Error GoTo ErrorHandler

        'レジュームの必要な初期化を行います。
        'グローバル変数の初期化などもここで行います。
        If MainPrcs(Me) < 0 Then
            frmSplash.SplashOff()
            StartPrcs = -1
            Exit Function
        End If

        '引数処理
        FmNm = RTrim(Command())
        ' With no argument, the last-used name comes from IT: PrdtNm when FmDataType is 0,
        ' otherwise FmDataName.
        If FmNm = "" Then   '引数が無い時
            If FmDataType = 0 Then
                PrdtRegNm = IT.PrdtNm

            Else
                RegName = IT.FmDataName
            End If

        Else    '引数指定が有る時

            ' Removes one double quote at each end, so a quoted path with spaces becomes the bare
            ' path. The value is not empty here, so Asc has a character to read.
            If Asc(Microsoft.VisualBasic.Left(FmNm, 1)) = Asc(Chr(34)) Then     'Asc(Chr(34)) = "
                FmNm = Microsoft.VisualBasic.Mid(FmNm, 2)
            End If
            If Asc(Microsoft.VisualBasic.Right(FmNm, 1)) = Asc(Chr(34)) Then
                FmNm = Microsoft.VisualBasic.Left(FmNm, Len(FmNm) - 1)
            End If

            If FmDataType = 0 Then
                LineCntr = 0
                ReturnCode = IdSrch(FMID, Fmbfr, FmNm, 0, PrdtRegNm, LineCntr)

                ' IdSrch returning 1 means FmNm was not found, so the default product name is used
                ' instead.
                If ReturnCode = 1 Then  '該当単語が見つからない時
                    PrdtRegNm = IT.PrdtNm
                End If

            Else

                RegName = FmNm

                'フルパス名を分割
                FmFileNm = ""
                PrFileNm = ""
                ' Splits RegName into a folder and a file part. A folder part that differs from
                ' DataPath, ignoring case, is refused.
                Call GetPathFile(RegName, FmFileNm, PrFileNm)
                'フォルダ名がある場合
                If FmFileNm <> "" Then
                    '設定されているデータフォルダと違う場合
                    If StrConv(FmFileNm, vbLowerCase) <> StrConv(DataPath, vbLowerCase) Then
                        MsgStr = "設定してあるデータフォルダ以外にあるデータから" & vbCrLf & "起動することはできません。"
                        MsgBox(MsgStr)
                        frmSplash.SplashOff()
                        StartPrcs = -1
                        Exit Function
                    End If
                End If

                'ディレクトリ名とファイルネームを分ける
                RegName = ClearPrimName(PrFileNm)
            End If

        End If

        frmSplash.SplashOff()

        With Me
            'ウィンドウステートを前回終了時の通り設定
            .Visible = False
            ' Only Maximized is restored. Minimized or any other saved state opens Normal, and the
            ' form stays hidden until Show.
            If IT.Wstat = System.Windows.Forms.FormWindowState.Maximized Then
                .WindowState = CShort(IT.Wstat)
            Else
                .WindowState = System.Windows.Forms.FormWindowState.Normal
            End If

            '各種、初期化
            .FormInit(False, True, 1)
            '変更フラグクリア
            FmChangeF = False
            .FlagClear()

            '言語データを設定
            .FormSet(1)

            Call .PrqOn(0, 0, IT.AllPrintQ)
            Call .PrOfstOn(IT)

            'レジューム用Undoを初期化
            UndoFM(0)

            'レジューム起動データの時
            ReturnCode = FmDtDspSet(PrdtRegNm, FmFile, PrFile, FMDV, FMID, Fmbfr, PRSN, RegName)
            .FormSet(-2)

            ' When FmDtDspSet returns nonzero, the preview scrollbars are hidden. In direct mode
            ' the sample name is also cleared, which sends control into sample selection below.
            If ReturnCode Then
                If FmDataType = 1 Then     'ダイレクトモデルの時
                    'サンプル非選択
                    RegName = ""
                ElseIf FMID.regQ > 0 Then
                    .fraStat2.Visible = False
                    .picLabel.Visible = False
                End If
                .hscPrv.Visible = False
                .vscPrv.Visible = False
            End If

            ' Keeps the ratio and scroll positions as they stand after the data is displayed.
            KpRatio = .LabelRatio
            KpScrlX = .hscPrv.Value
            KpScrlY = .vscPrv.Value

            .MenuSel = 0

            ' With no name in direct mode, or no registered entries in FMID, the user must pick a
            ' sample. Otherwise WorkSelF -1 marks a selection as already made.
            If (FmDataType = 1 And RegName = "") Or (FmDataType = 0 And FMID.regQ < 1) Then
                .MenuSel = NoFmSelect()     'サンプル選択処理へジャンプ
                WorkSelPrcs()
            Else
                'サンプル選択状態を示す
                WorkSelF = -1
            End If

            Call ChangeFmPr2(FMDV, PRSN)

            .Show()
        End With

        Beep()

        StartPrcs = 0
        Exit Function

ErrorHandler:
        Call ErrTrapPrcs("StPrcs" & Err.Description)
        Call AllEndPrcs(0)
    End Function

    ''' <summary>
    ''' Public label fields declared WithEvents, so code in this class can handle their events with
    ''' Handles clauses.
    ''' </summary>
    Public WithEvents lblPsize As System.Windows.Forms.Label
    Public WithEvents lblPsizeT As System.Windows.Forms.Label
    Public WithEvents lblGrpName As System.Windows.Forms.Label
    Public WithEvents lblGrpNameT As System.Windows.Forms.Label
    Public WithEvents lblFldQ As System.Windows.Forms.Label
    Public WithEvents lblFldQT As System.Windows.Forms.Label
    Public WithEvents lblSize As System.Windows.Forms.Label
    Public WithEvents lblSizeT As System.Windows.Forms.Label
    Public WithEvents lblLblName As System.Windows.Forms.Label
    Public WithEvents lblLblNameT As System.Windows.Forms.Label
    Public WithEvents lblLayOut As System.Windows.Forms.Label
    Public WithEvents lblLayOutT As System.Windows.Forms.Label
    Public WithEvents lblDrctT As System.Windows.Forms.Label
    Public WithEvents lblDrct As System.Windows.Forms.Label
End Class
