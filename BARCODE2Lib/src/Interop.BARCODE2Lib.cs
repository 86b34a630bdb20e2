/*
 * Declares the managed view of a COM barcode control so C# code can create it, call its drawing,
 * export and lookup methods, and receive its errors as a .NET event. The integer enums hold the
 * option values and the error codes that cross the COM boundary. A caller creates the object
 * through the BarcodeCtrl coclass interface and calls methods whose strings marshal as BSTR and
 * whose object arguments marshal as VARIANT or IUnknown. Errors come back through the Error member
 * of the _IBarcodeCtrlEvents source interface. _IBarcodeCtrlEvents_SinkHelper forwards each Error
 * call to a stored delegate. Warning CS1591 about missing XML comments on public members is
 * suppressed here and restored at the end.
 */
#pragma warning disable 1591

namespace BARCODE2Lib
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using stdole;


    /// <summary>
    /// The yes choice is 0 and the no choice is 1, as in ENUM_CHECKCHAR and ENUM_MESSAGE. This is
    /// the reverse of a bool-to-int conversion: Convert.ToInt32(true) gives 1, which is brNo here.
    /// </summary>
    public enum ENUM_BEARER : int
    {
        brYes = 0,
        brNo = 1,
    }

    public enum ENUM_CHECKCHAR : int
    {
        ccYes = 0,
        ccNo = 1,
    }

    /// <summary>
    /// cpAuto is 0, so a zero-initialised field or default(ENUM_CHECKPATTERN) selects it. The other
    /// patterns run from 1 to 7.
    /// </summary>
    public enum ENUM_CHECKPATTERN : int
    {
        cpAuto = 0,
        cpMd10W2 = 1,
        cpMd10W3 = 2,
        cpMd11 = 3,
        cpMd11W = 4,
        cpMd16 = 5,
        cp7DR = 6,
        cpRz = 7,
    }

    /// <summary>
    /// csNotSet is 0, so an unassigned value reads as not set. The three code sets run from 1 to 3.
    /// </summary>
    public enum ENUM_CODESET : int
    {
        csNotSet = 0,
        csCodeSetA = 1,
        csCodeSetB = 2,
        csCodeSetC = 3,
    }

    public enum ENUM_DCMODE : int
    {
        dcDisplay = 0,
        dcPrinter = 1,
    }

    /// <summary>
    /// Codes start at 5000, not at 0. default(ENUM_ERRORTYPE) is therefore 0, which has no name,
    /// and ToString prints "0". Codes fall into three bands: 5001 to 5027 for general settings and
    /// output, 5101 to 5119 for QR, and 5201 to 5212 for PDF. Any value in a gap, such as 5028 or
    /// 5100, has no member.
    /// </summary>
    public enum ENUM_ERRORTYPE : int
    {
        /// <summary>
        /// This is the only success value, so test an incoming code against errNoError and not
        /// against zero.
        /// </summary>
        errNoError = 5000,
        errClipBoard = 5001,
        errSaveFile = 5002,
        errCreateFile = 5003,
        errWriteFile = 5004,
        errSetType = 5005,
        errSetRotate = 5006,
        errUnitType = 5007,
        errSetCheckChar = 5008,
        errSetMessage = 5009,
        errSetBearer = 5010,
        errSetBarHeight = 5011,
        errSetBarRatio = 5012,
        errSetBlackRatio = 5013,
        errSetCharGap = 5014,
        errSetCharHeight = 5015,
        errSetCharWidth = 5016,
        errSetElement = 5017,
        errSetQuiet = 5018,
        errSetStartChar = 5019,
        errSetStopChar = 5020,
        errSetZoom = 5021,
        errSetPoint = 5022,
        errBarPrint = 5023,
        errOnSetMessage = 5024,
        errSetCodeSet = 5025,
        errSetCheckPattern = 5026,
        errSetDCMode = 5027,
        /// <summary>
        /// The QR band begins at 5101, with 1 as the hundreds digit. It ends at errQRMask, 5119.
        /// </summary>
        errQRModel = 5101,
        errQRType = 5102,
        errQRLevel = 5103,
        errQRConnectAct = 5104,
        errQRConnect = 5105,
        errQRSourceIsEmpty = 5106,
        errQRSourceIsLarge = 5107,
        errQRConnectPos = 5108,
        errQREscSeq = 5109,
        errQRECIAssin = 5110,
        errQRKanji = 5111,
        errQRNumChar = 5112,
        errQRAnkChar = 5113,
        errQRByteChar = 5114,
        errQRKanjiChar = 5115,
        errQRSymbolOver = 5116,
        errQRConnectMode = 5117,
        errQRTooManySymbol = 5118,
        errQRMask = 5119,
        /// <summary>
        /// The PDF band begins at 5201, with 2 as the hundreds digit. It ends at errPDFSymbolOver,
        /// 5212.
        /// </summary>
        errPDFModel = 5201,
        errPDFColumn = 5202,
        errPDFRow = 5203,
        errPDFLevel = 5204,
        errPDFAspectRatio = 5205,
        errPDFSourceIsEmpty = 5206,
        errPDFSourceIsLarge = 5207,
        errPDFGLIValue = 5208,
        errPDFNumChar = 5209,
        errPDFTextChar = 5210,
        errPDFByteChar = 5211,
        errPDFSymbolOver = 5212,
    }

    public enum ENUM_MESSAGE : int
    {
        msYes = 0,
        msNo = 1,
    }

    public enum ENUM_OBJECTMODE : int
    {
        omObject = 0,
        omControl = 1,
    }

    public enum ENUM_PDFMODEL : int
    {
        pdfDefault = 0,
        pdfEasy = 1,
    }

    public enum ENUM_QRCONNECT : int
    {
        qrNoConnect = 0,
        qrAutoConnect = 1,
        qrManualConnect = 2,
    }

    /// <summary>
    /// The four levels run from 0 to 3 in the order L, M, Q, H.
    /// </summary>
    public enum ENUM_QRLEVEL : int
    {
        qrLevelL = 0,
        qrLevelM = 1,
        qrLevelQ = 2,
        qrLevelH = 3,
    }

    /// <summary>
    /// qrAutoMask is 0. Each fixed mask is one more than its binary suffix read as a number:
    /// qrMask101 is 5 + 1 = 6, and qrMask111 is 7 + 1 = 8.
    /// </summary>
    public enum ENUM_QRMASK : int
    {
        qrAutoMask = 0,
        qrMask000 = 1,
        qrMask001 = 2,
        qrMask010 = 3,
        qrMask011 = 4,
        qrMask100 = 5,
        qrMask101 = 6,
        qrMask110 = 7,
        qrMask111 = 8,
    }

    public enum ENUM_QRMODEL : int
    {
        qrModel1 = 0,
        qrModel2 = 1,
    }

    /// <summary>
    /// Each member's value equals the number in its name, from 1 to 40, with 0 for automatic. So
    /// (ENUM_QRTYPE)25 is qrType25. Any int above 40 has no name.
    /// </summary>
    public enum ENUM_QRTYPE : int
    {
        qrAutoType = 0,
        qrType1 = 1,
        qrType2 = 2,
        qrType3 = 3,
        qrType4 = 4,
        qrType5 = 5,
        qrType6 = 6,
        qrType7 = 7,
        qrType8 = 8,
        qrType9 = 9,
        qrType10 = 10,
        qrType11 = 11,
        qrType12 = 12,
        qrType13 = 13,
        qrType14 = 14,
        qrType15 = 15,
        qrType16 = 16,
        qrType17 = 17,
        qrType18 = 18,
        qrType19 = 19,
        qrType20 = 20,
        qrType21 = 21,
        qrType22 = 22,
        qrType23 = 23,
        qrType24 = 24,
        qrType25 = 25,
        qrType26 = 26,
        qrType27 = 27,
        qrType28 = 28,
        qrType29 = 29,
        qrType30 = 30,
        qrType31 = 31,
        qrType32 = 32,
        qrType33 = 33,
        qrType34 = 34,
        qrType35 = 35,
        qrType36 = 36,
        qrType37 = 37,
        qrType38 = 38,
        qrType39 = 39,
        qrType40 = 40,
    }

    /// <summary>
    /// Each value times 90 gives the angle in the member's name: rt270 is 3, and 3 * 90 = 270.
    /// </summary>
    public enum ENUM_ROTATE : int
    {
        rt0 = 0,
        rt90 = 1,
        rt180 = 2,
        rt270 = 3,
    }

    /// <summary>
    /// Symbol kinds are numbered 0 to 13 in declaration order. An int outside that range casts
    /// without error but matches no member.
    /// </summary>
    public enum ENUM_TYPE : int
    {
        tpJAN8 = 0,
        tpJAN13 = 1,
        tpUPCA = 2,
        tpUPCE = 3,
        tpITF6 = 4,
        tpITF14 = 5,
        tpITF16 = 6,
        tpITF = 7,
        tpNW7 = 8,
        tpCode39 = 9,
        tpCode128 = 10,
        tpCustom = 11,
        tpQRCode = 12,
        tpPDF417 = 13,
    }

    /// <summary>
    /// Four unit choices from 0 to 3. utMM is 0, so it is the value a zeroed field holds.
    /// </summary>
    public enum ENUM_UNIT : int
    {
        utMM = 0,
        utInch = 1,
        utPoint = 2,
        utDot = 3,
    }

    /// <summary>
    /// An IDispatch-only source interface. The control reaches Error by dispatch id 1, not by
    /// position, so the DispId is what must stay fixed.
    /// </summary>
    [ComImport()]
    [Guid("5557654A-ECDD-48B9-A916-27AE584712B5")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _IBarcodeCtrlEvents
    {
        /// <summary>
        /// PreserveSig stops the runtime from wrapping this void method in HRESULT-to-exception
        /// handling. err is passed by reference, so a handler's write to it is what the control
        /// sees after the call returns.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1)]
        [PreserveSig]
        void Error([ComAliasName("BARCODE2Lib.ENUM_ERRORTYPE")] ref ENUM_ERRORTYPE err);
    }

    /// <summary>
    /// ComVisible(false) keeps the delegate out of COM. Its ref signature matches Error so a
    /// handler can read and replace the error code.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IBarcodeCtrlEvents_ErrorEventHandler([ComAliasName("BARCODE2Lib.ENUM_ERRORTYPE")] ref ENUM_ERRORTYPE err);

    /// <summary>
    /// Because of ClassInterfaceType.None, COM sees only _IBarcodeCtrlEvents on this object. Each
    /// instance carries one cookie value and one delegate.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IBarcodeCtrlEvents_SinkHelper : _IBarcodeCtrlEvents
    {
        /// <summary>
        /// Set to 0 by the constructor. Nothing in this class reads or changes it afterwards, and
        /// it is public so other code can keep a value per sink.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Holds a single delegate, which may be a multicast combination. It is null when nothing
        /// is attached.
        /// </summary>
        public _IBarcodeCtrlEvents_ErrorEventHandler m_ErrorDelegate;

        #region " _IBarcodeCtrlEvents  Implementation "

        /// <summary>
        /// When no delegate is stored, the call returns and the error is dropped without notice.
        /// Otherwise the delegate gets the same ref so its changes reach the control.
        /// </summary>
        public void Error(ref ENUM_ERRORTYPE a)
        {
            if (m_ErrorDelegate != null)
            {
                m_ErrorDelegate(ref a);
                return;
            }
        }
        #endregion

        /// <summary>
        /// Internal, so only code in this assembly creates sinks. The two assignments match the
        /// field defaults of 0 and null.
        /// </summary>
        internal _IBarcodeCtrlEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_ErrorDelegate = null;
        }
    }

    /// <summary>
    /// FDual with no InterfaceType attribute makes this a dual interface. Declaration order is
    /// therefore the vtable order, and moving or inserting a member breaks early-bound calls even
    /// when every DispId is unchanged.
    /// </summary>
    [ComImport()]
    [Guid("0D6A5860-53C8-444D-A1A2-9C6DC1147211")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public interface IBarcodeCtrl
    {
        /// <summary>
        /// SpecialName with the let_ prefix marks a by-value property put. DispId -512 is the
        /// standard stock Font id. The font travels as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(-512)]
        [SpecialName]
        void let_Font(
            [In, MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IFontDisp")]
            IFontDisp ppFont);
        /// <summary>
        /// Printer is marshaled as a VARIANT, because UnmanagedType.Struct on an object means
        /// VARIANT. The barcode text goes as a BSTR. cx and cy pass as plain doubles.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1)]
        void BarPrint(
            [In, MarshalAs(UnmanagedType.Struct)]
            object Printer,
            [In]
            double cx,
            [In]
            double cy,
            [In, MarshalAs(UnmanagedType.BStr)]
            string bstrBarcode);
        /// <summary>
        /// The file name goes as a BSTR and lpPicture as an IUnknown pointer. A null lpPicture
        /// passes a null pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(2)]
        void SaveFile(
            [In, MarshalAs(UnmanagedType.BStr)]
            string bstrFileName,
            [In, MarshalAs(UnmanagedType.IUnknown)]
            object lpPicture);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(3)]
        void Clipboard(
            [In, MarshalAs(UnmanagedType.IUnknown)]
            object lpPicture);
        /// <summary>
        /// A getter with an argument is a parameterized property, so C# calls it as a method with
        /// the barcode text. The returned IUnknown comes back as a runtime-wrapped object.
        /// </summary>
        [return: MarshalAs(UnmanagedType.IUnknown)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(5)]
        [SpecialName]
        object get_GetMetaFile(
            [In, MarshalAs(UnmanagedType.BStr)]
            string bstrBarcode);
        /// <summary>
        /// Same shape as get_GetMetaFile, using its own DispId 6.
        /// </summary>
        [return: MarshalAs(UnmanagedType.IUnknown)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(6)]
        [SpecialName]
        object get_GetEnhMetaFile(
            [In, MarshalAs(UnmanagedType.BStr)]
            string bstrBarcode);
        /// <summary>
        /// The returned BSTR is converted to a .NET string. FNonBrowsable hides the member from
        /// type browsers but does not stop calls.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(32)]
        [SpecialName]
        string get_GetCheckChar(
            [In ,MarshalAs(UnmanagedType.BStr)]
            string bstrBarcode);
        /// <summary>
        /// FHidden only hides the member from browsers. DispId -552 is the standard id for an About
        /// box.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(-552)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void About();
        /// <summary>
        /// The device context handle is passed by reference as a _RemotableHandle, so the caller
        /// supplies it through that struct's fields rather than as an IntPtr.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(54)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void BarPrintFromDC(
            [In, ComAliasName("BARCODE2Lib.wireHDC")]
            ref _RemotableHandle hDC,
            [In]
            double cx,
            [In]
            double cy,
            [In, MarshalAs(UnmanagedType.BStr)]
            string bstrBarcode);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(55)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void SetDpifromDC(
            [In, ComAliasName("BARCODE2Lib.wireHDC")]
            ref _RemotableHandle hDC);
        /// <summary>
        /// varValue is marshaled as a VARIANT, and its length goes separately as nLength.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(56)]
        void ValueB(
            [In, MarshalAs(UnmanagedType.Struct)]
            object varValue,
            [In]
            int nLength);
        /// <summary>
        /// ref byte marshals as the address of that one byte. Passing ref buffer[0] hands over the
        /// start of an array, and nLength travels as a separate count. An empty array has no
        /// element 0, so the index throws before the call is made.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(57)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void ValueB2(
            [In]
            ref byte lpbValue,
            [In]
            int nLength);
        /// <summary>
        /// Both arguments are plain 32-bit ints passed by value.
        /// </summary>
        [DispId(58)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void SetOnErrorProc(
            int OnErrorProc,
            int lParam);
        /// <summary>
        /// Returns the tagSIZE struct by value for the given int nMapMode.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(59)]
        [SpecialName]
        tagSIZE get_GetSize(
            [In]
            int nMapMode);
    }

    /// <summary>
    /// The CLSID goes in Guid. ComSourceInterfaces takes a list of source interface names, each
    /// ended by a null character, with an extra null to end the list. Every member is extern, and
    /// the runtime routes each call to the underlying COM object.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("46BCA446-F9B8-46E1-BE1D-BB1753E790E7"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("BARCODE2Lib._IBarcodeCtrlEvents\x0\x0")]
    [ComImport()]
    public class BarcodeCtrlClass : IBarcodeCtrl, BarcodeCtrl, _IBarcodeCtrlEvents_Event
    {
        /// <summary>
        /// Each member below repeats its IBarcodeCtrl declaration's DispId, marshaling and
        /// signature. The two lists are kept in step.
        /// </summary>
        [DispId(-512)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [SpecialName]
        public virtual extern void let_Font(
            [In, MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IFontDisp")]
            IFontDisp ppFont);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1)]
        public virtual extern void BarPrint(
            [In, MarshalAs(UnmanagedType.Struct)]
            object Printer,
            [In]
            double cx,
            [In]
            double cy,
            [In, MarshalAs(UnmanagedType.BStr)]
            string bstrBarcode);
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void SaveFile(
            [In, MarshalAs(UnmanagedType.BStr)]
            string bstrFileName,
            [In, MarshalAs(UnmanagedType.IUnknown)]
            object lpPicture);
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Clipboard(
            [In, MarshalAs(UnmanagedType.IUnknown)]
            object lpPicture);
        [return: MarshalAs(UnmanagedType.IUnknown)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(5)]
        [SpecialName]
        public virtual extern object get_GetMetaFile(
            [In, MarshalAs(UnmanagedType.BStr)]
            string bstrBarcode);
        [return: MarshalAs(UnmanagedType.IUnknown)]
        [SpecialName]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(6)]
        public virtual extern object get_GetEnhMetaFile(
            [In ,MarshalAs(UnmanagedType.BStr)]
            string bstrBarcode);
        [return: MarshalAs(UnmanagedType.BStr)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [SpecialName]
        [DispId(32)]
        public virtual extern string get_GetCheckChar(
            [In, MarshalAs(UnmanagedType.BStr)]
            string bstrBarcode);
        [DispId(-552)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void About();
        [DispId(54)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void BarPrintFromDC(
            [In, ComAliasName("BARCODE2Lib.wireHDC")]
            ref _RemotableHandle hDC,
            [In]
            double cx,
            [In]
            double cy,
            [In, MarshalAs(UnmanagedType.BStr)]
            string bstrBarcode);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(55)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void SetDpifromDC(
            [In, ComAliasName("BARCODE2Lib.wireHDC")]
            ref _RemotableHandle hDC);
        [DispId(56)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ValueB(
            [In, MarshalAs(UnmanagedType.Struct)]
            object varValue,
            [In]
            int nLength);
        [DispId(57)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ValueB2(
            [In]
            ref byte lpbValue,
            [In]
            int nLength);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(58)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void SetOnErrorProc(
            int OnErrorProc,
            int lParam);
        [DispId(59)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [SpecialName]
        public virtual extern tagSIZE get_GetSize(
            [In]
            int nMapMode);
        /// <summary>
        /// Adding or removing a handler goes through _IBarcodeCtrlEvents_Event, whose
        /// ComEventInterface attribute names the type that serves it.
        /// </summary>
        public virtual extern event _IBarcodeCtrlEvents_ErrorEventHandler Error;
    }

    /// <summary>
    /// The coclass interface: `new BarcodeCtrl()` makes a BarcodeCtrlClass.
    /// </summary>
    [ComImport()]
    [Guid("0D6A5860-53C8-444D-A1A2-9C6DC1147211")]
    [CoClass(typeof(BarcodeCtrlClass))]
    public interface BarcodeCtrl : IBarcodeCtrl, _IBarcodeCtrlEvents_Event
    {
    }

    /// <summary>
    /// The events of _IBarcodeCtrlEvents as .NET events, served by _IBarcodeCtrlEvents_EventProvider.
    /// </summary>
    [ComVisible(false)]
    [ComEventInterface(typeof(_IBarcodeCtrlEvents), typeof(_IBarcodeCtrlEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _IBarcodeCtrlEvents_Event
    {
        /// <summary>
        /// Handlers receive the ENUM_ERRORTYPE code by reference.
        /// </summary>
        event _IBarcodeCtrlEvents_ErrorEventHandler Error;
    }

    /// <summary>
    /// Sequential layout with Pack = 4 puts fContext at offset 0 and u at offset 4, for 8 bytes in
    /// all.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 4)]
    public struct _RemotableHandle
    {
        public int fContext;
        public __MIDL_IWinTypes_0009 u;
    }

    /// <summary>
    /// Explicit layout puts both fields at offset 0, so writing hInproc also changes hRemote. The
    /// struct is 4 bytes.
    /// </summary>
    [StructLayout(LayoutKind.Explicit, Pack = 4)]
    public struct __MIDL_IWinTypes_0009
    {
        [FieldOffset(0)]
        public int hInproc;
        [FieldOffset(0)]
        public int hRemote;
    }

    /// <summary>
    /// Holds the same names and values as ENUM_TYPE, so casting between the two keeps the member:
    /// tpQRCode is 12 in both.
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0001 : int
    {
        tpJAN8 = 0,
        tpJAN13 = 1,
        tpUPCA = 2,
        tpUPCE = 3,
        tpITF6 = 4,
        tpITF14 = 5,
        tpITF16 = 6,
        tpITF = 7,
        tpNW7 = 8,
        tpCode39 = 9,
        tpCode128 = 10,
        tpCustom = 11,
        tpQRCode = 12,
        tpPDF417 = 13,
    }

    /// <summary>
    /// Same names and values as ENUM_ROTATE.
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0002 : int
    {
        rt0 = 0,
        rt90 = 1,
        rt180 = 2,
        rt270 = 3,
    }

    /// <summary>
    /// Same names and values as ENUM_UNIT.
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0003 : int
    {
        utMM = 0,
        utInch = 1,
        utPoint = 2,
        utDot = 3,
    }

    /// <summary>
    /// Same names and values as ENUM_CHECKCHAR, with yes as 0.
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0004 : int
    {
        ccYes = 0,
        ccNo = 1,
    }

    /// <summary>
    /// Same names and values as ENUM_MESSAGE.
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0005 : int
    {
        msYes = 0,
        msNo = 1,
    }

    /// <summary>
    /// Same names and values as ENUM_OBJECTMODE.
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0006 : int
    {
        omObject = 0,
        omControl = 1,
    }

    /// <summary>
    /// Same names and values as ENUM_CODESET.
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0007 : int
    {
        csNotSet = 0,
        csCodeSetA = 1,
        csCodeSetB = 2,
        csCodeSetC = 3,
    }

    /// <summary>
    /// Same names and values as ENUM_BEARER.
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0008 : int
    {
        brYes = 0,
        brNo = 1,
    }

    /// <summary>
    /// Same names and values as ENUM_CHECKPATTERN.
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0009 : int
    {
        cpAuto = 0,
        cpMd10W2 = 1,
        cpMd10W3 = 2,
        cpMd11 = 3,
        cpMd11W = 4,
        cpMd16 = 5,
        cp7DR = 6,
        cpRz = 7,
    }

    /// <summary>
    /// Same names and values as ENUM_DCMODE.
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0010 : int
    {
        dcDisplay = 0,
        dcPrinter = 1,
    }

    /// <summary>
    /// Same names and values as ENUM_QRMODEL.
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0011 : int
    {
        qrModel1 = 0,
        qrModel2 = 1,
    }

    /// <summary>
    /// Same names and values as ENUM_QRTYPE, from 0 for automatic to 40.
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0012 : int
    {
        qrAutoType = 0,
        qrType1 = 1,
        qrType2 = 2,
        qrType3 = 3,
        qrType4 = 4,
        qrType5 = 5,
        qrType6 = 6,
        qrType7 = 7,
        qrType8 = 8,
        qrType9 = 9,
        qrType10 = 10,
        qrType11 = 11,
        qrType12 = 12,
        qrType13 = 13,
        qrType14 = 14,
        qrType15 = 15,
        qrType16 = 16,
        qrType17 = 17,
        qrType18 = 18,
        qrType19 = 19,
        qrType20 = 20,
        qrType21 = 21,
        qrType22 = 22,
        qrType23 = 23,
        qrType24 = 24,
        qrType25 = 25,
        qrType26 = 26,
        qrType27 = 27,
        qrType28 = 28,
        qrType29 = 29,
        qrType30 = 30,
        qrType31 = 31,
        qrType32 = 32,
        qrType33 = 33,
        qrType34 = 34,
        qrType35 = 35,
        qrType36 = 36,
        qrType37 = 37,
        qrType38 = 38,
        qrType39 = 39,
        qrType40 = 40,
    }

    /// <summary>
    /// Same names and values as ENUM_QRLEVEL.
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0013 : int
    {
        qrLevelL = 0,
        qrLevelM = 1,
        qrLevelQ = 2,
        qrLevelH = 3,
    }

    /// <summary>
    /// Same names and values as ENUM_QRMASK, each fixed mask one more than its binary suffix.
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0014 : int
    {
        qrAutoMask = 0,
        qrMask000 = 1,
        qrMask001 = 2,
        qrMask010 = 3,
        qrMask011 = 4,
        qrMask100 = 5,
        qrMask101 = 6,
        qrMask110 = 7,
        qrMask111 = 8,
    }

    /// <summary>
    /// Same names and values as ENUM_QRCONNECT.
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0015 : int
    {
        qrNoConnect = 0,
        qrAutoConnect = 1,
        qrManualConnect = 2,
    }

    /// <summary>
    /// Same names and values as ENUM_PDFMODEL.
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0016 : int
    {
        pdfDefault = 0,
        pdfEasy = 1,
    }
}

namespace stdole
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The one OLE Automation interface of stdole that this library uses (no stdole here).
    /// </summary>
    [ComImport()]
    [Guid("BEF6E003-A874-101A-8BBA-00AA00300CAB")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IFontDisp
    {
    }
}

#pragma warning restore 1591
