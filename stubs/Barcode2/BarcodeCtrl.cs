// Stands in for the server of the barcode ActiveX control (type library Barcode2, class BarcodeCtrl,
// ProgId Barcode2.BarcodeCtrl) that BARCODE2Lib wraps. There is no COM here: CreateObject finds this
// class by its ProgId. The symbols are encoded by ZXing.Net and drawn into a bitmap whose resolution
// gives it the set physical size. ZXing encodes QR model 2 only, so qrModel1 also draws model 2.
namespace Barcode2
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Linq;
    using System.Runtime.InteropServices;
    using BARCODE2Lib;
    using ZXing;
    using ZXing.OneD;
    using ZXing.QrCode;
    using ZXing.QrCode.Internal;
    using E = BARCODE2Lib.ENUM_ERRORTYPE;

    [ProgId("Barcode2.BarcodeCtrl")]
    [ClassInterface(ClassInterfaceType.None)]
    public class BarcodeCtrl : IBarcodeCtrl, _IBarcodeCtrlEvents_Event
    {
        const string NW7Chars = "0123456789-$:/.+ABCD", C39Chars = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%";

        public ENUM_TYPE Type { get; set; } = ENUM_TYPE.tpJAN13;
        /// <summary>Turn of the picture, counter-clockwise.</summary>
        public ENUM_ROTATE Rotate { get; set; }
        /// <summary>Unit of Element, BarHeight, CharWidth, CharHeight (utDot: 1/96 inch).</summary>
        public ENUM_UNIT Unit { get; set; }
        /// <summary>Narrow bar width, or the cell width of QR.</summary>
        public double Element { get; set; } = 0.33;
        public double BarHeight { get; set; } = 10;
        /// <summary>Wide/narrow ratio of ITF, NW7 and CODE39 (2.0 to 3.0).</summary>
        public double BarRatio { get; set; } = 2.5;
        /// <summary>Bar width correction of JAN, UPC and CODE128 in percent of a module (100 = none).</summary>
        public int BlackRatio { get; set; } = 100;
        /// <summary>Bar colour as Color.ToArgb.</summary>
        public int BarColor { get; set; } = Color.Black.ToArgb();
        /// <summary>msYes draws the human-readable text under the bars.</summary>
        public ENUM_MESSAGE Message { get; set; }
        /// <summary>ccYes adds the check character; ccNo: the data carries it where the type needs one.</summary>
        public ENUM_CHECKCHAR CheckChar { get; set; }
        /// <summary>Size of one human-readable character (0 = automatic).</summary>
        public double CharWidth { get; set; }
        public double CharHeight { get; set; }
        /// <summary>Check character method of NW7 (cpAuto = modulus 16).</summary>
        public ENUM_CHECKPATTERN CheckPattern { get; set; }
        /// <summary>NW7 start and stop characters, "a" to "d".</summary>
        public string StartChar { get; set; } = "a";
        public string StopChar { get; set; } = "a";
        public ENUM_QRMODEL QRModel { get; set; } = ENUM_QRMODEL.qrModel2;
        public ENUM_QRLEVEL QRLevel { get; set; } = ENUM_QRLEVEL.qrLevelM;

        public event _IBarcodeCtrlEvents_ErrorEventHandler Error;

        sealed class Bad : Exception { public readonly E Code; public Bad(E c) { Code = c; } }

        static void Need(bool ok, E code) { if (!ok) throw new Bad(code); }

        object Raise(E code)
        {
            Error?.Invoke(ref code);
            return null;
        }

        /// <summary>The symbol of bstrBarcode as a Bitmap at the set size, or null after Error.</summary>
        public object get_GetEnhMetaFile(string bstrBarcode)
        {
            try { return Draw(bstrBarcode ?? ""); }
            catch (Bad b) { return Raise(b.Code); }
            catch (ArgumentException) { return Raise(E.errSetMessage); }
            catch (WriterException) { return Raise(E.errQRSourceIsLarge); }
        }

        /// <summary>The check character the set type and CheckPattern give for bstrBarcode ("" for none).</summary>
        public string get_GetCheckChar(string bstrBarcode)
        {
            try
            {
                string d = bstrBarcode ?? "";
                int n = FixedLength();
                if (n > 0) { Need(d.Length == n || d.Length == n + 1, E.errSetMessage); d = d.Substring(0, n); }
                Need(d.Length > 0, E.errSetMessage);
                return Check(d);
            }
            catch (Bad b) { Raise(b.Code); return ""; }
        }

        // Digits before the check digit of the fixed-length types; 0 for the others.
        int FixedLength()
        {
            switch (Type)
            {
                case ENUM_TYPE.tpJAN8: case ENUM_TYPE.tpUPCE: return 7;
                case ENUM_TYPE.tpJAN13: return 12;
                case ENUM_TYPE.tpUPCA: return 11;
                case ENUM_TYPE.tpITF6: return 5;
                case ENUM_TYPE.tpITF14: return 13;
                case ENUM_TYPE.tpITF16: return 15;
                default: return 0;
            }
        }

        static bool Digits(string d) => d.All(c => c >= '0' && c <= '9');

        static int Mod10(string d, int w)
        {
            int s = 0;
            for (int i = 0; i < d.Length; i++) s += (d[d.Length - 1 - i] - '0') * (i % 2 == 0 ? w : 1);
            return (10 - s % 10) % 10;
        }

        // The check character of data d (without start, stop or check character).
        string Check(string d)
        {
            switch (Type)
            {
                case ENUM_TYPE.tpCode39:
                    Need(d.All(c => C39Chars.IndexOf(c) >= 0), E.errSetMessage);
                    return C39Chars[d.Sum(c => C39Chars.IndexOf(c)) % 43].ToString();
                case ENUM_TYPE.tpNW7:
                    Need(d.All(c => NW7Chars.IndexOf(c) >= 0 && NW7Chars.IndexOf(c) < 16), E.errSetMessage);
                    return NW7Check(d);
                case ENUM_TYPE.tpCode128: case ENUM_TYPE.tpQRCode: return "";
            }
            Need(Type >= ENUM_TYPE.tpJAN8 && Type <= ENUM_TYPE.tpITF, E.errSetType);
            Need(Digits(d), E.errSetMessage);
            if (Type == ENUM_TYPE.tpUPCE)
            {
                Need(d[0] <= '1', E.errSetMessage);
                d = UPCEReader.convertUPCEtoUPCA(d).Substring(0, 11);
            }
            return Mod10(d, 3).ToString();
        }

        string NW7Check(string d)
        {
            var p = CheckPattern;
            Need(p >= ENUM_CHECKPATTERN.cpAuto && p <= ENUM_CHECKPATTERN.cpRz, E.errSetCheckPattern);
            if (p == ENUM_CHECKPATTERN.cpAuto || p == ENUM_CHECKPATTERN.cpMd16)
            {
                // Modulus 16 over the values of all characters, start and stop (A-D = 16-19) included.
                int s = NW7Chars.IndexOf(StartCode(StartChar, E.errSetStartChar)) + NW7Chars.IndexOf(StartCode(StopChar, E.errSetStopChar));
                s += d.Sum(c => NW7Chars.IndexOf(c));
                return NW7Chars[(16 - s % 16) % 16].ToString();
            }
            Need(Digits(d), E.errSetCheckPattern);
            int sum = 0, v;
            switch (p)
            {
                case ENUM_CHECKPATTERN.cpMd10W2: return Mod10(d, 2).ToString();
                case ENUM_CHECKPATTERN.cpMd10W3: return Mod10(d, 3).ToString();
                case ENUM_CHECKPATTERN.cpRz:
                    // Luhn: weights 2,1 from the right, the digits of each product summed.
                    for (int i = 0; i < d.Length; i++) { v = (d[d.Length - 1 - i] - '0') * (i % 2 == 0 ? 2 : 1); sum += v / 10 + v % 10; }
                    return ((10 - sum % 10) % 10).ToString();
                case ENUM_CHECKPATTERN.cp7DR:
                    // The remainder of the number divided by 7.
                    foreach (char c in d) sum = (sum * 10 + c - '0') % 7;
                    return sum.ToString();
                default:
                    // Modulus 11: weights 2 to 7 repeating from the right; the weighted form uses 2, 3, 4...
                    // without repeat. A check of 10 is written 0.
                    for (int i = 0; i < d.Length; i++)
                        sum += (d[d.Length - 1 - i] - '0') * (p == ENUM_CHECKPATTERN.cpMd11 ? 2 + i % 6 : 2 + i);
                    return ((11 - sum % 11) % 11 % 10).ToString();
            }
        }

        static string StartCode(string s, E code)
        {
            s = (s ?? "").Trim().ToUpperInvariant();
            Need(s.Length == 1 && "ABCD".Contains(s), code);
            return s;
        }

        // Encodes d and draws the symbol; the picture's resolution makes its size the set one.
        Bitmap Draw(string d)
        {
            Need(Unit >= ENUM_UNIT.utMM && Unit <= ENUM_UNIT.utDot, E.errUnitType);
            Need(Rotate >= ENUM_ROTATE.rt0 && Rotate <= ENUM_ROTATE.rt270, E.errSetRotate);
            double mm = new[] { 1, 25.4, 25.4 / 72, 25.4 / 96 }[(int)Unit], e = Element * mm;
            Need(e > 0, E.errSetElement);
            // Whole pixels per narrow element: 3 to 10, near 600 dpi.
            int ppm = Math.Max(3, Math.Min(10, (int)Math.Round(e * 600 / 25.4)));
            double px = ppm / e;
            using var ink = new SolidBrush(Color.FromArgb(255, Color.FromArgb(BarColor)));
            Bitmap bmp;
            if (Type == ENUM_TYPE.tpQRCode)
            {
                Need(d.Length > 0, E.errQRSourceIsEmpty);
                Need(QRModel == ENUM_QRMODEL.qrModel1 || QRModel == ENUM_QRMODEL.qrModel2, E.errQRModel);
                Need(QRLevel >= ENUM_QRLEVEL.qrLevelL && QRLevel <= ENUM_QRLEVEL.qrLevelH, E.errQRLevel);
                var hints = new Dictionary<EncodeHintType, object>
                {
                    { EncodeHintType.ERROR_CORRECTION, new[] { ErrorCorrectionLevel.L, ErrorCorrectionLevel.M, ErrorCorrectionLevel.Q, ErrorCorrectionLevel.H }[(int)QRLevel] },
                    { EncodeHintType.CHARACTER_SET, "Shift_JIS" }, { EncodeHintType.DISABLE_ECI, true }, { EncodeHintType.MARGIN, 0 },
                };
                var m = new QRCodeWriter().encode(d, BarcodeFormat.QR_CODE, 0, 0, hints);
                bmp = new Bitmap(m.Width * ppm, m.Height * ppm);
                using (var g = Graphics.FromImage(bmp))
                    for (int y = 0; y < m.Height; y++)
                        for (int x = 0; x < m.Width; x++)
                            if (m[x, y]) g.FillRectangle(ink, x * ppm, y * ppm, ppm, ppm);
            }
            else
            {
                string text = Compose(d, out string content);
                // UPC-A is drawn as the EAN-13 of "0" and its 12 digits, which has the same bars.
                bool[] code = Writer().encode(Type == ENUM_TYPE.tpUPCA ? "0" + content : content);
                bool two = Type >= ENUM_TYPE.tpITF6 && Type <= ENUM_TYPE.tpCode39;
                Need(!two || BarRatio >= 2 && BarRatio <= 3, E.errSetBarRatio);
                Need(two || BlackRatio > 0 && BlackRatio < 200, E.errSetBlackRatio);
                double h = BarHeight * mm, gain = two ? 0 : (BlackRatio - 100) / 100.0;
                Need(h > 0, E.errSetBarHeight);
                // Runs of ZXing's modules become elements: narrow/wide for the two-width types, else n modules.
                var bars = new List<(bool dark, double x, double w)>();
                double at = 0;
                for (int i = 0, j; i < code.Length; i = j)
                {
                    for (j = i; j < code.Length && code[j] == code[i]; j++) { }
                    double w = two ? (j - i == 1 ? 1 : BarRatio) : j - i;
                    bars.Add((code[i], at, w));
                    at += w;
                }
                double width = at + Math.Max(0, gain), ch = 0, cw = 0, gap = 0;
                bool msg = Message == ENUM_MESSAGE.msYes;
                Need(msg || Message == ENUM_MESSAGE.msNo, E.errSetMessage);
                if (msg)
                {
                    Need(CharHeight >= 0, E.errSetCharHeight);
                    Need(CharWidth >= 0, E.errSetCharWidth);
                    ch = CharHeight > 0 ? CharHeight * mm : 9 * e;
                    cw = CharWidth > 0 ? CharWidth * mm : Math.Min(ch * 0.6, width * e / text.Length);
                    gap = ch * 0.2;
                }
                bmp = new Bitmap((int)Math.Ceiling(width * ppm), (int)Math.Ceiling((h + gap + ch) * px));
                using (var g = Graphics.FromImage(bmp))
                {
                    foreach (var b in bars.Where(b => b.dark))
                    {
                        int x0 = (int)Math.Round(b.x * ppm), x1 = (int)Math.Round((b.x + b.w + gain) * ppm);
                        g.FillRectangle(ink, x0, 0, x1 - x0, (int)Math.Round(h * px));
                    }
                    if (msg)
                        using (var path = new GraphicsPath())
                        {
                            // The text's outline is stretched to CharWidth per character by CharHeight, centred.
                            path.AddString(text, FontFamily.GenericMonospace, 0, 100, new PointF(0, 0), StringFormat.GenericTypographic);
                            var r = path.GetBounds();
                            double tw = cw * text.Length * px, th = ch * px;
                            var t = new Matrix();
                            t.Translate((float)((bmp.Width - tw) / 2), (float)((h + gap) * px));
                            t.Scale((float)(tw / r.Width), (float)(th / r.Height));
                            t.Translate(-r.X, -r.Y);
                            path.Transform(t);
                            g.SmoothingMode = SmoothingMode.AntiAlias;
                            g.FillPath(ink, path);
                        }
                }
            }
            bmp.RotateFlip(new[] { RotateFlipType.RotateNoneFlipNone, RotateFlipType.Rotate270FlipNone, RotateFlipType.Rotate180FlipNone, RotateFlipType.Rotate90FlipNone }[(int)Rotate]);
            bmp.SetResolution((float)(px * 25.4), (float)(px * 25.4));
            return bmp;
        }

        // Checks d for the type, adds the check character where CheckChar asks for it, and gives the
        // human-readable text; content is what ZXing encodes (with NW7's start and stop).
        string Compose(string d, out string content)
        {
            Need(d.Length > 0, E.errSetMessage);
            Need(CheckChar == ENUM_CHECKCHAR.ccYes || CheckChar == ENUM_CHECKCHAR.ccNo, E.errSetCheckChar);
            bool cc = CheckChar == ENUM_CHECKCHAR.ccYes;
            int n = FixedLength();
            if (n > 0)
            {
                // The check digit is part of these types: added, or the data's last digit must be it.
                Need(Digits(d) && d.Length == (cc ? n : n + 1), E.errSetMessage);
                string c = Check(d.Substring(0, n));
                if (cc) d += c; else Need(d.EndsWith(c), E.errSetCheckChar);
            }
            else
            {
                // Without a check character NW7's data is left to ZXing's own check (not the pattern's).
                if (cc) d += Check(d); else if (Type != ENUM_TYPE.tpNW7) Check(d);
                Need(Type != ENUM_TYPE.tpITF || d.Length % 2 == 0, E.errSetMessage);
            }
            content = Type == ENUM_TYPE.tpNW7 ? StartCode(StartChar, E.errSetStartChar) + d + StartCode(StopChar, E.errSetStopChar) : d;
            return d;
        }

        OneDimensionalCodeWriter Writer()
        {
            switch (Type)
            {
                case ENUM_TYPE.tpJAN8: return new EAN8Writer();
                case ENUM_TYPE.tpJAN13: case ENUM_TYPE.tpUPCA: return new EAN13Writer();
                case ENUM_TYPE.tpUPCE: return new UPCEWriter();
                case ENUM_TYPE.tpNW7: return new CodaBarWriter();
                case ENUM_TYPE.tpCode39: return new Code39Writer();
                case ENUM_TYPE.tpCode128: return new Code128Writer();
                default: return new ITFWriter();
            }
        }

        // Members nothing here calls.
        public void let_Font(stdole.IFontDisp ppFont) => throw new NotSupportedException();
        public void BarPrint(object Printer, double cx, double cy, string bstrBarcode) => throw new NotSupportedException();
        public void SaveFile(string bstrFileName, object lpPicture) => throw new NotSupportedException();
        public void Clipboard(object lpPicture) => throw new NotSupportedException();
        public object get_GetMetaFile(string bstrBarcode) => throw new NotSupportedException();
        public void About() => throw new NotSupportedException();
        public void BarPrintFromDC(ref _RemotableHandle hDC, double cx, double cy, string bstrBarcode) => throw new NotSupportedException();
        public void SetDpifromDC(ref _RemotableHandle hDC) => throw new NotSupportedException();
        public void ValueB(object varValue, int nLength) => throw new NotSupportedException();
        public void ValueB2(ref byte lpbValue, int nLength) => throw new NotSupportedException();
        public void SetOnErrorProc(int OnErrorProc, int lParam) => throw new NotSupportedException();
        public tagSIZE get_GetSize(int nMapMode) => throw new NotSupportedException();
    }
}
