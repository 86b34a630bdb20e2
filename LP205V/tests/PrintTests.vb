Imports System.IO
Imports System.Linq
Imports System.Text.RegularExpressions

' J: the label file, the preview and printing (mdlDvPr), with barcode and QR fields.
Public Class PrintTests
    ' A 100 x 50 mm label: text (Japanese), line and image; with bc also a JAN turned 90°, a JAN
    ' with bad data and a QR code.
    Private Shared Function MakeLabel(ByVal bc As Boolean, ByRef pr As PrSnStrct) As FmDvStrct
        Dim fm As FmDvStrct
        Dim dt() As String = {"日本語テキスト", "(罫線)", "(画像)p.png", "490123456789", "12345ABC", "QRコード 123"}
        Dim ty() As Short = {0, 2, 3, 1, 1, 1}, x() As Single = {5, 5, 70, 5, 40, 70}, y() As Single = {5, 48, 5, 42, 15, 25}
        GetFmNewDt(fm)
        fm.FmNam = "ラベル"
        fm.fldQ = If(bc, 6, 3)
        pr.Initialize()
        For i = 0 To fm.fldQ - 1
            fm.FldDt(i).FldType = ty(i)
            fm.FldDt(i).x = x(i)
            fm.FldDt(i).y = y(i)
            pr.PrDt(i) = dt(i)
        Next
        fm.FldDt(1).ImgWidth = 900
        fm.FldDt(2).FontName = "p.png"
        fm.FldDt(2).ImgWidth = 200
        fm.FldDt(2).ImgHeight = 100
        fm.FldDt(3).Rot = 1
        fm.FldDt(5).BcType = 12
        fm.FldDt(5).Element = 0.5
        Using b As New Bitmap(40, 20), g = Graphics.FromImage(b)
            g.Clear(Color.Black)
            b.Save(DataPath & "images/p.png", Imaging.ImageFormat.Png)
        End Using
        GetRealPrDt(fm, pr)
        Return fm
    End Function

    ' Draws the label on a bitmap as PreViewOn does, at zoom 3; box(i) is DspFld(i) grown by m.
    Private Shared Function Preview(ByRef fm As FmDvStrct, ByRef pr As PrSnStrct, ByVal m As Integer, ByRef box() As Rectangle) As Bitmap
        Dim bmp As New Bitmap(1200, 600)
        Using g = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            SetPreView(Forms.frmMain.picLabel)
            PicZoom = 3
            DrvPrintSheet(g, fm, pr.RealDt)
            ReSetPreView()
        End Using
        box = DspFld.Take(DspFldQ).Select(Function(r) Rectangle.Inflate(Rectangle.Round(RectangleF.FromLTRB(
            Math.Min(r.Left, r.Right), Math.Min(r.Top, r.Bottom), Math.Max(r.Left, r.Right), Math.Max(r.Top, r.Bottom))), m, m)).ToArray()
        Return bmp
    End Function

    <Fact>
    Public Sub LabelWithTextLineImageReadsBackWhole()
        Ui.Run(Sub()
                   StartIn("prfile")
                   Dim pr, back As PrSnStrct
                   Dim rd As FmDvStrct
                   Dim fm = MakeLabel(False, pr)
                   back.Initialize()
                   Assert.Equal(CShort(0), FmAllWrite(DataPath, FmPrimV, "ラベル", fm, pr))
                   Assert.Equal(CShort(0), FmAllRead(DataPath, FmPrimV, "ラベル", rd, back))
                   Assert.Equal("ラベル", RTrim(rd.FmNam))
                   Assert.Equal(fm.fldQ, rd.fldQ)
                   For i = 0 To fm.fldQ - 1
                       Assert.Equal(pr.PrDt(i), back.PrDt(i))
                       Assert.Equal(RTrim(fm.FldDt(i).FontName), RTrim(rd.FldDt(i).FontName))
                       rd.FldDt(i).FontName = fm.FldDt(i).FontName
                       Assert.Equal(fm.FldDt(i), rd.FldDt(i))
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub PreviewDrawsFieldsWhereDspFldSays()
        Ui.Run(Sub()
                   StartIn("prview")
                   Dim pr As PrSnStrct
                   Dim fm = MakeLabel(False, pr)
                   Dim box() As Rectangle
                   Using bmp = Preview(fm, pr, 3, box)
                       Dim inside(2) As Integer
                       For y = 0 To bmp.Height - 1
                           For x = 0 To bmp.Width - 1
                               If bmp.GetPixel(x, y).GetBrightness() > 0.5 Then Continue For
                               Dim p As New Point(x, y)
                               Assert.True(box.Any(Function(r) r.Contains(p)), $"ink at {p} outside every field")
                               For i = 0 To 2
                                   If box(i).Contains(p) Then inside(i) += 1
                               Next
                           Next
                       Next
                       Assert.All(inside, Sub(n) Assert.True(n > 500))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub BarcodeAndQrDecodeBadDataLeftEmpty()
        Ui.Run(Sub()
                   StartIn("prbc")
                   Dim pr As PrSnStrct
                   Dim fm = MakeLabel(True, pr)
                   Dim box() As Rectangle
                   Using bmp = Preview(fm, pr, 30, box)
                       Dim rd As New ZXing.BarcodeReader With {.AutoRotate = True}
                       Dim read = Function(i As Integer) rd.Decode(bmp.Clone(Rectangle.Intersect(box(i), New Rectangle(Point.Empty, bmp.Size)), bmp.PixelFormat))?.Text
                       Assert.True(DspFld(3).Height < -200)
                       Assert.Equal("4901234567894", read(3))
                       Assert.Equal("QRコード 123", read(5))
                       Assert.Equal(SizeF.Empty, DspFld(4).Size)
                       Assert.Null(read(4))
                   End Using
               End Sub)
    End Sub

    ' The PDF that print makes in the cups-pdf queue's folder (Out in its settings, ${HOME} being
    ' the printing user's home in the user database): the queue is let run empty first, and the
    ' file taken is the one that was not there before.
    Private Shared Function PrintedPdf(ByVal print As Action) As String
        Dim home = File.ReadLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(u) u(0) = Environment.UserName)(5)
        Dim dir = File.ReadLines("/etc/cups/cups-pdf.conf").Last(Function(l) l.StartsWith("Out ")).Substring(4).Trim().Replace("${HOME}", home)
        Dim idle = Function()
                       Dim p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("lpstat", "-o") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                       Dim jobs = p.StandardOutput.ReadToEnd()
                       p.WaitForExit()
                       Return jobs.Trim() = ""
                   End Function
        For n = 1 To 120
            If idle() Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Dim before = If(IO.Directory.Exists(dir), IO.Directory.GetFiles(dir, "*.pdf"), {})
        print()
        For n = 1 To 120
            Threading.Thread.Sleep(500)
            If Not idle() OrElse Not IO.Directory.Exists(dir) Then Continue For
            Dim made = IO.Directory.GetFiles(dir, "*.pdf").Except(before).ToArray()
            If made.Length > 0 Then Return made.Single()
        Next
        Throw New TimeoutException("no PDF from the print")
    End Function

    ' The pages of a PDF as ghostscript draws them, in grey at 50 dpi, one PNG file each.
    Private Shared Function Pages(ByVal pdf As String) As Byte()()
        Dim dir = Path.Combine(Path.GetTempPath(), "lp205v-tests", "pages")
        If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        IO.Directory.CreateDirectory(dir)
        Diagnostics.Process.Start("gs", $"-q -dNOPAUSE -dBATCH -sDEVICE=pnggray -r50 -sOutputFile={dir}/p%03d.png ""{pdf}""").WaitForExit()
        Return IO.Directory.GetFiles(dir).OrderBy(Function(f) f).Select(Function(f) File.ReadAllBytes(f)).ToArray()
    End Function

    ' Also the barcode label printed: its JAN and QR code reach the PDF as pictures. On a sheet of
    ' 110 labels the print dialog takes a start position past 100.
    <Fact>
    Public Sub SheetPrintOfTwoLabelsIsOnePdfPage()
        Ui.Run(Sub()
                   StartIn("prsheet")
                   Dim pr As PrSnStrct
                   Dim fm = MakeLabel(True, pr)
                   fm.PPx = 210 : fm.PPy = 60 : fm.LblXq = 2 : fm.LxInt = 5 : fm.Lmgn = 2.5 : fm.Tmgn = 5
                   Forms.frmMain.FormInit(False, True, 1)     'StartPrcs' steps after MainPrcs
                   Forms.frmMain.FormSet(1)
                   Dim snF As Boolean
                   Dim pdf = PrintedPdf(Sub() Assert.Equal(CShort(2), SheetPrint(fm, pr, 2, 0, snF, 1)))
                   Dim s = File.ReadAllText(pdf, Text.Encoding.GetEncoding(28591))
                   Assert.Equal(1, Regex.Matches(s, "/Type\s*/Page(?!s)").Count)
                   ' The JAN and the QR code, one picture each for both labels (the small image goes inline).
                   Assert.Equal(2, Regex.Matches(s, "/Subtype\s*/Image").Count)
                   fm.LblXq = 11 : fm.LblYq = 10
                   Dim shown As Decimal
                   WhenShown(Function() Forms.frmPrStart,
                             Sub(f)
                                 Forms.frmPrStart.udPos.Value = 100
                                 Forms.frmPrStart.udPos.UpButton()
                                 shown = Forms.frmPrStart.udPos.Value
                                 Forms.frmPrStart.cmdCancel.PerformClick()
                             End Sub)
                   SnglPrint(fm, pr, snF)
                   Assert.Equal(101D, shown)
               End Sub)
    End Sub

    ' 2 sheets of a label without a serial are one print of 2 pages; the second page is
    ' drawn as the first.
    <Fact>
    Public Sub TwoSheetsOfOneLabelAreTwoSamePages()
        Ui.Run(Sub()
                   StartIn("prpages")
                   Dim pr As PrSnStrct
                   Dim fm = MakeLabel(True, pr)
                   Forms.frmMain.FormInit(False, True, 1)
                   Forms.frmMain.FormSet(1)
                   Dim snF As Boolean
                   Dim pg = Pages(PrintedPdf(Sub() Assert.Equal(CShort(2), SheetPrint(fm, pr, 2, 0, snF, 1))))
                   Assert.Equal(2, pg.Length)
                   Using b As New Bitmap(New MemoryStream(pg(0)))
                       Assert.True(Enumerable.Range(0, b.Width * b.Height).Count(Function(i) b.GetPixel(i Mod b.Width, i \ b.Width).R < 128) > 500)
                   End Using
                   Assert.True(pg(0).SequenceEqual(pg(1)), "page 2 is not drawn as page 1")
               End Sub)
    End Sub
End Class
