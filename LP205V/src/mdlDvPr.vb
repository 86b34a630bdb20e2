''' <summary>
''' Label driver: the label record (random-file layout), the drawing of a label on the preview and
''' on paper, and the printer and paper lists. Positions and sizes are in mm; LfWidth, FontPitch,
''' LineWidth, ImgWidth and ImgHeight are in tenths of a mm.
''' </summary>
Module mdlDvPr

    Public MaxFldQ As Short = 100                    'ﾌｨｰﾙﾄﾞ最大数(40 or 100)
    Public PrDataLen As Integer = 3024               '印字内容ﾃﾞｰﾀ長
    Public FmDvFileLen As Integer = GetFmFileLen()   'ﾌｫｰﾏｯﾄﾌｧｲﾙ ﾚｺｰﾄﾞ長
    Public PrFileLen As Integer = GetPrFileLen()     '印字内容ﾌｧｲﾙ ﾚｺｰﾄﾞ長
    Public FmAllFileLen As Integer = GetFmAllFileLen() '一括管理ﾌｧｲﾙ(.lpv) ﾚｺｰﾄﾞ長

    Public PicZoom As Single = 1                     'ﾌﾟﾚﾋﾞｭｰ倍率
    Public DspFld() As RectangleF                    'ﾌﾟﾚﾋﾞｭｰ上のﾌｨｰﾙﾄﾞ枠(pixel)
    Public DspFldQ As Short
    Public ImageFilePath As String                   'ｲﾒｰｼﾞｷﾞｬﾗﾘｰ
    Public WithEvents pdcPrinter As New Printing.PrintDocument

    Public FldTypeName() As String = {"文字", "バーコード", "ライン", "イメージ"}
    ' Index = BcType; QR is stored as 12 and listed last. 1, 3 and 4 take a thick-bar correction
    ' in % (multi-width symbols; frmString tests them as "1 Or 4 Or 3", JAN13 with JAN8), 2 and 5
    ' a thick/thin ratio (two-width symbols); NW7 has the start/stop characters. See DrawBcFld.
    Public BcTypeName() As String = {"", "JAN13", "NW7", "CODE128", "JAN8", "CODE39", "QR"}
    Public QrLevel() As String = {"L", "M", "Q", "H"}

    Public Enum FldType
        FldText = 0        '文字
        FldBarcode = 1     'ﾊﾞｰｺｰﾄﾞ
        FldLine = 2        'ﾗｲﾝ
        FldImage = 3       'ｲﾒｰｼﾞ
        AllFld = 4         'ﾌｨｰﾙﾄﾞ種類数
    End Enum

    ' Called after each label of a multi-label sheet with the labels printed since DrvPrInitRO.
    Public Delegate Function DrvPrNextPrcs(ByVal PrintQ As Integer, ByVal pFM As FmDvStrct, ByRef RealDt() As String) As Short

    Public Structure DrvPrStrct
        Dim FldType As Short          '0=文字 1=ﾊﾞｰｺｰﾄﾞ 2=ﾗｲﾝ 3=ｲﾒｰｼﾞ
        Dim Atrbt As Short            '0=通常 1=固定 2=背景 (+10=印字なし)
        Dim x As Single               '左上(mm)
        Dim y As Single
        Dim Rot As Short              '0,1,2,3 = 0,90,180,270°(左回り)
        Dim Pos As Short              '0=左寄せ 1=中央 2=右寄せ 3=均等割付
        Dim FldLen As Short           '文字列巾(半角桁数)
        Dim LfWidth As Short          '行間隔
        <VBFixedString(30)> Dim FontName As String  'ﾌｫﾝﾄ名("@"=縦書き) / ｲﾒｰｼﾞﾌｧｲﾙ名
        Dim FontSize As Short         'ﾎﾟｲﾝﾄ
        Dim FontWdRatio As Single     '横/縦比(0=自動)
        Dim FontPitch As Short        '文字間隔
        Dim FontBold As Boolean
        Dim FontItalic As Boolean
        Dim FontUnderline As Boolean
        Dim FontStrikethrough As Boolean
        Dim FontForeColor As Integer  'ARGB
        Dim BcType As Short           '1-5, 12=QR
        Dim Element As Double         '細ﾊﾞｰ巾(mm)
        Dim BarHeight As Double
        Dim BarRatio As Double        '太ﾊﾞｰ/細ﾊﾞｰ
        Dim BlackRatio As Short       '太ﾊﾞｰ補正(%)
        Dim BarColor As Integer
        Dim Message As Short          'OCR文字 0=有 1=無
        Dim CheckChar As Short        'ﾁｪｯｸﾃﾞｼﾞｯﾄ 0=有 1=無
        Dim CharWidth As Double       'OCR文字(0=自動)
        Dim CharHeight As Double
        Dim CheckPattern As Short
        <VBFixedString(1)> Dim StartChar As String  'NW7 a-d
        <VBFixedString(1)> Dim StopChar As String
        Dim QrModel As Short          '1,2
        Dim QrLevel As Short          '0-3 = L,M,Q,H
        Dim LineType As Short         'ﾗｲﾝ種類 / ｲﾒｰｼﾞ:比率保存
        Dim LineWidth As Short        '0=最細線
        Dim ImgWidth As Short         'ﾗｲﾝ長さ / ｲﾒｰｼﾞｻｲｽﾞ(0=元ｻｲｽﾞ)
        Dim ImgHeight As Short
    End Structure

    Public Structure FmDvStrct
        <VBFixedString(30)> Dim FmNam As String  '登録名
        Dim rec As Short              'ﾌｫｰﾏｯﾄ ﾚｺｰﾄﾞNo.
        Dim PPtype As Short           '用紙(PaperSize.RawKind)
        Dim PPx As Single             '用紙ｻｲｽﾞ
        Dim PPy As Single
        Dim Lx As Single              'ﾗﾍﾞﾙｻｲｽﾞ
        Dim Ly As Single
        Dim Lmgn As Single            '左余白
        Dim Tmgn As Single            '上余白
        Dim Drct As Short             '印字向き 0=縦 1=横(ﾍﾟｰｼﾞごと左90°)
        Dim LblXq As Short            '横並び数
        Dim LblYq As Short            '縦並び数
        Dim LxInt As Single           '横間隔
        Dim LyInt As Single           '縦間隔
        Dim LoDrct As Short           '優先印刷 0=横方向 1=縦方向
        Dim LabelRatio As Single      '表示倍率
        Dim ScrlX As Single
        Dim ScrlY As Single
        Dim fldQ As Short
        Dim FldDt() As DrvPrStrct     'MaxFldQ 個
    End Structure

    Public Structure PrdtStrct
        <VBFixedString(30)> Dim PrNam As String
        Dim FmRec As Short
        <VBFixedString(3024)> Dim PrData As String  'PrDataLen
    End Structure

    Public Structure FmAllStrct   '.lpv 1ﾚｺｰﾄﾞ
        Dim FM As FmDvStrct
        Dim PR As PrdtStrct
    End Structure

    Public Structure PpSizeStrct
        Dim Name As String
        Dim Nm As Short               'PaperSize.RawKind
        Dim X As Single               'mm
        Dim Y As Single
    End Structure

    ' Bytes FilePut writes: one DrvPrStrct, and FmDvStrct without FldDt (88) plus the 10-byte
    ' descriptor of the dynamic FldDt array (2 + 8 per dimension).
    Private Const DrvPrLen As Integer = 138
    Private Const FmHeadLen As Integer = 98

    Private PrImgDpiOfst As Single = 1
    Private PrImgIntplt As Integer
    Private PrvPb As PictureBox                      'ﾌﾟﾚﾋﾞｭｰ中
    Private RoNext As DrvPrNextPrcs
    Private RoPrintQ As Integer
    Private PrFM As FmDvStrct                        '印刷中のﾃﾞｰﾀ
    Private PrDt() As String
    Private PrSheet, PrPos, PrCnt As Integer
    Private PrX, PrY As Single
    Private PrStopF As Boolean
    Private BcCtrl As Object                         'ﾊﾞｰｺｰﾄﾞ ｺﾝﾄﾛｰﾙ(BARCODE2Lib)
    Private BcErrF As Boolean

    Public Function GetFmFileLen() As Integer
        Return FmHeadLen + DrvPrLen * MaxFldQ
    End Function

    Public Function GetPrFileLen() As Integer
        Return 32 + PrDataLen
    End Function

    Public Function GetFmAllFileLen() As Integer
        Return GetFmFileLen() + GetPrFileLen()
    End Function

    Public Sub DrvPrDefault(ByRef DP As DrvPrStrct)
        DP = New DrvPrStrct
        With DP
            .FontName = "ＭＳ ゴシック"
            .FontSize = 12
            .FontForeColor = Color.Black.ToArgb
            .BarColor = .FontForeColor
            .BcType = 1
            .Element = 0.3
            .BarHeight = 10
            .BarRatio = 2.5
            .BlackRatio = 100
            .StartChar = "a"
            .StopChar = "a"
            .QrModel = 2
            .QrLevel = 1
            .LineWidth = 3
        End With
    End Sub

    Public Sub GetFmNewDt(ByRef FM As FmDvStrct)
        FM = New FmDvStrct
        With FM
            .FmNam = ""
            .Lx = 100 : .Ly = 50
            .PPx = 100 : .PPy = 50
            .LblXq = 1 : .LblYq = 1
            .LabelRatio = 1
            ReDim .FldDt(MaxFldQ - 1)
            For i As Integer = 0 To MaxFldQ - 1
                DrvPrDefault(.FldDt(i))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Only the generic printer (PrType 0) is driven here, so PRsimF, PrType, UnderPosF, the label
    ''' colour and the two options are not used.
    ''' </summary>
    Public Function DrvPrInit(ByVal PRsimF As Short, ByVal PrType As Short, ByVal UnderPosF As Short, ByVal Opt4 As Integer, ByVal LblBackColor As Integer, ByVal Opt6 As Boolean, ByVal ImagePath As String, ByVal ImgDpiOfst As Single, ByVal ImgIntplt As Integer) As Short
        ImageFilePath = ImagePath
        PrImgDpiOfst = ImgDpiOfst
        PrImgIntplt = ImgIntplt
        FmDvFileLen = GetFmFileLen()
        PrFileLen = GetPrFileLen()
        FmAllFileLen = GetFmAllFileLen()
        If BcCtrl Is Nothing Then
            BcCtrl = CreateObject("Barcode2.BarcodeCtrl")
            AddHandler CType(BcCtrl, BARCODE2Lib._IBarcodeCtrlEvents_Event).Error, AddressOf BcCtrl_Error
        End If
        Return 0
    End Function

    Public Sub DrvPrInitRO(ByVal NextPrcs As DrvPrNextPrcs)
        RoNext = NextPrcs
        RoPrintQ = 0
    End Sub

#Region "プリンタ・用紙"
    Public Function GetPrinterName(ByRef PrinterName() As String) As Short
        Dim n As Short = 0
        ReDim PrinterName(Printing.PrinterSettings.InstalledPrinters.Count - 1)
        For Each nm As String In Printing.PrinterSettings.InstalledPrinters
            PrinterName(n) = nm
            n += 1
        Next
        Return n
    End Function

    Public Function GetNowPrinter() As String
        Return pdcPrinter.PrinterSettings.PrinterName
    End Function

    ''' <summary>
    ''' An empty or unknown name keeps the current (default) printer. Returns 0 when the printer exists.
    ''' </summary>
    Public Function SetNowPrName(ByVal PrinterName As String) As Short
        PrinterName = RTrim(Replace(PrinterName, vbNullChar, ""))
        Dim kpName As String = pdcPrinter.PrinterSettings.PrinterName
        Try
            If PrinterName <> "" Then pdcPrinter.PrinterSettings.PrinterName = PrinterName
        Catch ex As NullReferenceException              'Mono: 未登録のﾌﾟﾘﾝﾀ名 (名前は入り、IsValid は False)
        End Try
        If pdcPrinter.PrinterSettings.IsValid Then Return 0
        pdcPrinter.PrinterSettings.PrinterName = kpName
        Return -1
    End Function

    ''' <summary>
    ''' Entry 0 is the user-defined size, then the current printer's papers rounded to 0.5 mm.
    ''' Returns the index of the last entry.
    ''' </summary>
    Public Function InitPaperSize(ByRef PPSZ() As PpSizeStrct) As Short
        Dim n As Short = 0
        ReDim PPSZ(0)
        PPSZ(0).Name = "ユーザー定義"
        For Each ps As Printing.PaperSize In pdcPrinter.PrinterSettings.PaperSizes
            If ps.Width > 0 And ps.Height > 0 Then
                n += 1
                ReDim Preserve PPSZ(n)
                With PPSZ(n)
                    .Name = ps.PaperName
                    .Nm = ps.RawKind
                    .X = Math.Round(ps.Width * 0.508) / 2
                    .Y = Math.Round(ps.Height * 0.508) / 2
                End With
            End If
        Next
        Return n
    End Function

    ''' <summary>
    ''' Index (1 to PPSZQ) of the first paper of size x by y, or -1 when none fits.
    ''' </summary>
    Public Function SrchPaperSize(ByVal x As Single, ByVal y As Single, ByVal PPSZ() As PpSizeStrct, ByVal PPSZQ As Short) As Short
        For i As Short = 1 To PPSZQ
            If Math.Abs(PPSZ(i).X - x) < 0.5 And Math.Abs(PPSZ(i).Y - y) < 0.5 Then Return i
        Next
        Return -1
    End Function
#End Region

#Region "プレビュー"
    Public Sub SetPreView(ByVal Pb As PictureBox)
        PrvPb = Pb
    End Sub

    Public Sub ReSetPreView()
        PrvPb = Nothing
    End Sub

    ''' <summary>
    ''' Draws the label into g at PicZoom (g in pixels). While a preview is set, fields marked "not
    ''' printed" are drawn too and DspFld gets each field's frame in zoomed pixels: X, Y are the
    ''' field's origin and Width, Height run the way the field is turned (negative for up or left).
    ''' </summary>
    Public Function DrvPrintSheet(ByVal g As Graphics, ByRef FM As FmDvStrct, ByRef RealDt() As String) As Short
        Dim st As Drawing2D.GraphicsState = g.Save()
        g.PageUnit = GraphicsUnit.Pixel
        g.ScaleTransform(g.DpiX / 25.4F * PicZoom, g.DpiY / 25.4F * PicZoom)
        DrawLabel(g, FM, RealDt, PrvPb IsNot Nothing)
        g.Restore(st)
        Return 0
    End Function

    Private Sub DrawLabel(ByVal g As Graphics, ByRef FM As FmDvStrct, ByRef RealDt() As String, ByVal PrvF As Boolean)
        Dim kx As Single = g.Transform.Elements(0), ky As Single = g.Transform.Elements(3)
        Dim sz As SizeF
        Dim st As Drawing2D.GraphicsState
        If PrvF Then ReDim DspFld(MaxFldQ - 1)
        For i As Integer = 0 To FM.fldQ - 1
            With FM.FldDt(i)
                If PrvF Or .Atrbt < 10 Then
                    st = g.Save()
                    g.TranslateTransform(.x, .y)
                    g.RotateTransform(-90 * .Rot)
                    sz = DrawFld(g, FM.FldDt(i), RealDt(i))
                    g.Restore(st)
                    If PrvF Then
                        Select Case .Rot
                            Case 1 : sz = New SizeF(sz.Height, -sz.Width)
                            Case 2 : sz = New SizeF(-sz.Width, -sz.Height)
                            Case 3 : sz = New SizeF(-sz.Height, sz.Width)
                        End Select
                        DspFld(i) = New RectangleF(.x * kx, .y * ky, sz.Width * kx, sz.Height * ky)
                    End If
                End If
            End With
        Next
        If PrvF Then DspFldQ = FM.fldQ
    End Sub

    ''' <summary>
    ''' Draws one field with its origin at (0, 0) in mm and returns its unturned size.
    ''' </summary>
    Private Function DrawFld(ByVal g As Graphics, ByRef DP As DrvPrStrct, ByVal dt As String) As SizeF
        Dim col As Color = Color.FromArgb(255, Color.FromArgb(DP.FontForeColor))
        Dim w As Single = DP.ImgWidth / 10.0F, h As Single = DP.ImgHeight / 10.0F
        Select Case DP.FldType
            Case FldType.FldText
                Return DrawText(g, DP, If(dt, ""), col)
            Case FldType.FldBarcode
                Return DrawBcFld(g, DP, If(dt, ""))
            Case FldType.FldLine
                ' Both lengths make a box, one of them 0 a straight line.
                Using pn As New Pen(col, DP.LineWidth / 10.0F)
                    pn.DashStyle = DP.LineType
                    If w = 0 Or h = 0 Then
                        g.DrawLine(pn, 0, 0, w, h)
                    Else
                        g.DrawRectangle(pn, 0, 0, w, h)
                    End If
                End Using
            Case FldType.FldImage
                ' Read through a stream: no file lock, and the path may use "\". A size of 0 takes
                ' the image's own size (times ImgDpiOfst) and is kept in the field.
                Try
                    Using img As Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(ImageFilePath & RTrim(DP.FontName))))
                        ' Mono gives 0 dpi for a picture that holds no resolution: it is taken at 96 dpi.
                        If img.HorizontalResolution = 0 Then CType(img, Bitmap).SetResolution(96, 96)
                        If DP.ImgWidth = 0 Then DP.ImgWidth = img.Width / img.HorizontalResolution * 254 * PrImgDpiOfst
                        If DP.ImgHeight = 0 Then DP.ImgHeight = img.Height / img.VerticalResolution * 254 * PrImgDpiOfst
                        w = DP.ImgWidth / 10.0F : h = DP.ImgHeight / 10.0F
                        Select Case PrImgIntplt
                            Case 0 : g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
                            Case 1 : g.InterpolationMode = Drawing2D.InterpolationMode.Bilinear
                            Case Else : g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        End Select
                        g.DrawImage(img, 0, 0, w, h)
                    End Using
                Catch ex As Exception
                End Try
        End Select
        Return New SizeF(w, h)
    End Function

    ''' <summary>
    ''' Lines split at line breaks. Pos 1 to 3 align each line over FldLen half-width characters
    ''' (half the font height times the width ratio each). Each character is drawn on its own at
    ''' (0, 0) of a moved origin as a filled outline, which Mono's printing needs (its DrawString
    ''' draws fonts too large on paper); a vertical ("@") font turns each full-width character left.
    ''' </summary>
    Private Function DrawText(ByVal g As Graphics, ByRef DP As DrvPrStrct, ByVal dt As String, ByVal col As Color) As SizeF
        Dim em As Single = DP.FontSize * 25.4F / 72          'ﾌｫﾝﾄの縦ｻｲｽﾞ(mm)
        Dim fnm As String = RTrim(Replace(If(DP.FontName, ""), vbNullChar, ""))
        Dim vt As Boolean = fnm.StartsWith("@")
        Dim rx As Single = If(DP.FontWdRatio > 0, DP.FontWdRatio, 1)
        Dim pt As Single = DP.FontPitch / 10.0F
        Dim ch, lf As Single
        Dim fw As Single = If(DP.Pos > 0, DP.FldLen * em * rx / 2, 0)
        Dim ln() As String = Split(Replace(dt, vbCrLf, vbLf), vbLf)
        Dim wmax, lw, cx, gap As Single
        Dim c As Integer
        Dim fs As FontStyle = If(DP.FontBold, FontStyle.Bold, 0) Or If(DP.FontItalic, FontStyle.Italic, 0) _
                              Or If(DP.FontUnderline, FontStyle.Underline, 0) Or If(DP.FontStrikethrough, FontStyle.Strikeout, 0)
        If em <= 0 Then Return SizeF.Empty
        If vt Then fnm = fnm.Substring(1)
        ' Widths are measured at 100 units and scaled: tiny sizes would be rounded.
        Using f As New Font(fnm, em, fs, GraphicsUnit.World), mf As New Font(fnm, 100, fs, GraphicsUnit.World),
              br As New SolidBrush(col), sf As New StringFormat(StringFormat.GenericTypographic), bm As New Bitmap(1, 1), mg As Graphics = Graphics.FromImage(bm)
            sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
            With f.FontFamily                                 '行の高さ = ﾌｫﾝﾄのｾﾙ高さ
                ch = em * (.GetCellAscent(fs) + .GetCellDescent(fs)) / .GetEmHeight(fs)
            End With
            lf = ch + DP.LfWidth / 10.0F
            For i As Integer = 0 To ln.Length - 1
                Dim cw(ln(i).Length) As Single
                lw = -pt
                For j As Integer = 0 To ln(i).Length - 1
                    cw(j) = mg.MeasureString(ln(i)(j), mf, 0, sf).Width * em / 100 * rx
                    lw += cw(j) + pt
                Next
                cx = 0 : gap = pt
                Select Case DP.Pos
                    Case 1 : cx = (fw - lw) / 2
                    Case 2 : cx = fw - lw
                    Case 3
                        If ln(i).Length > 1 Then gap += (fw - lw) / (ln(i).Length - 1) Else cx = (fw - lw) / 2
                End Select
                For j As Integer = 0 To ln(i).Length - 1
                    Dim st As Drawing2D.GraphicsState = g.Save()
                    g.TranslateTransform(cx, i * lf)
                    g.ScaleTransform(rx, 1)
                    c = AscW(ln(i)(j))
                    If vt And c > &HFF And (c < &HFF61 Or c > &HFF9F) Then
                        g.TranslateTransform(cw(j) / rx / 2, ch / 2)
                        g.RotateTransform(-90)
                        g.TranslateTransform(-cw(j) / rx / 2, -ch / 2)
                    End If
                    Using gp As New Drawing2D.GraphicsPath
                        gp.AddString(ln(i)(j), f.FontFamily, fs, em, PointF.Empty, sf)
                        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                        g.FillPath(br, gp)
                    End Using
                    g.Restore(st)
                    cx += cw(j) + gap
                Next
                wmax = Math.Max(wmax, Math.Max(fw, lw))
            Next
        End Using
        Return New SizeF(wmax, ch + (ln.Length - 1) * lf)
    End Function

    ''' <summary>
    ''' Barcode and QR fields, drawn by BARCODE2Lib's barcode control. BcType → ENUM_TYPE: 1 JAN13 →
    ''' tpJAN13, 2 NW7 → tpNW7, 3 CODE128 → tpCode128, 4 JAN8 → tpJAN8, 5 CODE39 → tpCode39, 12 QR →
    ''' tpQRCode. The control turns the symbol itself (rt90 = 90° left, as Rot), so g's turn is
    ''' undone and the symbol put where the turned field lies. An Error of the control leaves the
    ''' field empty.
    ''' </summary>
    Private Function DrawBcFld(ByVal g As Graphics, ByRef DP As DrvPrStrct, ByVal dt As String) As SizeF
        Dim tp() As BARCODE2Lib.ENUM_TYPE = {0, BARCODE2Lib.ENUM_TYPE.tpJAN13, BARCODE2Lib.ENUM_TYPE.tpNW7,
            BARCODE2Lib.ENUM_TYPE.tpCode128, BARCODE2Lib.ENUM_TYPE.tpJAN8, BARCODE2Lib.ENUM_TYPE.tpCode39}
        Dim pic As Image
        Dim w, h As Single
        With BcCtrl
            .Type = If(DP.BcType = 12, BARCODE2Lib.ENUM_TYPE.tpQRCode, tp(DP.BcType))
            .Rotate = CType(DP.Rot, BARCODE2Lib.ENUM_ROTATE)
            .Unit = BARCODE2Lib.ENUM_UNIT.utMM
            .Element = DP.Element
            .BarHeight = DP.BarHeight
            .BarRatio = DP.BarRatio
            .BlackRatio = DP.BlackRatio
            .BarColor = DP.BarColor
            .Message = CType(DP.Message, BARCODE2Lib.ENUM_MESSAGE)
            .CheckChar = CType(DP.CheckChar, BARCODE2Lib.ENUM_CHECKCHAR)
            .CharWidth = DP.CharWidth
            .CharHeight = DP.CharHeight
            .CheckPattern = CType(DP.CheckPattern, BARCODE2Lib.ENUM_CHECKPATTERN)
            .StartChar = DP.StartChar
            .StopChar = DP.StopChar
            .QRModel = CType(DP.QrModel - 1, BARCODE2Lib.ENUM_QRMODEL)
            .QRLevel = CType(DP.QrLevel, BARCODE2Lib.ENUM_QRLEVEL)
            BcErrF = False
            pic = .get_GetEnhMetaFile(dt)
        End With
        If BcErrF Or pic Is Nothing Then Return SizeF.Empty
        Using pic
            w = pic.Width / pic.HorizontalResolution * 25.4F
            h = pic.Height / pic.VerticalResolution * 25.4F
            g.RotateTransform(90 * DP.Rot)
            g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
            g.DrawImage(pic, If(DP.Rot = 2 Or DP.Rot = 3, -w, 0), If(DP.Rot = 1 Or DP.Rot = 2, -h, 0), w, h)
        End Using
        If DP.Rot Mod 2 = 1 Then Return New SizeF(h, w)
        Return New SizeF(w, h)
    End Function

    Private Sub BcCtrl_Error(ByRef err As BARCODE2Lib.ENUM_ERRORTYPE)
        BcErrF = True
    End Sub
#End Region

#Region "印刷"
    ''' <summary>
    ''' Prints through pdcPrinter to the current printer on paper PPx by PPy. StartPos 0: Sheet
    ''' pages of one label at (x, y). StartPos 1 or more: one page with Sheet labels from that
    ''' position (counted across first, or down first with LoDrct 1), at (x, y) plus the margins
    ''' and pitch. With Drct 1 the whole page is turned 90° left. Returns 0, or -1 on error.
    ''' </summary>
    Public Function DrvPrint(ByRef FM As FmDvStrct, ByRef RealDt() As String, ByVal Sheet As Integer, ByVal x As Single, ByVal y As Single, ByVal StartPos As Integer) As Short
        PrFM = FM : PrDt = RealDt
        PrSheet = Sheet : PrPos = StartPos : PrX = x : PrY = y
        PrCnt = 0 : PrStopF = False
        Try
            With pdcPrinter.DefaultPageSettings
                .Landscape = False
                .Margins = New Printing.Margins(0, 0, 0, 0)
                .PaperSize = New Printing.PaperSize("Custom", CInt(FM.PPx / 0.254), CInt(FM.PPy / 0.254))
            End With
            pdcPrinter.PrinterSettings.Copies = 1                 '部数はﾌﾟﾘﾝﾀの設定によらない
            pdcPrinter.Print()
        Catch ex As Exception
            Return -1
        End Try
        Return 0
    End Function

    Public Function DrvPrStop() As Short
        PrStopF = True
        Return 1
    End Function

    Private Sub pdcPrinter_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs) Handles pdcPrinter.PrintPage
        Dim g As Graphics = e.Graphics
        Dim c, r As Integer
        Dim st As Drawing2D.GraphicsState
        ' Mono hands every page of a document the same Graphics: each page starts from its state.
        Dim st0 As Drawing2D.GraphicsState = g.Save()
        g.PageUnit = GraphicsUnit.Display
        g.ScaleTransform(100 / 25.4F, 100 / 25.4F)           '1/100ｲﾝﾁ → mm
        If PrFM.Drct = 1 Then
            g.TranslateTransform(0, PrFM.PPy)
            g.RotateTransform(-90)
        End If
        If PrPos < 1 Then
            g.TranslateTransform(PrX, PrY)
            DrawLabel(g, PrFM, PrDt, False)
            PrCnt += 1
            e.HasMorePages = PrCnt < PrSheet And Not PrStopF
            g.Restore(st0)
            Exit Sub
        End If
        For n As Integer = PrPos - 1 To PrPos + PrSheet - 2
            If PrFM.LoDrct = 1 Then
                r = n Mod PrFM.LblYq : c = n \ PrFM.LblYq
            Else
                c = n Mod PrFM.LblXq : r = n \ PrFM.LblXq
            End If
            st = g.Save()
            g.TranslateTransform(PrX + PrFM.Lmgn + c * (PrFM.Lx + PrFM.LxInt), PrY + PrFM.Tmgn + r * (PrFM.Ly + PrFM.LyInt))
            DrawLabel(g, PrFM, PrDt, False)
            g.Restore(st)
            If RoNext IsNot Nothing Then RoPrintQ += 1 : RoNext(RoPrintQ, PrFM, PrDt)
            If PrStopF Then Exit For
        Next
        g.Restore(st0)
    End Sub
#End Region

End Module
