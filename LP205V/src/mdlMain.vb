' Drives the label printing program's main workflow: startup, data folder and file naming, printer
' choice, label loading and saving, and three printing modes (single, queued reservations, and
' rows read from a text file). MainPrcs must run first. It resolves DataPath, derives the data
' file names from it, loads and then overrides the settings in IT, and sets MaxFldQ before
' reservation record sizes and label files are used. SnglPrint, RsvPrint and FilePrint all funnel
' into SheetPrint. SheetPrint chooses multi-label, one-sheet-at-a-time or batch output and
' advances serial numbers through NextSn, either directly or through the RoPrNextPrcs delegate,
' which reads the Now* snapshot fields. Module-level state such as IT, FMDV, PRSN, FlPr, WorkSelF
' and the reservation arrays is shared by these routines and by the forms they call.
Imports System.IO
Imports BaseLib205
Imports DataGrid205
Imports FlatCombo

Module mdlMain

    Public Provider, ProgramName, ProgramFile, VersionNm, Version As String

    ''' <summary>
    ''' Two parallel constant sets, suffixed FC and DL, hold the provider text, program name, file
    ''' stem and version. InitialVarSet copies only the DL set into the public variables, and
    ''' MainPrcs uses ProgramFileDL as the data folder name under the user's documents.
    ''' </summary>
    Public Const ProviderFC As String = "Sample Works Co.  Example Town" & vbCrLf &
                            "Copyright (C) 2002-2015　All Rights Reserved"
    Public Const ProgramNameFC As String = "ラベル印刷システム"
    Public Const ProgramFileFC As String = "LP205v"
    Public Const VersionNmFC As String = "4.6.0.0"

    Public Const ProviderDL As String = "Sample Works Co.  Example Town" & vbCrLf &
                            "Copyright (C) 2002-2015　All Rights Reserved"
    Public Const ProgramNameDL As String = "プリント205"
    Public Const ProgramFileDL As String = "print205"
    Public Const VersionNmDL As String = "4.6.0.0"

    Public Const DLflag As Boolean = True

    Public DemoF As Boolean

    Public Const VtFontSetFlag As Boolean = True       '縦書き文字指定機能を追加する場合は True
    Public Const IniPrcsType As Short = 1

    ''' <summary>
    ''' Selects the storage layout. With 1, each label is kept with its print data in one .lpv file
    ''' per name; with 0, shared record files are addressed through FMID and Fmbfr. ITset forces
    ''' IT.FmDataType to 1 and then copies it here.
    ''' </summary>
    Public FmDataType As Integer

    ''' <summary>
    ''' Reset to False at the start of MainPrcs; Utility sets it True after initial settings are
    ''' registered or after a successful copy with selection 2.
    ''' </summary>
    Public SystemChangeF As Boolean      'システム設定変更されたか

    Public MainFrmActF As Boolean        'メインフォームがアクティブか
    Public ColLblBack As Integer         'ラベル背景色
    Public CsrLineColor As Color         'カーソルライン色
    Public FldCrsColor As Color          'ラベル区画線色
    Public FldFrmColor As Color          'フィールド枠線色
    Public FldFrmVarColor As Color       '可変部フィールド枠色
    Public FldFrmBgColor As Color        '背景フィールド枠色
    Public FldFrmFixColor As Color       '固定部フィールド枠色
    Public FldFrmNoPrColor As Color      '印刷なしフィールド枠色

    Public MainTitleImage As Image       'メインタイトル画像
    Public MainIcon As Icon
    Public MainIconImage As Image
    ''' <summary>
    ''' These maxima are not set in this module; ITset resets IT.FormWidth and IT.FormHeight to the
    ''' defaults when they fall outside the Min..Max range.
    ''' </summary>
    Public MaxFormWidth As Short         'フォーム幅最大値
    Public MaxFormHeight As Short        'フォーム高さ最大値
    Public Const MinFormWidth As Short = 500     'フォーム幅最小値
    Public Const MinFormHeight As Short = 367    'フォーム高さ最小値

    Public Const DftFormWidth As Short = 767    'フォーム幅デフォルト
    Public Const DftFormHeight As Short = 600   'フォーム高さデフォルト
    Public MaxLabelRatio As Single     'ラベル印字可能最大幅(1=12mm)
    Public Const MinLabelRatio As Single = 0.1F
    Public SbarHeight As Short
    ''' <summary>
    ''' The cumulative counter IT.AllPrintQ wraps: once it passes MaxPrintQ it is reduced by
    ''' MaxPrintQ, so 999,998 plus 5 sheets gives 3.
    ''' </summary>
    Public Const MaxPrintQ As Integer = 1000000  '最大印刷枚数
    Public Const MaxSheet As Short = 30000      '指定印刷数最大値

    ''' <summary>
    ''' These numbers are the values stored per field in PrSnStrct.VarType_Renamed. SheetPrint
    ''' treats 1 as a serial field and 2 as a copy field, and NextSn advances only type 1.
    ''' </summary>
    Public Const VarNmQ As Short = 4      '可変データ種別数
    Public Const VarSnNm As Short = 1     '可変データ番号[1]=連番
    Public Const VarCopyNm As Short = 2   '[2]=コピー
    Public Const VarDateNm As Short = 3   '[3]=日付
    Public Const VarNameNm As Short = 4   '[4]=外部入力変数

    ''' <summary>
    ''' Index constants for a six-item serial-number description that matches the fields of SnStrct.
    ''' </summary>
    Public Const SnItQ As Short = 6       '連番情報数
    Public Const SnStartPosNm As Short = 0  '連番情報:開始位置
    Public Const SnSpNm As Short = 1        '      桁数
    Public Const SnMinNm As Short = 2        '      初期値
    Public Const SnMaxNm As Short = 3        '      最大値
    Public Const SnStepNm As Short = 4       '      増分
    Public Const SnRepeatNm As Short = 5       '   繰り返し数

    ''' <summary>
    ''' Indexed 1 to 4 by the variable type numbers above; slot 0 is unused, and MainPrcs fills the
    ''' display labels.
    ''' </summary>
    Public VarDspMark(4) As String     '可変データ表示マーク

    Public VarDateQ As Short             '可変データ-日付

    ''' <summary>
    ''' Also 1-based: MainPrcs sizes it to VarDateQ (7) and fills slots 1 to 7 with the date format
    ''' names.
    ''' </summary>
    Public VarDateName() As String
    Public Const MaxVarNameQ As Short = 100   '可変名称データ-最大数
    Public Const VarNameLen As Short = 20     '可変名称データ-登録名
    Public Const VarNameStrLen As Short = 50  '文字列の最大桁数
    Public VarNameQ As Short                  '可変名称データ-数
    ''' <summary>
    ''' Filled by MxRead from VarNameFile in MainPrcs, and read again by Utility after the
    ''' variable-name editor runs.
    ''' </summary>
    Public VarName(,) As String              '可変名称データ-内容

    Public VarStrQ As Short                 '可変文字数
    Public VarStrName() As String
    Public VarStrDt() As String
    Public Const VarStrMark As String = "~"          '可変文字数表示マーク

    Public Const VarMark As String = "~"             '可変部
    ''' <summary>
    ''' Carries file-print state between FilePrint and DvPrConvVarData. FilePrint fills PrintData
    ''' with the current row; DvPrConvVarData picks columns from it when a field's variable data
    ''' begins with "CSV".
    ''' </summary>
    Private FlPr As FilePrStrct                 'ﾌｧｲﾙからのデータ印刷時に使用

    Public Const AdrsMark1ItNm As Short = 2
    Public Const AdrsMark2ItNm As Short = 5
    Public Const AdrsPCodeItNm As Short = 6      '郵便用
    Public MaxAdrsQ As Short = 1000              '         最大数
    Public MaxAdrsItemQ As Short = 20            '住所録 - 項目最大数
    Public AdrsItemQ As Short = 12               '       - デフォルト項目数(郵便番号～名称)
    Public MaxAdrsNameSp As Short = 50           '       -中間名称最大桁数

    Public go_picLabel As Graphics
    Public go_picSclH As Graphics
    Public go_picSclV As Graphics
    Private CommNm As Integer
    Private CommInitF As Boolean = False

    Public Const MaxRsvQ As Short = 1000         '予約印刷データ最大数
    Public RsvQ As Short                         '     - 現在数
    Public RsvChngF As Short                     '     - 更新Flag
    Public NoRsvPrFlag As Boolean                '予約印刷なし(すぐ印刷)
    ''' <summary>
    ''' Record length of the random-access reservation file, set in MainPrcs to 10 + (10 + 4 *
    ''' MaxFldQ). That is 420 bytes when MaxFldQ is 100 and 180 when it is 40.
    ''' </summary>
    Public RsvFileLen As Short

    ''' <summary>
    ''' Holds the settings read from InitFile and partly overridden by ITset. Many routines read and
    ''' write its printer, offset, counter and dialog-position fields; RegSetData and Utility write
    ''' it back to the file.
    ''' </summary>
    Public IT As mdlIni.InitStrct               '初期設定データ
    Public FMDV As mdlDvPr.FmDvStrct            'ラベルフィールドデータ
    Public FMID As mdlID.IdStrct                'ラベルファイル管理
    ''' <summary>
    ''' In-memory copy of the label ID file, read by IdRead in FmInit. GetRecnm and RsvPrint index
    ''' into it using FMID's record length.
    ''' </summary>
    Public Fmbfr() As Byte
    Private PRID As mdlID.IdStrct               '印刷データ管理
    Private PrBfr() As Byte

    ''' <summary>
    ''' RSV is used when FmDataType is 0 and RSV2 when it is 1. Both are counted by RsvQ and stored
    ''' 0-based, while the routines below number reservations from 1.
    ''' </summary>
    Public RSV() As RsvStrct         'ラベル予約印刷データ
    Private RSV2() As RsvStrct2      'コンバート用
    Public PPSZ() As mdlDvPr.PpSizeStrct    '印刷可能用紙一覧
    Public PPSZQ As Short

    Public Const AtypeF As Short = 1

    '予約データストラクチャー
    Public Structure RsvStrct
        ''' <summary>
        ''' FilePut writes these records to the fixed-length reservation file, and RsvSet sizes
        ''' FstSn to MaxFldQ. Changing these fields or MaxFldQ changes the record layout that
        ''' RsvFileLen has to match.
        ''' </summary>
        Dim PrdtNm As Short      '印刷データ番号
        Dim Sheet As Short       '印刷枚数
        Dim FstSn() As Integer   '連番開始値
        Dim dummy1 As Short      'ダミー
        Dim dummy2 As Integer    'ダミー
    End Structure

    'コンバート用
    Public Structure RsvStrct2
        ''' <summary>
        ''' Used when FmDataType is 1. A reservation is only a label file name and a sheet count,
        ''' saved as name/count pairs in a CSV file by RsvToCsv and read back by CsvToRsv.
        ''' </summary>
        Dim FmName As String      'ラベルファイル名
        Dim Sheet As Short      '印刷枚数
    End Structure

    Public BGI As BkGrndImgStrct    '背景画像ファイル名管理用ストラクチャー

    Public Structure PrSnStrct
        ''' <summary>
        ''' The five arrays are parallel and indexed by field number minus one. Initialize sizes
        ''' each to 100 entries, which covers MaxFldQ in both the 40 and 100 cases.
        ''' </summary>
        Dim PrDt() As String    '印刷データ
        Dim RealDt() As String  'PrDtを実データに編集して保存
        Dim VarType_Renamed() As Short '可変項目データ属性　1=連番 2=コピー 3=日付･時刻 4=外部変数
        Dim SnData() As SnStrct    '連番データ
        Dim VarDt() As String   '可変部初期データ
        Public Sub Initialize()
            ReDim PrDt(100 - 1)
            ReDim RealDt(100 - 1)
            ReDim VarType_Renamed(100 - 1)
            ReDim SnData(100 - 1)
            ReDim VarDt(100 - 1)
        End Sub
    End Structure

    ''' <summary>
    ''' NextSn uses SnMin, SnMax and SnStep to bound and advance the number. SnStartPos is the
    ''' 1-based character position and SnSp the digit count of the number inside the field text.
    ''' SnRepeat is how many sheets print before each advance.
    ''' </summary>
    Public Structure SnStrct
        Dim SnMin As Single   '連番最小値
        Dim SnMax As Single   '        最大値
        Dim SnStep As Single  '   増加数
        Dim SnRepeat As Short   '繰返し数
        Dim SnStartPos As Short '印字開始位置
        Dim SnSp As Short       '   桁数
    End Structure

    Public PRSN As PrSnStrct
    ''' <summary>
    ''' SheetPrint snapshots PRSN and the serial/copy flags here before multi-label printing.
    ''' RoPrNextPrcs receives only a count, a layout and the data array, so it finds the rest here.
    ''' </summary>
    Private NowPRSN As PrSnStrct       '印刷中のPRSNバックアップ
    Private NowSnF As Boolean
    Private NowCopyF As Boolean

    Public Const CopyMark As String = "*COPY"
    Public Const SnDspMark As String = " ○"

    Public Structure BkGrndImgStrct     '背景画像データ
        Dim q As Integer                     'データ数
        Dim FmFile() As String               'ラベルファイル名配列
        Dim ImgFile() As String              '背景画像ファイル名配列
        Dim NowImgFile As String
    End Structure

    'ファイル印刷時に使用するストラクチャー
    Public Structure FilePrStrct
        ''' <summary>
        ''' FilePrint copies PathName through Repeat from IT. The Now* members track the current row
        ''' and repeat pass, and PrintDataQ/PrintData hold the fields of the current row.
        ''' </summary>
        Dim PathName As String
        Dim SheetName As String
        Dim StartRowNm As Short    '印刷開始行番号
        Dim PrintRowQ As Short     '印刷行数
        Dim StPerRow As Short
        Dim Repeat As Short
        Dim PrintFlag As Short

        Dim NowPrintRow As Short
        Dim NowStPerRow As Short
        Dim NowRepeat As Short
        Dim PrintDataQ As Short
        Dim PrintData() As String  'カンマ区切り
    End Structure

    Public Structure LblGrpStrct     'ラベルグループ名テーブル
        Dim LblGrpNam() As String        'グループ名
        Dim NowLblGrpNam As String       '現在のグループ名
        Dim LblRegQ() As Short
        Dim LblGrpRegQ As Short          '登録グループ数
    End Structure
    Public LblGrp As LblGrpStrct       'ラベルグループ名テーブルデータ
    ''' <summary>
    ''' Upper limit on label registrations, stored in FMID.maxq by FmInit.
    ''' </summary>
    Private Const FmMaxRegQ As Short = 5000

    Public VarNameFile As String

    Public FmDispName As String          '「プリントデータ」「ラベルデータ」

    'フォームの位置
    Public Enum FormPos
        ''' <summary>
        ''' These values index saved dialog positions; SnglPrint reads and stores slot 1 (PrStart)
        ''' of IT.FormPosX and IT.FormPosY.
        ''' </summary>
        mainform = 0
        PrStart = 1
        FilePr = 2
        FmFld = 3
        textWdw = 4
    End Enum

    'Menuアイテム反転表示処理用
    Public WorkSelF As Short

#Region "Menu Command"
    ''' <summary>
    ''' Menu codes are grouped by thousands per menu, with items in steps of a hundred. NoFmSelect
    ''' returns these codes and Utility selects on the Msub codes.
    ''' </summary>
    Public Const Menu1 As Short = 1000
    Public Const MenuFileNm As Short = 1000
    Public Const MfilLbl As Integer = Menu1 + 100      'プリントデータ名称選択
    Public Const MfilNew As Integer = Menu1 + 200      '新規登録
    Public Const MfilPrCrct As Integer = Menu1 + 300
    Public Const MfilSave As Integer = Menu1 + 400      '名前を付けて保存
    Public Const MfilNewSave As Integer = Menu1 + 500
    Public Const MfilDfChange As Integer = Menu1 + 600      'データ保存先の変更
    Public Const MfilEnd As Integer = Menu1 + 800      '終了

    Public Const Menu2 As Short = 2000
    Public Const MenuPrNm As Short = 2000
    Public Const MprSngl As Integer = Menu2 + 100      '単独印刷
    Public Const MprRsv As Integer = Menu2 + 200      '予約印刷
    Public Const MprFile As Integer = Menu2 + 300      'ファイルデータの印刷
    Public Const MprPrRsv As Integer = Menu2 + 500      '印刷予約状態表示
    Public Const MprPrSet As Integer = Menu2 + 700      'プリンタ設定用ダイアログボックス

    Public Const Menu3 As Short = 3000
    Public Const MenuSubNm As Short = 3000
    Public Const MsubInit As Integer = Menu3 + 100      '初期設定実行
    Public Const MsubVarName As Integer = Menu3 + 200      '可変名称
    Public Const MsubAddress As Integer = Menu3 + 300      'アドレス帳
    Public Const MsubCopy As Integer = Menu3 + 400      'データのコピー

    Public Const Menu4 As Short = 4000
    Public Const MenuHlpNm As Short = 4000
    Public Const MhlpMain As Integer = Menu4 + 100      'ヘルプ
    Public Const MhlpVer As Integer = Menu4 + 300      'バージョン情報

    Public Const MenuReStart As Short = -100
#End Region
    Public Const WorkSelLblStat As Short = 19
    Public Const WorkSelSet As Short = 20                 '初期設定中
    '共通メニュー選択値
    Public WorkSelCancel As Short        '取り消し
    Public WorkSelPrint As Short         '印刷する
    Public WorkSelRsvPr As Short         '予約印刷する
    Public WorkSelPrRsv As Short         '印刷予約状況表示
    Public WorkSelNewLbl As Short        'ラベル新規登録
    Public WorkSelLblSave As Short
    Public WorkSelCrct As Short          '編集する
    Public WorkSelLblRgst As Short
    Public WorkSelSnglPrint As Short     '単独印刷
    Public WorkSelPrStart As Short       '印刷開始
    Public WorkSelPrCancel As Short
    Public WorkSelPrStop As Short        '印刷中止
    Public WorkSelFormat As Short
    Public WorkSelDelete As Short
    Public WorkSelFmSave As Short
    Public WorkSelEnd As Short

    'データファイル関連
    Public Const prim As String = ".lp"                   'ラベルデータファイル拡張子
    ''' <summary>
    ''' FmFileNamSet sets both to the label group extension, e.g. ".L01" for group 1.
    ''' </summary>
    Public FmPrim As String
    Public PrPrim As String
    Public Const FmPrimV As String = ".lpv"

    ''' <summary>
    ''' Ends in a separator because FileNamSet and FmFileNamSet build file names by plain
    ''' concatenation onto DataPath.
    ''' </summary>
    Public Const DfltDataPath As String = "Data\"
    Public RootDataPath As String
    Public DataPath As String
    Public DataPathFile As String
    Private Const DataPathFileX As String = "DP.lp"

    Public RsvFile As String          '印刷予約ファイル
    Public PrIdFile As String          '印刷データのファイルIDファイル
    Public PrFile As String         '印刷データ
    Public InitFile As String         '初期設定データファイル
    Public FmFile As String         'ラベルデータファイル
    Public FmIdFile As String         'ラベルIDファイル
    Public FmGrpNamFile As String         'ラベルグループ名ファイル
    Public HelpFile As String         'ヘルプファイル
    Public BkGrndFile As String   '背景画像管理ファイル
    ''' <summary>
    ''' Name stems that FileNamSet and FmFileNamSet join with DataPath, an optional "F" marker and
    ''' an extension.
    ''' </summary>
    Private Const FtypeHd As String = "F"
    Private Const FmFileHd As String = "FM"
    Private Const PrFileHd As String = "PR"
    Private Const FmIdFileHd As String = "FMID"
    Private Const PrIdFileHd As String = "PRID"
    Private Const RsvFileHd As String = "RSV"
    Private Const RsvFileHd2 As String = "RSV2"
    Private Const HelpFileX As String = "LpMain.chm"
    Private Const HelpFileDLX As String = "print205Main.chm"
    Public Const SubHelpFile As String = ""
    Private Const InitFileHd As String = "INIT"
    Public Const InitFileName As String = "初期設定データ"
    Private Const FmGrpNamFileHd As String = "GRPNAME"  'ラベルデータグループ管理ファイル
    Private Const VarNameFileHd As String = "VarName"
    Private Const BkGrndFileHd As String = "BkGrnd"
    Public Const ImageFldr As String = "images\"

    Public FmFldExF As Boolean
    Public FmChangeF As Boolean

    ''' <summary>
    ''' Selects the DL constant set and turns off reservation printing, so FmInit leaves the queue
    ''' empty. It also points HelpFile at the help file beside the executable.
    ''' </summary>
    Public Sub InitialVarSet()
        MainTitleImage = My.Resources.MainTitle3
        MainIcon = My.Resources.MainIcon3
        MainIconImage = My.Resources.MainIcon3image

        Provider = ProviderDL
        ProgramName = ProgramNameDL
        ProgramFile = ProgramFileDL
        VersionNm = VersionNmDL

        NoRsvPrFlag = True          '印刷予約なし
        FmDispName = "プリントデータ"          '「プリントデータ」「ラベルデータ」
        HelpFile = LinkPathFile(My.Application.Info.DirectoryPath, HelpFileDLX)

        Version = " Ver. " & VersionNm
    End Sub

    ''' <summary>
    ''' Startup sequence; returns 0 when ready, or -1 when the user declines to create initial
    ''' settings or any step raises an error, which is shown in a message. The order matters:
    ''' DataPath must be set before FileNamSet builds names from it. IT must be read and passed
    ''' through ITset before MaxFldQ, RsvFileLen and the label file names are derived. FmInit runs
    ''' last because it depends on those names and on the storage type.
    ''' </summary>
    Public Function MainPrcs(ByRef f As Form) As Short

        FmSnSetF = True
        Dim rtn As Short
        Dim pDir, fName As String
        Dim sdt As PrSnStrct
        sdt.Initialize()
        Dim Er As String = ""

        On Error GoTo SYSERR
        SystemChangeF = False
        ' Makes the executable's folder current so relative paths resolve there; DataPathWrite and
        ' FilePrint do the same.
        ChDrive(Left(My.Application.Info.DirectoryPath, 1))
        ChDir(My.Application.Info.DirectoryPath)

        pDir = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        fName = ProgramFileDL
        ' The data root is "205\" plus the program file stem under the user's documents folder.
        ' DP.lp in that root records the chosen data folder, which GetDataPath reads or creates.
        RootDataPath = LinkPathFile(pDir, "205\" & fName)
        DataPathFile = LinkPathFile(RootDataPath, DataPathFileX)
        Call GetDataPath()                                          'DataPathが返ってくる
        ' Both the data folder and its images subfolder are created when missing; DrvPrInit below
        ' is given the images folder path.
        If Directory.Exists(DataPath) = False Then
            Directory.CreateDirectory(DataPath)
        End If

        If Directory.Exists(DataPath & ImageFldr) = False Then
            Directory.CreateDirectory(DataPath & ImageFldr)
        End If

        FileNamSet()
        IT.Initialize()
        ' A nonzero InitRead result means the settings file could not be used. If the user agrees,
        ' InitDefault fills IT with defaults instead; otherwise startup ends with -1.
        rtn = InitRead(InitFile, IT)
        If rtn Then
            If MsgBox("初期設定データを新規に作成します。", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                MainPrcs = -1
                Exit Function
            End If
            InitDefault(IT)             '初期設定データにデフォルト値を設定
        End If
        ITset()
        InitialControlSet(IT.FormColorType)   'コントロール属性設定
        ' ITset has just set FmFldExF, so the field count is 100 for the extended layout and 40
        ' otherwise.
        If FmFldExF Then                      'フィールド数設定
            MaxFldQ = 100
        Else
            MaxFldQ = 40
        End If
        rtn = DrvPrInit(IT.PRsimF, IT.PrType, IT.UnderPosF, 0, ColLblBack, True, DataPath & ImageFldr, IT.ImgDpiOfst, IT.ImgIntplt)      '標準設定呼出し
        If SetNowPrName(IT.PrinterName) <> 0 Then
        End If
        ' Depends on MaxFldQ because each reservation record holds one Integer first serial per
        ' field.
        RsvFileLen = 10 + (10 + 4 * MaxFldQ)

        VarDspMark(1) = "連番"
        VarDspMark(2) = "ｺﾋﾟｰ"
        VarDspMark(3) = "日付"
        VarDspMark(4) = "外部"

        VarDateQ = 7        '可変日付データタイプ数
        ReDim VarDateName(VarDateQ)
        VarDateName(1) = "日付(西暦6桁)"
        VarDateName(2) = "日付(西暦8桁)"
        VarDateName(3) = "日付(平成6桁)"
        VarDateName(4) = "日付(oo/oo/oo)"
        VarDateName(5) = "日付(oooo/oo/oo)"
        VarDateName(6) = "日付(oooo年oo月oo日)"
        VarDateName(7) = "日付(平成oo年oo月oo日)"

        rtn = MxRead(VarNameFile, 0, VarNameQ, VarName)  '可変名称データ
        frmString.Close()
        Call SetFldRegComboBox()           '登録ラベル名選択用ComboBoxを設定する
        Call BkGrndImgRead()               'BkGrndFileの再構成
        Call FmInit()

        ' The returned value is used by PpSizeSet as the last valid index of PPSZ.
        PPSZQ = InitPaperSize(PPSZ)

        frmLabelStat2.cboStSize.Items.Clear()
        MainPrcs = 0
        Exit Function
SYSERR:
        rtn = MsgBox(Err.Description, MsgBoxStyle.Exclamation, ProgramName)       'エラーメッセージ表示
        MainPrcs = -1
    End Function

    ''' <summary>
    ''' Fills the combo box with paper size names only when it is empty, then selects the first
    ''' entry; errors are ignored. The loop runs from 0 to PPSZQ inclusive, treating PPSZQ as the
    ''' last index.
    ''' </summary>
    Public Sub PpSizeSet(ByRef c As ComboBox)

        On Error Resume Next

        With c
            If .Items.Count = 0 Then
                For i As Short = 0 To PPSZQ
                    .Items.Add(PPSZ(i).Name)
                Next
                .SelectedIndex = 0
            End If
        End With

    End Sub

#Region "プリンタ"
    ''' <summary>
    ''' Shows the printer list with the configured printer preselected by its 1-based position, or
    ''' -1 when it is not found; when no printer is configured, the current one is used. Returns the
    ''' chosen name, or "" when SubMenu returns 0 or less.
    ''' </summary>
    Private Function PrinterSelect(ByVal argPrinterName As String) As String
        On Error Resume Next
        Dim PrinterName() As String = Nothing
        Dim num, x As Short
        Dim pName As String
        Dim rtn, i As Short

        num = mdlDvPr.GetPrinterName(PrinterName)          'プリンタリストを作成する
        pName = RtrimNull(argPrinterName)
        If pName = "" Then
            pName = mdlDvPr.GetNowPrinter()
        End If
        x = -1
        For i = 1 To num
            If PrinterName(i - 1) = pName Then         '既設定プリンタとあった項目を探す
                x = i
            End If
        Next
        rtn = frmSelect.SubMenu("印刷に使用するプリンタを選択してください。", x, num, PrinterName,
                                System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)       'プリンタ選択メニュー
        If rtn > 0 Then
            Return (PrinterName(rtn - 1))
        End If
        Return ("")
    End Function

    ''' <summary>
    ''' Shows the printer dialog on pdcPrinter. Returns 1 when a different printer was chosen, 0
    ''' when the same one was confirmed, and -1 on cancel or error. In both OK cases IT.PrinterName
    ''' takes the dialog's printer name.
    ''' </summary>
    Public Function PrinterSetCDL() As Short
        Dim mainFrm As frmMain
        Dim rtn As Short
        Dim ans As Short = 0
        rtn = 0
        mainFrm = frmMain
        Dim intNowPrinterCopies As Integer
        Dim blnNowPrinterDefaultPageSettingsLandscape As Boolean
        Dim ppsSaved As Printing.PaperSize
        Dim strNowPrinterName As String
        Dim msgstr As String

        Try
            With frmMain.cdlSETPrint
                .AllowPrintToFile = False
                .AllowSelection = False
                .AllowSomePages = False
                .UseEXDialog = False

                .Document = pdcPrinter

                'キャンセル時に設定が戻されるので、現在の設定を退避しておく
                strNowPrinterName = .Document.PrinterSettings.PrinterName
                intNowPrinterCopies = .Document.PrinterSettings.Copies
                blnNowPrinterDefaultPageSettingsLandscape = .Document.DefaultPageSettings.Landscape
                ppsSaved = .Document.DefaultPageSettings.PaperSize

                If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    If strNowPrinterName <> .Document.PrinterSettings.PrinterName Then  'プリンタが変更された
                        IT.PrinterName = .Document.PrinterSettings.PrinterName
                        rtn = 1
                    Else
                        IT.PrinterName = .Document.PrinterSettings.PrinterName
                    End If

                    ' ans collects the changes as bit values: 1 for paper size, 2 for orientation,
                    ' 4 for copies. For example, paper plus copies gives 5. Any nonzero value
                    ' shows the notice that each label's own settings take precedence.
                    If ppsSaved.ToString <> .Document.DefaultPageSettings.PaperSize.ToString Then
                        ans = 1
                    End If
                    If blnNowPrinterDefaultPageSettingsLandscape <> .Document.DefaultPageSettings.Landscape Then
                        ans += 2
                    End If
                    If intNowPrinterCopies <> .Document.PrinterSettings.Copies Then
                        ans += 4
                    End If
                    pdcPrinter = .Document
                    If ans > 0 Then
                        msgstr = "ここで設定した[用紙ｻｲｽﾞ][印刷の向き][印刷部数]等は無視され" & vbCrLf &
                               "各" & FmDispName & "の設定内容が優先されます。"
                        Beep()
                        MsgBox(msgstr)
                    End If
                Else
                    rtn = -1
                End If
            End With

        Catch ex As Exception
            Call MsgBox("プリンタの設定に失敗しました。" & vbCrLf &
                        "(" & ex.Message & ")")
            rtn = -1
        End Try

        Return rtn

    End Function
#End Region

    ''' <summary>
    ''' Reads the data folder from DataPathFile when FileCheck reports 0. If the file is missing or
    ''' reading raises an error, it falls back to "Data\" under RootDataPath and writes that back,
    ''' so the next start finds it.
    ''' </summary>
    Private Sub GetDataPath()
        Dim aPath As String = ""
        Dim Dnum As Integer = 0

        On Error GoTo SetNewDataPath
        If FileCheck(DataPathFile) = 0 Then
            Dnum = FreeFile()
            FileOpen(Dnum, DataPathFile, OpenMode.Input)
            Input(Dnum, aPath)
            FileClose(Dnum)
            DataPath = AddAppPath(aPath)
            Exit Sub
        End If
SetNewDataPath:
        ' Dnum is nonzero only if the file was opened before the error, so only then is there a
        ' file to close.
        If Dnum <> 0 Then FileClose(Dnum)
        DataPath = LinkPathFile(RootDataPath, DfltDataPath)
        DataPathWrite()
    End Sub

    ''' <summary>
    ''' Saves DataPath with WriteLine, which writes the string in quotes so that Input in
    ''' GetDataPath reads it back as one field. Errors are ignored.
    ''' </summary>
    Public Sub DataPathWrite()
        On Error Resume Next
        ChDrive(Left(My.Application.Info.DirectoryPath, 1))
        ChDir(My.Application.Info.DirectoryPath)
        Dim Dnum = FreeFile()
        FileOpen(Dnum, DataPathFile, OpenMode.Output)
        WriteLine(Dnum, DataPath)
        FileClose(Dnum)
    End Sub

    ''' <summary>
    ''' Lets the user pick a new data folder. Returns 0 after switching DataPath and saving it, -1
    ''' when the folder is unchanged or an error occurs, and otherwise the dialog's own nonzero
    ''' result.
    ''' </summary>
    Public Function ChangeDataPath() As Short
        Dim rtn As Short
        Dim d = DataPath

        On Error GoTo ERQuit

        rtn = GetDirName2(frmMain, "フォルダー指定", "データ用フォルダ(ドライブ)を指定してください。", d, 1)
        If rtn = 0 Then
            ' The chosen path is normalized the same way as stored paths before comparison, so the
            ' current folder written differently still counts as unchanged.
            d = SetPathMark(d)
            d = AddAppPath(d)
            If DataPath = d Then      '変更なし
                rtn = -1
            Else
                DataPath = d
                DataPathWrite()
            End If
        End If
        Return rtn
ERQuit:
        Return (-1)
    End Function

    Public Sub SaveMsgOn()
        frmMSG.MsgOn("保存しました。", "")
        Call WaitSub(0.5)
        frmMSG.MsgOff()
    End Sub

    ''' <summary>
    ''' Asks for a name and sets FM.FmNam. With FmDataType 1 it writes the label and print data
    ''' together. Returns -1 on cancel. PrDtMainSet then runs on FMDV whether or not a name was
    ''' given.
    ''' </summary>
    Public Function FmNewSave(ByRef RegName As String, ByRef FM As mdlDvPr.FmDvStrct, ByRef PRSN As PrSnStrct) As Integer
        Dim rtn As Integer
        rtn = GetFmFileNameForSave(RegName)                '登録名を聞く
        If rtn < 0 Then
            FmNewSave = -1
        Else
            FM.FmNam = RTrim(RegName)

            If FmDataType = 1 Then                        ' FMdataの書き込み
                FmNewSave = FmAllWrite(DataPath, FmPrimV, RegName, FM, PRSN)    '印刷データも書き込む
            End If
        End If

        Call PrDtMainSet(FMDV, RegName, PRSN)
    End Function

    ''' <summary>
    ''' Opens a file dialog in DataPath and loops until one outcome is reached. It returns 0 with
    ''' RegName set to an existing label name, or 1 when a new label should be registered (RegName
    ''' is the typed name, or "" after a cancel). It returns -1 when cancelled while the current
    ''' label file still exists, or when FileCheck returns -1. Declining any question opens the
    ''' dialog again.
    ''' </summary>
    Public Function GetFmFileName(ByRef RegName As String) As Short
        Dim cdlFL As New OpenFileDialog
        Dim rtn As Short
        Dim pDir, fName, msg1, msg2, msg3 As String
        Dim spName As String
        pDir = ""
        fName = ""
        Dim ttl As String = FmDispName & "の選択"
        msg1 = "設定してあるデータ用フォルダ以外からデータを選択できません。" & vbCrLf &
                "この" & FmDispName & "を使用するには、先に［データ用フォルダの変更]でフォルダを変更するか、" & vbCrLf &
                "この" & FmDispName & "をデータ用フォルダにコピーしてから、選択してください。"
        msg2 = "設定してあるデータ用フォルダ以外からデータを選択できません。" & vbCrLf &
                    "この" & FmDispName & "を使用するには、［データ用フォルダ]を変更する必要があります。" & vbCrLf &
                    "[データ用フォルダ]を変更しますか？"
        msg3 = "この名称の" & FmDispName & "はありません。" & vbCrLf &
                            "新規登録しますか？"
        spName = FmDispName & "名の桁数は半角30桁(全角15桁)以内の必要があります。"

        Dim mssg As String = "使用中の" & FmDispName & "(" & RegName & ")がありません。" & vbCrLf &
                             "新規登録しますか？"

        With cdlFL
            Do
                .Title = ttl
                .Filter = FmDispName & "|*.lpv"
                .InitialDirectory = DataPath
                .CheckFileExists = False
                .RestoreDirectory = True
                .AddExtension = False
                .FileName = ""
                Call .ShowDialog()
                Call GetPathFile(.FileName, pDir, fName)
                ' After a cancel, the offer to register comes up only when the current RegName has
                ' no .lpv file in DataPath.
                If RTrim(fName) = "" Then                'キャンセルのとき
                    If Dir(LinkPathFile(DataPath, RegName & FmPrimV)) = "" Then
                        If MsgBox(mssg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, ttl) = MsgBoxResult.Yes Then
                            rtn = 1
                            RegName = ""
                            Exit Do
                        End If
                    Else
                        Return -1
                    End If
                Else
                    pDir = AddAppPath(pDir)
                    ' Answering Yes adopts the other folder as DataPath for this session without
                    ' calling DataPathWrite. Answering No leaves pDir different, so the next test
                    ' fails and the dialog opens again.
                    If pDir <> DataPath Then            'データフォルダが異なる
                        If MsgBox(msg2, MsgBoxStyle.YesNo + MsgBoxStyle.Question, ttl) = MsgBoxResult.Yes Then
                            DataPath = pDir
                        End If
                    End If
                    If pDir = DataPath Then
                        ' Names are kept without extension and limited to a LenAsc length of 30; a
                        ' longer name shows a message and the loop repeats.
                        fName = ClearPrimName(fName)
                        If LenAsc(fName) > 30 Then
                            MsgBox(spName, MsgBoxStyle.OkOnly, ttl)
                        Else
                            ' FileCheck result: 0 means an existing file was picked and is
                            ' returned; 1 means not found, so registering that name is offered; -1
                            ' ends with failure.
                            Select Case FileCheck(.FileName)
                                Case -1
                                    Return -1
                                Case 1
                                    If MsgBox(msg3, MsgBoxStyle.YesNo + MsgBoxStyle.Question, ttl) = MsgBoxResult.Yes Then
                                        rtn = 1
                                        RegName = fName
                                        Exit Do
                                    End If
                                Case 0
                                    RegName = fName
                                    Return (0)
                            End Select
                        End If
                    End If
                End If
            Loop
        End With
        Return (rtn)
    End Function

    ''' <summary>新規登録時　データ保存ファイル名取得</summary>
    Private Function GetFmFileNameForSave(ByRef RegName As String) As Short
        ' Save counterpart of GetFmFileName. Returns 0 with RegName set to the extension-free name
        ' when the file is inside DataPath and its LenAsc length is at most 30, and -1 on cancel.
        ' A folder outside DataPath or a long name shows a message and reopens the dialog.
        Dim dlgRslt As System.Windows.Forms.DialogResult = Nothing
        Dim rtn As Short = Nothing
        Dim cdlFL As New SaveFileDialog
        Dim pDir, fName, msg1, msg2, spname As String
        pDir = ""
        fName = ""

        msg1 = "設定してあるデータ用フォルダ以外にデータを保存できません。"
        msg2 = "同じ名称の" & FmDispName & "があります。" & vbCrLf & "上書きしますか？"
        spname = "ラベル名の桁数は半角30桁(全角15桁)以内の必要があります。"

        With cdlFL
            Do
                .Title = "名前を付けて" & FmDispName & "を保存"
                .Filter = FmDispName & "|*.lpv"
                .InitialDirectory = DataPath
                .CheckFileExists = False
                .RestoreDirectory = True
                .AddExtension = False
                .FileName = RegName          '既読込ファイル名初期表示
                dlgRslt = .ShowDialog
                If dlgRslt = System.Windows.Forms.DialogResult.OK Then
                    Call GetPathFile(.FileName, pDir, fName)
                    pDir = AddAppPath(pDir)
                    If pDir = DataPath Then
                        fName = ClearPrimName(fName)
                        If LenAsc(fName) > 30 Then
                            MsgBox(spname, MsgBoxStyle.OkOnly, "名前を付けて" & FmDispName & "を保存")
                            Continue Do
                        End If
                        RegName = fName
                        Return (0)
                    Else
                        MsgBox(msg1, MsgBoxStyle.Exclamation, "名前を付けて" & FmDispName & "を保存")
                    End If
                Else
                    Return (-1)
                End If
            Loop
        End With

    End Function

    ''' <summary>
    ''' Offers the actions available when no label data exists and maps the choice to a menu code.
    ''' With FmDataType 1, q is 4 and the menu reads new, settings, select, end. Otherwise q is 3,
    ''' mnu(3) is overwritten with the end item, and label selection is not offered.
    ''' </summary>
    Public Function NoFmSelect() As Short
        Dim rtn As Short
        Dim mnu() As String
        Dim q As Integer = 3
        If FmDataType = 1 Then
            q += 1
        End If
        ReDim mnu(q)
        mnu(1) = "新規登録"
        mnu(2) = "設定変更"
        mnu(3) = "ラベル選択"
        mnu(q) = "作業終了"
        rtn = frmMSG.Msg205(q, mnu, "ラベルデータがありません。" & vbCrLf & "ラベルデータを登録してください。", "ラベル印刷", frmMain, 0, 0)
        Select Case rtn
            Case 1
                NoFmSelect = MfilNew
            Case 2
                NoFmSelect = MsubInit
            ' Case q is tested before Case 3, so when q is 3, picking item 3 returns MfilEnd
            ' rather than MfilLbl.
            Case q
                NoFmSelect = MfilEnd
            Case 3
                NoFmSelect = MfilLbl
        End Select
    End Function

    ''' <summary>
    ''' Returns 1, 0 or -1 for Yes, No and Cancel.
    ''' </summary>
    Public Function SelectLblSave() As Short
        Select Case MsgBox("変更済みラベルデータを保存しますか？", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question)
            Case MsgBoxResult.Yes
                SelectLblSave = 1
            Case MsgBoxResult.No
                SelectLblSave = 0
            Case MsgBoxResult.Cancel
                SelectLblSave = -1
        End Select
    End Function

    ''' <summary>
    ''' Builds a menu from the available kinds of printing and returns a fixed code: 1 for single, 2
    ''' for reservation, 3 for file printing. The reservation item is preselected when reservations
    ''' exist, and the menu opens below the main form's tool bar.
    ''' </summary>
    Public Function SelectPr(ByRef RsvQ As Short, ByRef FilePrF As Short) As Short
        Dim mnu(3) As String
        Dim rtn, sel As Short
        Dim q As Short = 1
        sel = 1
        mnu(0) = "単独印刷"
        If RsvQ > 0 Then
            q += 1
            mnu(q - 1) = "予約印刷"
            sel = q
        End If
        If FilePrF > 0 Then
            q += 1
            mnu(q - 1) = "ﾌｧｲﾙ印刷"
        End If
        Dim x, y As Integer
        With frmMain
            x = .Left + WinFrameWidth + .picTool.Left
            y = .Top + WinMenuHeight + WinTitleHeight + .picTool.Top + .picTool.Height
        End With
        sel = frmSelect.SubMenuPos("印刷の種類を選択してください。", sel, q, mnu, x, y)
        ' Without reservations the file item sits in position 2, so it is remapped to 3. For
        ' example, RsvQ 0 and FilePrF 1 give a single/file menu, and choice 2 becomes 3.
        If sel = 2 And RsvQ = 0 Then
            sel = 3
        End If
        rtn = sel
        Return rtn
    End Function

    ''' <summary>
    ''' With FmDataType 1, writes label and print data into the label's own file. Otherwise it finds
    ''' the record number for registration RegNm through FMID/Fmbfr, writes the form record, and
    ''' writes the print data at the same record only if that succeeded.
    ''' </summary>
    Public Function FmDtSave(ByRef RegNam As String, ByRef PRSN As PrSnStrct, ByRef RegNm As Short) As Short
        Dim rtn As Short
        If FmDataType = 1 Then
            rtn = FmAllWrite(DataPath, FmPrimV, RegNam, FMDV, PRSN)
            FmDtSave = rtn
        Else
            Dim recNm As Short = GetRecnm(FMID, Fmbfr, RegNm)
            rtn = FmDvWrite(FmFile, recNm, FMDV)
            If rtn = 0 Then
                rtn = PrdtWrite(PrFile, recNm, FMDV, RegNam, PRSN)
            End If
            FmDtSave = rtn
        End If
    End Function

    ''' <summary>
    ''' Loads a label into FM and PRSN and refreshes the main display with PrDtMainSet. Returns 0 on
    ''' success and a negative value on failure. For FmDataType 0, an out-of-range RegNmX falls back
    ''' to registration 1, and RegNmX is updated to the number actually loaded.
    ''' </summary>
    Public Function FmDtDspSet(ByRef RegNmX As Short, ByRef FmFile As String, ByRef PrFile As String, ByRef FM As mdlDvPr.FmDvStrct, ByRef FMID As mdlID.IdStrct, ByRef Fmbfr() As Byte, ByRef PRSN As PrSnStrct, ByRef RegNam As String) As Short
        Dim rtn, recNm, regQ, nm As Short
        If FmDataType = 1 Then
            rtn = FmAllRead(DataPath, FmPrimV, RegNam, FM, PRSN)
            If rtn < 0 Then
                Return rtn
            End If
        Else
            regQ = FMID.regQ
            If regQ < 1 Then
                Return -1
            End If
            nm = RegNmX
            If nm < 1 Or nm > regQ Then
                nm = 1
            End If
            recNm = GetRecnm(FMID, Fmbfr, nm)
            rtn = FmDvRead(FmFile, recNm, FM)
            If rtn < 0 Then
                Return -1
            End If
            rtn = GetPrDt(nm, PrFile, FM, RegNam, PRSN, FMID, Fmbfr)
            If rtn < 0 Then
                Return -1
            End If
            RegNmX = nm
        End If
        PrDtMainSet(FM, RegNam, PRSN)
        Return 0
    End Function

    Private Function PrDtDspSet(ByRef RegNmX As Short, ByRef FmFile As String, ByRef PrFile As String, ByRef FM As mdlDvPr.FmDvStrct, ByRef FmRegQ As Short, ByRef PRID As mdlID.IdStrct, ByRef PrBfr() As Byte, ByRef PRSN As PrSnStrct, ByRef RegNam As String) As Short
        Debugger.Break()
    End Function

    ''' <summary>
    ''' Prints the current label on demand after frmPrStart confirms the sheet count and, for
    ''' multi-label sheets, the start position. The Static variables keep the last accepted values
    ''' for the next call. The dialog position is stored in IT even after a cancel. Returns -1 only
    ''' when SheetPrint fails.
    ''' </summary>
    Public Function SnglPrint(ByRef FM As mdlDvPr.FmDvStrct, ByRef PRSN As PrSnStrct, ByRef SnFlag As Boolean) As Short
        Static lastPos As Short
        Static lastSheet As Short
        Dim posX, posY As Integer
        Dim multiF As Short
        If FM.LblXq > 1 Or FM.LblYq > 1 Then
            multiF = 1
        Else
            multiF = 0
        End If
        Dim lblQ, rtn, sheet As Short
        ' Remembered values are reused only while in range: sheets 1 to MaxSheet, and a position
        ' from 1 to LblXq*LblYq on multi-label sheets only. Otherwise each starts at 1.
        If lastSheet > 0 And lastSheet <= MaxSheet Then
            sheet = lastSheet
        Else
            sheet = 1
        End If
        lblQ = FM.LblXq * FM.LblYq
        Dim pos As Short
        If multiF = 1 And (lastPos > 0 And lastPos <= lblQ) Then
            pos = lastPos
        Else
            pos = 1
        End If
        posX = IT.FormPosX(1)
        posY = IT.FormPosY(1)
        rtn = frmPrStart.PrStart(sheet, MaxSheet, multiF, pos, lblQ, posX, posY)
        If rtn = 0 Then
            lastSheet = sheet
            lastPos = pos
            rtn = SheetPrint(FM, PRSN, sheet, 0, SnFlag, pos)
            frmMain.FormSet(1)
            If rtn < 0 Then
                SnglPrint = -1
            Else
                SnglPrint = 0
            End If
        Else
            SnglPrint = 0
        End If
        IT.FormPosX(1) = posX
        IT.FormPosY(1) = posY
    End Function

    ''' <summary>
    ''' Shows the reservation list repeatedly. Choice 1 prints from the selected entry to the end,
    ''' choice 2 deletes the selected entry, and -1 or 0 closes the list. Returns -2 if the list was
    ''' closed before anything printed, the close code if something had printed, and 0 once the
    ''' queue is empty.
    ''' </summary>
    Public Function RsvPrint(ByRef RsvQ As Short, ByRef Rsv() As RsvStrct, ByRef FM As mdlDvPr.FmDvStrct, ByRef FMID As mdlID.IdStrct, ByRef Fmbfr() As Byte) As Short
        Dim rtn, wRtn As Short
        Dim snF As Boolean
        Dim lst(,) As String
        Dim regQ, n As Short
        Dim idLen As Integer
        Dim hdTtl() As String
        Dim hdWd() As Short
        Dim prF As Boolean
        Dim prdtNm As Short
        Dim sdt As PrSnStrct
        Dim regName As String
        Dim strtNm As Short

        If RsvQ < 1 Then
            Return -2
        End If
        sdt.Initialize()
        regName = ""
        regQ = FMID.regQ
        ReDim lst(1, MaxRsvQ - 1)
        ReDim hdWd(1)
        ReDim hdTtl(1)
        hdWd(0) = FMID.NamLen
        hdWd(1) = 5
        hdTtl(0) = "        ラベル登録名          "
        hdTtl(1) = " 印刷数 "
        idLen = FMID.IdLen
        prF = False
        Do
            Dim cnt, sel, sheet, strtF As Short
            For n = 1 To RsvQ
                If FmDataType = 1 Then
                    lst(0, n - 1) = RSV2(n - 1).FmName
                    lst(1, n - 1) = CStr(RSV2(n - 1).Sheet)
                Else
                    prdtNm = Rsv(n - 1).PrdtNm
                    ' For FmDataType 0 the name comes from the ID buffer. Record PrdtNm starts at
                    ' byte idLen*(PrdtNm-1)+1 and is NamLen bytes long; record 3 with IdLen 32
                    ' starts at byte 65.
                    lst(0, n - 1) = ConvToUnicode(MidByte(Fmbfr, idLen * (prdtNm - 1) + 1, FMID.NamLen))
                    lst(1, n - 1) = CStr(Rsv(n - 1).Sheet)
                End If
            Next
            strtNm = 1
            sel = ListRsv("予約印刷", strtNm, lst, RsvQ, MaxRsvQ, 2, hdWd, hdTtl, -1)
            Select Case sel
                Case -1, 0
                    If Not prF Then
                        Return -2
                    End If
                    Return sel
                Case 1
                    prF = True
                    cnt = 0
                    For n = strtNm To RsvQ
                        If FmDataType = 1 Then
                            regName = lst(0, n - 1)
                            rtn = FmDtDspSet(rtn, FmFile, PrFile, FM, FMID, Fmbfr, sdt, regName)
                            sheet = RSV2(n - 1).Sheet
                        Else
                            rtn = FmDtDspSet(Rsv(n - 1).PrdtNm, FmFile, PrFile, FM, FMID, Fmbfr, sdt, regName)
                            sheet = Rsv(n - 1).Sheet
                        End If
                        If rtn = 0 Then
                            ' The first job prints without asking. Later jobs pass IT.RsvStrtF,
                            ' which makes SheetPrint ask before each job when nonzero.
                            If n = strtNm Then
                                strtF = 0
                            Else
                                strtF = IT.RsvStrtF
                            End If
                            rtn = SheetPrint(FM, sdt, sheet, strtF, snF, 1)
                            ' When a job used serial numbers, its advanced values are saved back
                            ' so the next print continues from them. The main display is refreshed
                            ' only for the last queue entry.
                            If snF Then
                                If FmDataType = 1 Then
                                    wRtn = FmAllWrite(DataPath, FmPrimV, regName, FM, sdt)
                                Else
                                    PutPrDt(Rsv(n - 1).PrdtNm, PrFile, FM, regName, sdt, FMID, Fmbfr, 1, 0)
                                End If
                                If n = RsvQ Then
                                    PrDtMainSet(FM, regName, sdt)
                                End If
                            End If
                            ' Stops the run at the first job that printed nothing, was refused at
                            ' the start prompt, or failed to save its advanced serials, as does a
                            ' job whose label could not be read (Else below).
                            If rtn < 1 Or wRtn < 0 Then
                                Exit For
                            End If
                            cnt += 1
                        Else
                            Exit For
                        End If
                    Next
                    frmMain.FormSet(1)
                    ' The cnt jobs printed in order from strtNm are removed by deleting at strtNm
                    ' cnt times, because each deletion shifts the next entry into that slot. For
                    ' example, strtNm 2 and cnt 3 remove entries 2, 3 and 4.
                    For n = strtNm To strtNm + cnt - 1
                        If FmDataType = 1 Then
                            Rsvdel2(strtNm, RsvQ, RSV2)
                        Else
                            Rsvdel(strtNm, RsvQ, Rsv)
                        End If
                    Next
                    frmMain.WorkMsg(0)
                Case 2
                    If FmDataType = 1 Then
                        Rsvdel2(strtNm, RsvQ, RSV2)
                    Else
                        Rsvdel(strtNm, RsvQ, Rsv)
                    End If
            End Select
            ' The loop ends only when the queue is empty or the list is closed. The completion
            ' message appears only when the last pass printed.
            If RsvQ < 1 Then
                If sel <> 1 Then
                    Exit Do
                End If
                frmMSG.MsgOK("予約印刷が終了しました。", "予約印刷", frmMain, 0, 0)
                Exit Do
            End If
        Loop
        Return 0
    End Function

    ''' <summary>
    ''' Prints rows of a comma-separated text file. Each row's fields go into FlPr, label fields
    ''' reach them through DvPrConvVarData, and StPerRow sheets are printed per row. The whole range
    ''' is printed Repeat times. Returns -2 when the start dialog is cancelled, 0 on success, and -1
    ''' when the file ran short (with a message) or printing failed.
    ''' </summary>
    Public Function FilePrint(ByRef FM As mdlDvPr.FmDvStrct, ByRef PRSN As PrSnStrct, ByRef SnFlag As Boolean) As Short
        Static lastPos As Short
        Dim endF As Short
        Dim fNum As IO.StreamReader
        Dim lineDt As String
        Dim multiF As Short
        If FM.LblXq > 1 Or FM.LblYq > 1 Then
            multiF = 1
        Else
            multiF = 0
        End If
        Dim lblQ As Short = FM.LblXq * FM.LblYq
        Dim rtn, sheet, pos As Short
        If multiF = 1 And (lastPos > 0 And lastPos <= lblQ) Then
            pos = lastPos
        Else
            pos = 1
        End If
        rtn = frmFilePr.PrStart(multiF, pos, lblQ)
        If rtn <> 0 Then
            FilePrint = -2
        Else
            lastPos = pos
            FlPr.PathName = IT.FilePrPathName
            FlPr.SheetName = IT.FilePrSheetName
            FlPr.StartRowNm = IT.FilePrStartRowNm
            FlPr.PrintRowQ = IT.FilePrPrintRowQ
            FlPr.StPerRow = IT.FilePrStPerRow
            FlPr.Repeat = IT.FilePrRepeat
            FlPr.PrintFlag = 1
            FlPr.NowRepeat = 1
            endF = 0
            ' Each repeat pass reopens the file so that reading starts again from the first row.
            Do While FlPr.NowRepeat <= FlPr.Repeat
                ' Read in Shift-JIS as on Japanese Windows (Mono's LineInput reads UTF-8).
                fNum = New IO.StreamReader(FlPr.PathName, System.Text.Encoding.GetEncoding(932))
                If fNum.EndOfStream Then
                    endF = 1
                    fNum.Close()
                    Exit Do
                End If
                FlPr.NowPrintRow = 1
                ' NowPrintRow is the 1-based number of the next row to read. With StartRowNm 3 and
                ' PrintRowQ 2, rows 1 and 2 are skipped and rows 3 and 4 are printed.
                Do While FlPr.NowPrintRow < FlPr.StartRowNm      '開始行まで読み飛ばす
                    If fNum.EndOfStream Then
                        endF = 1
                        Exit Do
                    End If
                    lineDt = fNum.ReadLine()
                    FlPr.NowPrintRow += 1
                Loop
                If endF <> 0 Then
                    fNum.Close()
                    Exit Do
                End If
                Do While FlPr.NowPrintRow < FlPr.StartRowNm + FlPr.PrintRowQ
                    If fNum.EndOfStream Then
                        endF = 1
                        Exit Do
                    End If
                    lineDt = fNum.ReadLine()
                    FlPr.NowPrintRow += 1
                    GetFilePrData(lineDt, FlPr.PrintDataQ, FlPr.PrintData)
                    ' Called with an empty name after the row is split, so the label data picks up
                    ' the new row's fields before SheetPrint uses them.
                    PrDtMainSet(FM, "", PRSN)
                    sheet = FlPr.StPerRow
                    rtn = SheetPrint(FM, PRSN, sheet, 0, SnFlag, pos)
                    ' A negative SheetPrint result stops all passes; endF -1 makes the function
                    ' return -1 without the short-file message.
                    If rtn < 0 Then
                        endF = -1
                        Exit Do
                    End If
                Loop
                fNum.Close()
                FlPr.NowRepeat += 1
            Loop
            FlPr.PrintFlag = 0
            frmMain.FormSet(1)
            If endF = 0 Then
                FilePrint = 0
            Else
                If endF > 0 Then
                    Beep()
                    MsgBox("ファイル内の印字データが足りません。", MsgBoxStyle.OkOnly, "ファイル印刷")
                End If
                FilePrint = -1
            End If
            ' Restores the executable's folder as the current directory after the file access.
            ChDrive(Left(My.Application.Info.DirectoryPath, 1))
            ChDir(My.Application.Info.DirectoryPath)
        End If
    End Function

    ''' <summary>
    ''' Splits on every comma, so a comma inside quotes still splits the field. It strips one pair
    ''' of surrounding double quotes and turns empty fields into a single space. For example,
    ''' "A",,12 gives A, a space and 12, with DataQ 3.
    ''' </summary>
    Private Sub GetFilePrData(ByRef LineData As String, ByRef DataQ As Short, ByRef data() As String)
        data = Split(LineData, ",")
        DataQ = UBound(data) + 1
        For i As Short = 0 To DataQ - 1
            If Left(data(i), 1) = """" And Right(data(i), 1) = """" Then
                data(i) = Mid(data(i), 2)
                data(i) = Left(data(i), Len(data(i)) - 1)
            End If
            If data(i) = "" Then
                data(i) = " "
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns "" unless the text starts with "CSV" in any letter case. After that come 1-based
    ''' column numbers joined by '+', and the matching fields of the current file row are joined
    ''' with single spaces. With fields a, b, c, "csv 1 + 4 + 3" gives "a c" because column 4 is out
    ''' of range and skipped.
    ''' </summary>
    Public Function DvPrConvVarData(ByVal VarData As String) As String
        On Error Resume Next
        If StrConv(Left(VarData, 3), VbStrConv.Uppercase) <> "CSV" Then
            DvPrConvVarData = ""
        Else
            DvPrConvVarData = ""
            Dim dt As String = Trim(Mid(VarData, 4))
            Do
                Dim nmStr As String
                Dim nm As Integer
                Dim p As Short = InStr(dt, "+")
                If p > 0 Then
                    nmStr = Trim(Left(dt, p - 1))
                    dt = Trim(Mid(dt, p + 1))
                Else
                    nmStr = dt
                    dt = ""
                End If
                nm = CInt(Val(nmStr))
                If nm < 1 Or nm > FlPr.PrintDataQ Then
                    Continue Do
                End If
                If DvPrConvVarData <> "" Then
                    DvPrConvVarData &= " "
                End If
                DvPrConvVarData &= FlPr.PrintData(nm - 1)
            Loop While dt <> ""
        End If
    End Function

    ''' <summary>
    ''' Prints Sheet copies of the label and returns the number printed. Returns -1 when the user
    ''' declines the start prompt, the printer cannot be selected, DrvPrint fails, or printing is
    ''' stopped. SnF tells callers whether any field is a serial number, so they know to save.
    ''' Multi-label sheets fill label positions, serial or one-at-a-time output calls DrvPrint once
    ''' per sheet, and otherwise all sheets go in one call.
    ''' </summary>
    Public Function SheetPrint(ByRef FMDV As mdlDvPr.FmDvStrct, ByRef PRSN As PrSnStrct, ByRef Sheet As Short, ByRef StrtF As Short, ByRef SnF As Boolean, ByRef StrtLblPos As Short) As Short
        Dim copyF, multiF As Boolean
        Dim cpyDt As String = ""
        Dim rtn As Short
        Dim n, prQ As Short
        Dim remQ, prNum, pos As Integer
        SnF = False
        ' PrqOn shows the total, the number done so far, and the running counter.
        frmMain.PrqOn(Sheet, 0, CSng(IT.AllPrintQ))
        If StrtF <> 0 AndAlso MsgBox("次のラベル印刷を開始しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "印刷開始確認") = MsgBoxResult.No Then
            SheetPrint = -1
        Else
            GetRealPrDt(FMDV, PRSN)
            ' Demo mode alters the real data only, after GetRealPrDt has built it, so the stored
            ' print data is unchanged.
            If DemoF Then
                DemoConv(FMDV, PRSN.RealDt)
            End If
            For n = 1 To FMDV.fldQ
                If PRSN.VarType_Renamed(n - 1) = 1 Then
                    SnF = True
                ElseIf PRSN.VarType_Renamed(n - 1) = 2 Then
                    copyF = True
                End If
            Next
            frmMain.FormSet(3)
            Application.DoEvents()
            ' CheckPrStop compares WorkSelF with WorkSelPrStop. Clearing it here and after each
            ' check means only a stop chosen while printing is under way ends the run.
            WorkSelF = -1
            If SetNowPrName(IT.PrinterName) <> 0 Then
                MsgBox("プリンタが異常です。[ﾌﾟﾘﾝﾀの設定]で再設定してください。")
                Beep()
                SheetPrint = -1
            Else
                If FMDV.LblXq > 1 Or FMDV.LblYq > 1 Then
                    multiF = True
                End If
                If multiF Then                          '複数面ラベル
                    ' The snapshot must be in place before DrvPrInitRO receives RoPrNextPrcs,
                    ' which reads it while DrvPrint runs.
                    NowPRSN.Initialize()
                    NowPRSN = PRSN
                    NowSnF = SnF
                    NowCopyF = copyF
                    DrvPrInitRO(AddressOf RoPrNextPrcs)
                    remQ = Sheet
                    pos = StrtLblPos
                    Do While remQ > 0
                        ' Labels left on the current sheet are LblXq*LblYq - pos + 1, capped by
                        ' the remaining count. On a 3x4 sheet with start position 5 and 20 labels,
                        ' 8 print first; pos then returns to 1 and the next call prints the other
                        ' 12.
                        prNum = FMDV.LblXq * FMDV.LblYq - pos + 1
                        If prNum > remQ Then
                            prNum = remQ
                        End If
                        ' This path passes only the base offsets and the position; the two
                        ' single-label paths add the layout margins Lmgn and Tmgn.
                        rtn = DrvPrint(FMDV, PRSN.RealDt, prNum, IT.PrBaseX, IT.PrBaseY, pos)
                        If rtn <> 0 Then
                            Return -1
                        End If
                        pos = 1
                        remQ -= prNum
                        IT.AllPrintQ += prNum
                        ' Same wrap as MaxPrintQ: the counter is reduced by MaxPrintQ once it goes
                        ' past it.
                        If IT.AllPrintQ > MaxPrintQ Then
                            IT.AllPrintQ -= MaxPrintQ
                        End If
                        frmMain.PrqOn(Sheet, Sheet - remQ, CSng(IT.AllPrintQ))
                        Application.DoEvents()
                        If CheckPrStop() <> 0 Then
                            Return -1
                        End If
                        WorkSelF = -1
                    Loop
                    prQ = Sheet - remQ
                ElseIf IT.Pr1F Or SnF Then              '1枚ずつ印刷
                    For prQ = 1 To Sheet
                        rtn = DrvPrint(FMDV, PRSN.RealDt, 1, IT.PrBaseX + FMDV.Lmgn, IT.PrBaseY + FMDV.Tmgn, 0)
                        If rtn <> 0 Then
                            Return -1
                        End If
                        If SnF Then
                            FmChangeF = True
                            ' After each sheet the serials advance according to the sheet count
                            ' prQ. Copy fields are then rebuilt from the new data through
                            ' ConvCopyData, falling back to the field's PrDt text when conversion
                            ' fails. FmChangeF marks the label as modified.
                            NextSn(FMDV, PRSN.RealDt, PRSN, prQ)
                            If copyF Then
                                For n = 1 To FMDV.fldQ
                                    If PRSN.VarType_Renamed(n - 1) = 2 Then
                                        rtn = ConvCopyData(FMDV.fldQ, n, PRSN.RealDt, PRSN.VarDt(n - 1), cpyDt)
                                        If rtn = 0 Then
                                            PRSN.RealDt(n - 1) = cpyDt
                                        Else
                                            PRSN.RealDt(n - 1) = PRSN.PrDt(n - 1)
                                        End If
                                    End If
                                Next
                            End If
                            PrDtMainSet(FMDV, "", PRSN)
                        End If
                        IT.AllPrintQ += 1
                        If IT.AllPrintQ > MaxPrintQ Then
                            IT.AllPrintQ -= MaxPrintQ
                        End If
                        frmMain.PrqOn(Sheet, prQ, CSng(IT.AllPrintQ))
                        If CheckPrStop() <> 0 Then
                            Return -1
                        End If
                        WorkSelF = -1
                        Application.DoEvents()
                    Next
                Else                                    'まとめて印刷
                    rtn = DrvPrint(FMDV, PRSN.RealDt, Sheet, IT.PrBaseX + FMDV.Lmgn, IT.PrBaseY + FMDV.Tmgn, 0)
                    If rtn <> 0 Then
                        Return -1
                    End If
                    If CheckPrStop() <> 0 Then
                        Return -1
                    End If
                    prQ = Sheet
                    IT.AllPrintQ += Sheet
                    If IT.AllPrintQ > MaxPrintQ Then
                        IT.AllPrintQ -= MaxPrintQ
                    End If
                    frmMain.PrqOn(Sheet, prQ, CSng(IT.AllPrintQ))
                End If
                SheetPrint = prQ
            End If
        End If
    End Function

    Private Function PrWaitComm() As Integer
        Dim rtn As Integer = 0
        Return rtn
    End Function

    ''' <summary>
    ''' Returns DrvPrStop's result when the user has chosen stop, else 0. A nonzero result makes
    ''' SheetPrint return -1.
    ''' </summary>
    Private Function CheckPrStop() As Short
        If WorkSelF = WorkSelPrStop Then
            Return DrvPrStop()
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Delegate given to DrvPrInitRO for multi-label printing. Like the one-at-a-time path, it
    ''' advances serials and rebuilds copy fields in RealDt, but it takes PRSN and the flags from
    ''' the Now* snapshot and the field count from the module's FMDV. It never sets its return
    ''' value, so it returns 0.
    ''' </summary>
    Private Function RoPrNextPrcs(ByVal PrintQ As Integer, ByVal pFM As mdlDvPr.FmDvStrct, ByRef RealDt() As String) As Short
        Dim cpyDt As String = ""
        Dim rtn, n As Short
        If NowSnF Then
            FmChangeF = True
            NextSn(FMDV, RealDt, NowPRSN, PrintQ)
            If NowCopyF Then
                For n = 1 To FMDV.fldQ
                    If NowPRSN.VarType_Renamed(n - 1) = 2 Then
                        rtn = ConvCopyData(FMDV.fldQ, n, RealDt, NowPRSN.VarDt(n - 1), cpyDt)
                        If rtn = 0 Then
                            RealDt(n - 1) = cpyDt
                        Else
                            RealDt(n - 1) = NowPRSN.PrDt(n - 1)
                        End If
                    End If
                Next
            End If
        End If
    End Function

    ''' <summary>
    ''' Advances each serial field whose SnRepeat divides PrintQ; with SnRepeat 2, the number
    ''' changes after sheets 2, 4 and 6. The number is cut out of the field text by position and
    ''' width, moved by SnStep, wrapped, zero-padded to SnSp digits and spliced back in. Full-width
    ''' digits stay full-width, and PrDt receives the new text so the value is saved.
    ''' </summary>
    Private Sub NextSn(ByRef FMDV As mdlDvPr.FmDvStrct, ByRef Rdt() As String, ByRef PRSN As PrSnStrct, ByRef PrintQ As Short)
        On Error Resume Next
        Dim dt As String
        Dim dtLen As Short
        Dim wideF As Boolean
        Dim hd, tl As String
        Dim num As Double
        Dim sn As String
        Dim sp As Short
        For n As Short = 1 To FMDV.fldQ
            If PRSN.VarType_Renamed(n - 1) = 1 Then                 '連番
                If PrintQ Mod PRSN.SnData(n - 1).SnRepeat = 0 Then
                    dt = RTrim(Rdt(n - 1))
                    dtLen = Len(dt)
                    With PRSN.SnData(n - 1)
                        sp = .SnSp
                        ' "AB0099X" with SnStartPos 3 and SnSp 4 splits into "AB", "0099" and "X".
                        ' Step 1 gives 100, formatted as "0100", so the field becomes "AB0100X".
                        hd = Left(dt, .SnStartPos - 1)
                        sn = Mid(dt, .SnStartPos, sp)
                        tl = Mid(dt, .SnStartPos + sp)
                        If sn = StrConv(sn, VbStrConv.Wide) Then    '全角
                            wideF = True
                            sn = StrConv(sn, VbStrConv.Narrow)
                        Else
                            wideF = False
                        End If
                        num = Val(sn)
                        num += .SnStep
                        ' A value above the largest that fits in SnSp digits (9999 for 4) or above
                        ' SnMax restarts at SnMin. A value below SnMin, as with a negative step,
                        ' restarts at SnMax.
                        If num > Val(New String("9"c, sp)) Or num > .SnMax Then
                            num = .SnMin
                        ElseIf num < .SnMin Then
                            num = .SnMax
                        End If
                        sn = Format(num, New String("0"c, sp))
                        If wideF Then
                            sn = StrConv(sn, VbStrConv.Wide)
                        End If
                    End With
                    Rdt(n - 1) = hd & sn & tl
                    PRSN.PrDt(n - 1) = Rdt(n - 1)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces the first character of each field's real data with "0"; an empty field becomes "0".
    ''' </summary>
    Private Sub DemoConv(ByRef FMDV As mdlDvPr.FmDvStrct, ByRef Rdt() As String)
        For n As Short = 1 To FMDV.fldQ
            Rdt(n - 1) = "0" & Mid(Rdt(n - 1), 2)
        Next
    End Sub

    ''' <summary>
    ''' Asks for a sheet count and, when LoPrFlag is nonzero, a start position. It repeats on
    ''' out-of-range input and returns a count from 1 to MaxSheet, or -1 on cancel. The dialog opens
    ''' below the main form's tool bar.
    ''' </summary>
    Private Function SheetIn(ByRef ttl As String, ByRef msg As String, ByRef LoPrFlag As Short, ByRef StrtPos As Short) As Short
        Dim dt() As String
        Dim q As Short
        Dim ttls(2) As String
        ReDim dt(2)
        If LoPrFlag <> 0 Then
            q = 2
        Else
            q = 1
        End If
        ttls(0) = " 印刷枚数"
        ttls(1) = " 印刷開始ﾗﾍﾞﾙ位置"
        dt(0) = "1    "
        dt(1) = "1 "
        Dim errF As Boolean
        Dim rtn, x, y As Short
        With frmMain
            x = .Left + WinFrameWidth + .picTool.Left
            y = .Top + WinMenuHeight + WinTitleHeight + .picTool.Top + .picTool.Height
        End With
        Do
            With frmDIN
                errF = False
                Beep()
                rtn = .DataInX(q, ttls, dt, msg, ttl, x, y)
                If rtn <> 0 Then
                    SheetIn = -1
                    Exit Do
                End If
            End With
            If Val(dt(0)) > MaxSheet Or Val(dt(0)) < 1 Then
                errF = True
                Beep()
                If MsgBox("入力内容が異常です。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical) <> MsgBoxResult.Cancel Then
                    ' Continue Do inside Do...Loop While jumps to the loop test. errF is True
                    ' there, so the input dialog shows again.
                    Continue Do
                End If
                SheetIn = -1
                Exit Do
            End If
            SheetIn = CShort(Val(dt(0)))
            If LoPrFlag <> 0 Then
                StrtPos = CShort(Val(dt(1)))
            End If
        Loop While errF
    End Function

    ''' <summary>
    ''' Derives the label file names and loads the reservation queue unless reservation printing is
    ''' off. For FmDataType 0 it also reads the label ID file, using 30-character names in 32-byte
    ''' records and at most FmMaxRegQ entries.
    ''' </summary>
    Private Sub FmInit()
        FmFileNamSet()
        Dim rtn As Short
        If NoRsvPrFlag Then
            RsvQ = 0
        Else
            rtn = RsvRead()
            RsvChngF = 0
        End If
        If FmDataType = 1 Then
            Exit Sub
        End If
        FMID.NamLen = 30
        FMID.flnam = FmIdFile
        FMID.IdLen = 32
        FMID.maxq = FmMaxRegQ
        rtn = IdRead(FMID, Fmbfr)
    End Sub

    ''' <summary>
    ''' Builds paths by appending the stem and ".lp" to DataPath, e.g. DataPath &amp; "INIT.lp".
    ''' DataPath must therefore end with a separator, and these names must be rebuilt whenever
    ''' DataPath changes.
    ''' </summary>
    Public Sub FileNamSet()
        Dim dp As String = DataPath
        InitFile = dp & InitFileHd & prim
        FmGrpNamFile = dp & FmGrpNamFileHd & prim
        VarNameFile = dp & VarNameFileHd & prim
        BkGrndFile = dp & BkGrndFileHd & prim
    End Sub

    ''' <summary>
    ''' The extension is ".L" plus a two-digit group number, and the group is forced to 1 when
    ''' groups are off. With FmFldExF the "F" marker is inserted, so group 1 gives FMF.L01, PRF.L01
    ''' and so on. The reservation file is RSV plus marker plus group extension for FmDataType 0,
    ''' and RSV2 plus marker plus ".lpv" otherwise.
    ''' </summary>
    Public Sub FmFileNamSet()
        Dim fType As String
        Dim dp As String = DataPath
        If IT.FmGrpF = 0 Then
            IT.FmGrpNm = 1
        End If
        PrPrim = ".L" & Format(IT.FmGrpNm, "00")
        FmPrim = PrPrim
        If FmFldExF Then
            fType = FtypeHd
        Else
            fType = ""
        End If
        FmFile = dp & FmFileHd & fType & FmPrim
        FmIdFile = dp & FmIdFileHd & fType & FmPrim
        PrFile = dp & PrFileHd & fType & PrPrim
        PrIdFile = dp & PrIdFileHd & fType & PrPrim
        If FmDataType = 0 Then
            RsvFile = dp & RsvFileHd & fType & PrPrim
        Else
            RsvFile = dp & RsvFileHd2 & fType & FmPrimV
        End If
    End Sub

    ''' <summary>
    ''' Copies the key type, then forces several IT settings whatever the file held: printer type
    ''' and simulation off, FmDataType 1 and therefore the extended field layout, and no label
    ''' groups. It also resets out-of-range window sizes to 767 by 600.
    ''' </summary>
    Private Sub ITset()
        Key205.Type = IT.KeyType
        IT.PrType = 0
        IT.PRsimF = 0
        IT.FmDataType = 1
        IT.UnderPosF = 0
        FmDataType = IT.FmDataType
        If FmDataType = 1 Then
            IT.FmFldExF = 1
        End If
        If IT.FmFldExF = 0 Then
            FmFldExF = False
        Else
            FmFldExF = True
        End If
        IT.FmGrpF = 0
        If IT.FormWidth > MaxFormWidth Or IT.FormWidth < MinFormWidth Then
            IT.FormWidth = DftFormWidth
        End If
        If IT.FormHeight > MaxFormHeight Or IT.FormHeight < MinFormHeight Then
            IT.FormHeight = DftFormHeight
        End If
    End Sub

    ''' <summary>
    ''' Edits the cumulative print counter and the horizontal and vertical print offsets with range
    ''' checks, then updates the main form and saves IT. Each title is extended with its range, and
    ''' the offset titles also get the mm unit.
    ''' </summary>
    Public Sub RegSetData()
        Dim dVal As Single
        Dim flag As Boolean
        Dim max(2) As Single
        Dim min(2) As Single
        Dim ttl(2) As String
        Dim DtL(2) As String
        Dim writF As Short = -1
        Dim msg As String
        Dim rslt As Short

        writF += 1
        DtL(writF) = Format(IT.AllPrintQ, "")
        min(writF) = 0                             '必ず増加するものなので最低0
        max(writF) = 1000000
        ttl(writF) = "累計印刷数     "

        writF += 1
        DtL(writF) = Format(IT.PrBaseX, "")
        min(writF) = -50
        max(writF) = 50
        ttl(writF) = "印字位置補正(横)"

        writF += 1
        DtL(writF) = Format(IT.PrBaseY, "")
        min(writF) = -50
        max(writF) = 50
        ttl(writF) = "印字位置補正(縦)"

        For i As Short = 0 To 2
            If i = 0 Then
                msg = ""
            Else
                msg = "mm"
            End If
            ttl(i) = " " & ttl(i) & "(" & Format(min(i), "") & "～" & Format(max(i), "") & msg & ")"
        Next
        ' Any nonzero DataIn result leaves without saving. On invalid input, Retry shows the
        ' dialog again and Cancel leaves.
        Do
            rslt = frmDIN.DataIn(3, ttl, DtL)
            If rslt Then Exit Sub
            flag = False
            For i As Short = 0 To 2
                dVal = Val(DtL(i))
                If dVal < min(i) Or dVal > max(i) Then
                    flag = True
                    Beep()
                    rslt = MsgBox("[" & ttl(i) & " ] の入力内容が異常です。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical)
                    If rslt = MsgBoxResult.Cancel Then Exit Sub
                    Exit For
                End If
            Next
        Loop While flag

        ' rslt is always 0 here, because only a DataIn result of 0 lets the loop finish.
        If rslt = 0 Then
            IT.AllPrintQ = Val(DtL(0))
            IT.PrBaseX = Val(DtL(1))
            IT.PrBaseY = Val(DtL(2))
            Call frmMain.PrqOn(-1, -1, IT.AllPrintQ)
            frmMain.PrOfstOn(IT)
            rslt = InitWrite(InitFile, IT)
        End If

    End Sub

    ''' <summary>
    ''' Runs a utility menu command chosen by its code. For initial settings, IT is written before
    ''' registration, and written again with SystemChangeF set when InitRgst returns 0. For data
    ''' copy, selection 2 hides the main form during the copy, and a successful copy sets
    ''' SystemChangeF.
    ''' </summary>
    Public Sub Utility(ByRef nm As Object)
        Dim copySel, overW As Short
        Dim rslt As Short

        Select Case nm
            Case MsubInit                      '初期設定
                rslt = InitWrite(InitFile, IT)
                rslt = InitRgst(InitFile, IT)
                If rslt = 0 Then
                    rslt = InitWrite(InitFile, IT)
                    SystemChangeF = True
                End If
            Case MsubVarName                   '可変名称
                rslt = MxRgst(VarNameFile, 2, False)
                rslt = MxRead(VarNameFile, 0, VarNameQ, VarName)  '可変名称データ
            Case MsubAddress                 '住所録登録
                Call AdrsRgst()
            Case MsubCopy                    'データのコピー
                rslt = SelectCopy(copySel, overW)
                If rslt = 0 Then
                    If copySel = 2 Then
                        frmMain.FormSet(-1)
                    End If
                    rslt = AllFileCopy(copySel, overW)
                    frmMain.FormSet(1)

                    If rslt = 0 And copySel = 2 Then
                        SystemChangeF = True
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Open-file dialog that returns a full path or "". A cancel, an error or FileCheck -1 gives
    ''' "", and a missing file (1) also beeps and shows a message. ResetPath runs on cancel and on
    ''' error because RestoreDirectory is off.
    ''' </summary>
    Private Function GetFileName(Optional ByVal DfltPath As String = "", Optional ByVal title As String = "", Optional ByVal filter As String = "") As String
        On Error GoTo ERQuit
        Dim rtn As Short
        Dim FileName As String
        Dim dlgRslt As System.Windows.Forms.DialogResult = Nothing

        With frmMain.cdlSETOpen
            .ShowReadOnly = False                           '読み取り専用チェックを無効
            .CheckFileExists = True                         '存在チェック有効
            .CheckPathExists = True                         'パスチェック有効
            .RestoreDirectory = False                       'カレントディレクトリの復元無効
            .Multiselect = False                            '複数選択の禁止
            .InitialDirectory = DfltPath
            .Filter = filter
            .Title = title
            .FileName = ""
            dlgRslt = .ShowDialog
            FileName = RTrim(.FileName)
            If dlgRslt <> System.Windows.Forms.DialogResult.OK Or FileName = "" Then       'キャンセルのとき
                Call ResetPath()
                Return ("")
            End If
        End With

        rtn = FileCheck(FileName)
        If rtn = 0 Then
            Return FileName
        ElseIf rtn = 1 Then
            Beep()
            MsgBox("該当ファイルがありません。")
        End If
        Return ""
ERQuit:
        Call ResetPath()             'カレントディレクトリが切り替えられている場合、アプリケーションディレクトリに戻す
        Return ""
    End Function

    ''' <summary>
    ''' Save dialog that returns the chosen path, or "" on cancel or error. With flag 1 the dialog's
    ''' own overwrite prompt is off and this routine asks instead. A path equal to DfltPath is
    ''' accepted without asking, and answering No reopens the dialog at the chosen location.
    ''' </summary>
    Public Function SaveFileName(Optional ByVal DfltPath As String = "", Optional ByVal title As String = "", Optional ByVal filter As String = "", Optional ByVal flag As Short = 0) As String
        Dim filepath As String
        Dim msg As String
        Dim dlgRslt As System.Windows.Forms.DialogResult = Nothing
        Dim Path As String
        Dim fName As String

        Try
            With frmMain.cdlSETSave
                .CheckFileExists = False
                .CheckPathExists = True                         'パスチェック有効
                If flag = 1 Then
                    .OverwritePrompt = False
                Else
                    .OverwritePrompt = True                    '上書きの確認を表示する
                End If
                .RestoreDirectory = False                       'カレントディレクトリの復元無効
                .Filter = filter
                .Title = title
                Path = ""
                fName = ""
                filepath = DfltPath
                Do
                    Call GetPathFile(filepath, Path, fName)
                    .InitialDirectory = Path
                    .FileName = fName                                  '既読込ファイル名初期表示
                    dlgRslt = .ShowDialog
                    filepath = RTrim(.FileName)
                    If dlgRslt <> System.Windows.Forms.DialogResult.OK Or filepath = "" Then       'キャンセルのとき
                        Call ResetPath()
                        filepath = ""
                    ElseIf flag = 1 Then                        '名前を付けて登録(保存)
                        If filepath = DfltPath Then
                            Exit Do
                        End If
                        If FileCheck(filepath) = 0 Then
                            Call GetPathFile(filepath, Path, fName)
                            msg = fName & " は既に存在します。上書きしますか？"
                            If MsgBox(msg, MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                                Continue Do
                            End If
                        End If
                    End If
                    Exit Do
                Loop
            End With
            Return filepath

        Catch ex As Exception
            Call ResetPath()
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Runs the address book editor and stores its file path in IT.AdrsPathName when MxRgst returns
    ''' a positive value. While MxRgst reports addF, the user picks an existing CSV file or starts a
    ''' new one with an empty name, and the editor runs again.
    ''' </summary>
    Public Sub AdrsRgst()
        Dim FileName As String
        Dim c As Short
        Dim rtn As Short
        Dim addF As Boolean
        Dim tt(1) As String

        tt(0) = "ファイル選択"
        tt(1) = "新規登録"
        FileName = IT.AdrsPathName
        Do
            addF = False
            rtn = MxRgst(FileName, 4, addF)
            If rtn > 0 Then
                IT.AdrsPathName = FileName
            End If
            If Not addF Then Exit Do
            c = frmSelect.SubMenu("選択してください", 1, 2, tt, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
            If c < 0 Then Exit Do      '中断のとき
            If c = 2 Then
                FileName = ""
            Else                        'ファイル選択
                FileName = GetFileName("", "住所録ファイル(CSV形式)を選択してください。", "")
                If FileName = "" Then Exit Do
            End If
        Loop
    End Sub

#Region "予約印刷"
    ''' <summary>
    ''' Adds a reservation for the given label after asking only for the sheet count (MA is 0), up
    ''' to MaxRsvQ entries. Returns 0 when added and -1 when cancelled or full. RsvChngF marks the
    ''' queue as needing to be saved.
    ''' </summary>
    Public Function RsvSet(ByRef RegNm As Short, ByRef RegName As String) As Short
        Dim p1 As Short
        Dim ttl1 As String
        Dim msg1 As String
        Dim msg2 As String = "印刷枚数( 1 ～ " & Format(MaxSheet, "") & " ) を入力してください。"
        Dim rtn As Short
        Dim MA As Short = 0

        msg1 = "[" & RTrim(RegName) & "] の印刷を予約登録します。" & vbCrLf & msg2

        If RsvQ < MaxRsvQ Then                          '予約最大数を越えない場合
            ttl1 = "印刷予約"

            rtn = SheetIn(ttl1, msg1, MA, p1)
            If rtn < 1 Then Return (-1)

            RsvQ += 1
            If FmDataType = 1 Then
                ReDim Preserve RSV2(RsvQ - 1)
                With RSV2(RsvQ - 1)
                    .FmName = RegName
                    .Sheet = rtn
                End With
            Else
                ReDim Preserve RSV(RsvQ - 1)
                With RSV(RsvQ - 1)
                    .PrdtNm = RegNm
                    .Sheet = rtn
                    ' For FmDataType 0, each record carries one first-serial slot per field, all
                    ' cleared to 0.
                    ReDim .FstSn(MaxFldQ - 1)
                    For i As Short = 1 To MaxFldQ
                        .FstSn(i - 1) = 0
                    Next
                End With
            End If
            RsvChngF = 1
            Return (0)
        Else
            msg1 = "これ以上印刷予約できません。" & vbCrLf &
                   "( 現在の予約数＝" & Format(RsvQ, "") & " )"
            frmMSG.MsgOK(msg1, "印刷予約", frmMain, 0, 0)
            Return (-1)
        End If
    End Function

    ''' <summary>
    ''' Removes the 1-based entry DelNm by shifting later entries down one place and decrements
    ''' RsvQ; the array is not shrunk. With RsvQ 4 and DelNm 2, entries 3 and 4 move into slots 2
    ''' and 3 and RsvQ becomes 3.
    ''' </summary>
    Private Sub Rsvdel(ByRef DelNm As Short, ByRef RsvQ As Short, ByRef rsvArr() As RsvStrct)
        Dim i As Short

        For i = DelNm To RsvQ - 1
            rsvArr(i - 1) = rsvArr(i - 1 + 1)
        Next

        RsvQ -= 1
        RsvChngF = 1
    End Sub

    ''' <summary>
    ''' Same shifting removal for name/count reservations.
    ''' </summary>
    Private Sub Rsvdel2(ByRef DelNm As Short, ByRef RsvQ As Short, ByRef rsvArr() As RsvStrct2)
        Dim i As Short

        For i = DelNm To RsvQ - 1
            rsvArr(i - 1) = rsvArr(i - 1 + 1)
        Next

        RsvQ -= 1
        RsvChngF = 1
    End Sub

    ''' <summary>
    ''' Turns a flat list of DtQ strings into name/count reservations, two strings per entry. The
    ''' loop runs while at least two strings remain, so an odd trailing string is ignored; DtQ 5
    ''' yields 2 entries. If an exception occurs, the entry being built is not counted. RSV2 always
    ''' keeps at least one slot.
    ''' </summary>
    Private Function CsvToRsv(ByVal DtQ As Integer, ByVal dt() As String, ByRef RSV2() As RsvStrct2) As Integer
        Dim gym As Integer
        Dim datNum As Integer = 0
        gym = 0

        Try
            ReDim Preserve RSV2(0)
            Do While gym < DtQ - 1                'データの最後まで
                datNum += 1
                ReDim Preserve RSV2(datNum - 1)
                With RSV2(datNum - 1)
                    gym += 1
                    .FmName = dt(gym - 1)          'ラベルファイル名
                    gym += 1
                    .Sheet = Val(dt(gym - 1))     '印刷枚数
                End With
            Loop
        Catch ex As Exception
            datNum -= 1
        End Try
        Return datNum
    End Function

    ''' <summary>
    ''' Flattens RsvQ reservations into name/count pairs, growing dt by two each time. Returns the
    ''' number of strings, which is 2 * RsvQ when nothing fails.
    ''' </summary>
    Private Function RsvToCsv(ByVal RsvQ As Integer, ByVal RSV2() As RsvStrct2, ByRef dt() As String) As Integer
        Dim datNum As Integer = 0
        Dim gym As Integer = 0

        Try
            ReDim Preserve dt(0)
            Do While gym < RsvQ
                gym += 1
                ReDim Preserve dt(datNum + 2 - 1)
                With RSV2(gym - 1)
                    datNum += 1
                    dt(datNum - 1) = .FmName           'ラベルファイル名
                    datNum += 1
                    dt(datNum - 1) = Format(.Sheet, "")  '印刷枚数
                End With
            Loop
        Catch ex As Exception
            datNum -= 1
        End Try
        Return datNum
    End Function

    ''' <summary>
    ''' Loads the queue into RSV2 from CSV or into RSV from fixed-length records, depending on the
    ''' storage type. Returns 0, or -1 on a read failure. RsvQ is 0 after an error or when there is
    ''' no file.
    ''' </summary>
    Public Function RsvRead() As Short
        On Error GoTo RSVREADERR
        If FmDataType = 1 Then                   'データ一括管理
            Dim dt() As String = Nothing
            Dim a As Integer
            Dim d As Short = 0
            If Dir(RsvFile) = "" Then                  'ファイルがない
                RsvQ = 0
                Return 0
            End If
            RsvQ = 0
            a = CsvRead(RsvFile, dt, "予約印刷ファイル", 0)
            If a < 0 Then Return (-1)                   'ファイル読込みエラー
            If a = 0 Then Return (0)                    'データがない
            RsvQ = CsvToRsv(a, dt, RSV2)
            Exit Function
        End If

        If Dir(RsvFile) = "" Then                       'ファイルがない
            RsvQ = 0
        Else
            Dim rsvNum As Integer = FreeFile()
            FileOpen(rsvNum, RsvFile, OpenMode.Random, , , RsvFileLen)
            ' The entry count is the file length divided by the record length; 840 bytes with
            ' 420-byte records gives 2.
            RsvQ = LOF(rsvNum) \ RsvFileLen
            ReDim RSV(RsvQ - 1)
            For i As Integer = 1 To RsvQ
                FileGet(rsvNum, RSV(i - 1), i)                    '読み込み
            Next
            FileClose(rsvNum)
        End If
        Return (0)
RSVREADERR:
        MsgBox("ファイル読み込みに失敗しました。", MsgBoxStyle.Critical, "予約ファイル読込み")
        RsvRead = -1
        RsvQ = 0
    End Function

    ''' <summary>
    ''' Saves the queue, deleting the file when the queue is empty in both formats. The record file
    ''' is deleted and rewritten from the start, so no records beyond RsvQ remain. Returns 0, or -1
    ''' on failure; a CsvWrite failure returns -1 directly, without the message below.
    ''' </summary>
    Public Function RsvWrite() As Short
        On Error GoTo RSVWRITEERR
        If FmDataType = 1 Then               'データファイル一括
            If RsvQ < 1 Then
                If Dir(RsvFile) <> "" Then Kill(RsvFile)
                Return (0)
            End If

            Dim dt() As String = Nothing
            Dim rtn As Integer
            Dim d As Short = 0
            rtn = RsvToCsv(RsvQ, RSV2, dt)
            rtn = CsvWrite(RsvFile, dt, "予約印刷ファイル", -1, False)
            If rtn < 0 Then
                Return (-1)     '書込みエラー
            End If
            Return (0)          '正常書込み
        End If

        On Error GoTo RSVWRITEERR
        Dim rNum = FreeFile()
        If Dir(RsvFile) <> "" Then Kill(RsvFile)
        If RsvQ > 0 Then
            FileOpen(rNum, RsvFile, OpenMode.Random, , , RsvFileLen)
            For i As Integer = 1 To RsvQ
                FilePut(rNum, RSV(i - 1), i)
            Next
            FileClose(rNum)
        End If
        Return (0)
RSVWRITEERR:
        MsgBox("ファイル書き込みに失敗しました。", MsgBoxStyle.Critical, "予約ファイル書込み")
        Return -1
    End Function

    Public Sub GetWinSize(ByRef TitleHt As Integer, ByRef MenuHt As Integer, ByRef FrameWd As Integer)
        'タイトルバー・メニューバー・フレームサイズを求める
        TitleHt = GetSystemMetrics(4)               'タイトルバー高
        TitleHt += 9
        MenuHt = GetSystemMetrics(15)               'メニューバー高
        FrameWd = GetSystemMetrics(33)              'フレーム幅
    End Sub

    Private Function GetSystemMetrics(ByVal nIndex As Integer) As Integer
        'user32 がないので SystemInformation の値を返す
        Select Case nIndex
            ' Maps the three indexes used by GetWinSize (4, 15 and 33) to SystemInformation
            ' values; any other index returns 0.
            Case 4 : Return SystemInformation.CaptionHeight
            Case 15 : Return SystemInformation.MenuHeight
            Case 33 : Return SystemInformation.FrameBorderSize.Height
        End Select
    End Function

    Public Function RsvRgst(ByRef RsvQ As Short, ByRef Rsv() As RsvStrct, ByRef ID As mdlID.IdStrct, ByRef Bfr() As Byte) As Short
        Return 0
    End Function
#End Region

    ''' <summary>
    ''' Sets global control styles and the default font, and fills a color set for ColorType 0 to 4.
    ''' The set is stored as Color205Default, and a copy with a darker status bar goes to the forms
    ''' and modules. The label drawing colors are then fixed.
    ''' </summary>
    Private Sub InitialControlSet(ByVal ColorType As Short)
        BaseLib205.TextBoxStyle = BorderStyle.FixedSingle
        BaseLib205.ButtonStyle = FlatStyle.Flat
        BaseLib205.ComboBoxStyle = FlatStyle.Popup
        BaseLib205.CheckBoxStyle = FlatStyle.Flat
        Dim clr As ColorStrct
        Dim c As Integer
        Dim fontName As String
        Dim fnt As FontStrct

        fontName = "ＭＳ ゴシック"
        fnt.Initialize(fontName, "")
        Font205Default = fnt

        With clr
            .Initialize()
            Select Case ColorType
                Case 0                                          'システムデフォルト
                    .WhiteBack = &HFFFFFF
                    .LightBack = &HF0F0F0
                    .DarkBack = &HE0E0E0
                    .ButtonBack = &HC8C8C8
                    .ButtonFore = &H202020
                    .SclBoxBack = &H403030
                    .SclBoxFore = &H777777
                    .SclBoxBack = &H403030
                    .SclBoxFore = &H777777

                Case 1                                          '暖色系
                    .WhiteBack = &HFFFFFF
                    .LightBack = &HF0F8F8
                    .DarkBack = &HD8E8E8
                    .ButtonBack = &HB8C8C8
                    .ButtonFore = &H202020
                    .SclBoxBack = &HD8F0F0
                    .SclBoxFore = &HD8080
                    .SclBoxBack = &H558899

                Case 2                                          '青系
                    .WhiteBack = RGB(255, 255, 255)
                    .LightBack = RGB(240, 244, 255)
                    .DarkBack = RGB(216, 224, 232)
                    .ButtonBack = RGB(184, 192, 208)
                    .ButtonFore = &H202020
                    .SclBoxBack = RGB(216, 224, 240)
                    .SclBoxFore = &H806060
                    .SclBoxBack = &H553322
                    .SclBoxFore = &H907070

                Case 3                                          '緑系
                    .WhiteBack = &HFFFFFF
                    .LightBack = RGB(240, 248, 240)
                    .DarkBack = RGB(224, 232, 224)
                    .ButtonBack = RGB(192, 200, 192)
                    .ButtonFore = &H202020
                    .SclBoxBack = RGB(232, 240, 232)
                    .SclBoxFore = RGB(96, 128, 96)
                    .SclBoxBack = &H446644

                Case 4                                          'ピンク
                    .WhiteBack = &HFFFFFF
                    .LightBack = RGB(248, 240, 248)
                    .DarkBack = RGB(232, 224, 232)
                    .ButtonBack = RGB(200, 192, 200)
                    .ButtonFore = &H202020
                    .SclBoxBack = RGB(240, 232, 240)
                    .SclBoxFore = RGB(128, 96, 128)
                    .SclBoxBack = &H775599
            End Select

            .SbrFore = 0                                'ステータスバー前景色
            .SbrBack = .DarkBack                        'ステータスバー背景色
            .ExtrFore = RGB(255, 255, 255)
            .ExtrBack = &H40

            .Msg1 = &H101010
            .Msg2 = &H40
            .ExtrMsg = &HA0
            .GridFore = 0
            .GridBack = .WhiteBack
            .GridHdFore = 0
            .GridHdBack = .DarkBack
            .GridRowHdFore = .GridHdFore
            .GridRowHdBack = .GridHdBack
            .GridEditBack = &HC0FFFF          '編集中の背景色
            .GridSelFore = &HFFFFFF
            .GridSelBack = &H804000          '選択背景色

            ' Adding or subtracting &H101010 shifts each 8-bit channel by 16 as long as none
            ' crosses 0 or 255. ButtonBack &HC8C8C8 gives &HD8D8D8, and subtracting &H181818 gives
            ' &HB0B0B0.
            .ButtonGradBegin = .ButtonBack + &H101010    'グラデーション開始色
            .ButtonGradEnd = .ButtonBack - &H181818      'グラデーション終了色
        End With
        Color205Default = clr

        ' Color205Default was stored above, so only the copy passed to the forms gets the status
        ' bar color ButtonBack - &H101010, e.g. &HB8B8B8 for type 0.
        clr.SbrBack = clr.ButtonBack                    'ステータスバー背景
        clr.SbrBack = clr.ButtonBack - &H101010

        frmMain.SetColor(clr)
        frmLabelStat2.SetColor(clr)
        mdlIni.SetColor(clr)
        frmDIN.SetColor(clr)
        mdlFM.SetColor(clr)
        mdlMX.SetColor(clr)

        ColLblBack = &HFFFFFF
        CsrLineColor = Drawing.Color.Blue
        FldCrsColor = Drawing.Color.Blue
        FldFrmColor = Drawing.Color.Red
        FldFrmVarColor = Drawing.Color.Lime
        FldFrmBgColor = Drawing.Color.SkyBlue
        FldFrmFixColor = Drawing.Color.Brown
        FldFrmNoPrColor = Drawing.Color.Gray
        SbarHeight = 23

        ' The cursor line color comes from blue's OLE value, inverted bitwise and XORed with the
        ' scroll box background.
        c = ColorTranslator.ToOle(CsrLineColor)
        CsrLineColor = ColorTranslator.FromOle(Not c Xor clr.SclBoxBack)
    End Sub

    'FM is Form Data and PR is Print Data (only FmDataType = 0)
    Public Function ConvFmData() As Short           'コンバート用 ラベルファイル、印刷データ⇒新規ラベルファイルに書き出し
        ' Converts one label from the record-file layout (FmDataType 0) into its own .lpv file.
        ' The user selects the label, its form record and print data are read, and fields are
        ' widened to 100 when the old layout had fewer. File lengths are then recomputed and
        ' FmAllWrite saves the label under its name. Returns 0 on success and -1 otherwise, with a
        ' result message either way.
        Dim FmRegQ As Short
        Dim rtn As Short
        Dim FM As New mdlDvPr.FmDvStrct
        Dim sdt As New PrSnStrct
        Dim d As Short
        Dim ford As String = Nothing
        sdt.Initialize()

        ConvFmData = -1
        If FmDataType = 1 Then
            Beep()
            MsgBox("変換処理は、一括管理タイプで実行してください。", , "FMデータ変換")
        Else
            rtn = LblSel(FmFile, PrFile, FMID, Fmbfr, 0, FmRegQ)
            If rtn = 1 Then
                If Not (FmRegQ < 1 Or FmRegQ > FMID.regQ) Then
                    d = GetRecnm(FMID, Fmbfr, FmRegQ)

                    rtn = FmDvRead(FmFile, d, FMDV)         'ラベルデータを読み込み
                    If rtn >= 0 Then
                        FM = FMDV
                        rtn = GetPrDt(FmRegQ, PrFile, FM, ford, sdt, FMID, Fmbfr)         'パラメータを求める
                        If rtn >= 0 Then
                            If IT.FmFldExF = 0 Then       'フィールド非拡張
                                rtn = ConvFmFldEx(FM)     'データを拡張して
                                If rtn >= 0 Then
                                    MaxFldQ = 100             'フィールド数動的設定
                                    FmDvFileLen = GetFmFileLen()   'データファイルアクセス単位
                                    PrDataLen = 3024
                                    PrFileLen = GetPrFileLen()    '印刷データ
                                    FmAllFileLen = GetFmAllFileLen() 'データファイル一括管理ファイルアクセス単位
                                End If
                            End If
                            If rtn >= 0 Then
                                rtn = FmAllWrite(DataPath, FmPrimV, ford, FM, sdt)    '印刷データも書き込む
                                If rtn = 0 Then ConvFmData = 0
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Beep()
        If ConvFmData = 0 Then
            MsgBox("[" & ford & "]の変換処理が完了しました。", , "FMデータ変換")
        Else
            MsgBox("[" & ford & "]の変換処理に失敗しました。", , "FMデータ変換")
        End If
    End Function

    ''' <summary>
    ''' Grows FM's field array to 100 entries and fills the slots after MaxFldQ with driver defaults
    ''' from DrvPrDefault; with MaxFldQ 40 these are fields 41 to 100 (indices 40 to 99).
    ''' </summary>
    Public Function ConvFmFldEx(ByVal FM As mdlDvPr.FmDvStrct) As Short
        Dim DEF As mdlDvPr.DrvPrStrct
        DrvPrDefault(DEF)
        ReDim Preserve FM.FldDt(100 - 1)       '拡張
        For i As Short = MaxFldQ + 1 To 100
            FM.FldDt(i - 1) = DEF             'データ初期化
        Next
    End Function

End Module
