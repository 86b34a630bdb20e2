namespace BARCODE2Lib
{

    /// <summary>
    /// Current Err
    /// </summary>
    public enum __MIDL___MIDL_itf_Barcode2_0000_0017
    {
        /// <summary>
        /// , No Error
        /// </summary>
        errNoError = 5000,
        /// <summary>
        /// , Clipboard access error
        /// </summary>
        errClipBoard,
        /// <summary>
        /// , Failure to save image
        /// </summary>
        errSaveFile,
        /// <summary>
        /// , File Creation Failed
        /// </summary>
        errCreateFile,
        /// <summary>
        /// , File Writing Failed
        /// </summary>
        errWriteFile,
        /// <summary>
        /// , Error Setting type
        /// </summary>
        errSetType,
        /// <summary>
        /// , Error Setting Rotation Angle
        /// </summary>
        errSetRotate,
        /// <summary>
        /// , Error Setting unit
        /// </summary>
        errUnitType,
        /// <summary>
        /// , Check Digit Setting Error
        /// </summary>
        errSetCheckChar,
        /// <summary>
        /// , Error Setting for Message
        /// </summary>
        errSetMessage,
        /// <summary>
        /// , Error Setting for Bearer Presence
        /// </summary>
        errSetBearer,
        /// <summary>
        /// , Error Setting for Barcode height
        /// </summary>
        errSetBarHeight,
        /// <summary>
        /// , Error Setting for Bar Ratio
        /// </summary>
        errSetBarRatio,
        /// <summary>
        /// , Error Setting for Black Ratio
        /// </summary>
        errSetBlackRatio,
        /// <summary>
        /// , Error setting for gap Character
        /// </summary>
        errSetCharGap,
        /// <summary>
        /// , Error setting for Character Height
        /// </summary>
        errSetCharHeight,
        /// <summary>
        /// , Error setting for Character width
        /// </summary>
        errSetCharWidth,
        /// <summary>
        /// , Error setting for no. of Bars
        /// </summary>
        errSetElement,
        /// <summary>
        /// , Error setting for Quiet Zone
        /// </summary>
        errSetQuiet,
        /// <summary>
        /// , Error setting for Start Character
        /// </summary>
        errSetStartChar,
        /// <summary>
        /// , Error setting for Stop Character
        /// </summary>
        errSetStopChar,
        /// <summary>
        /// , Error setting for Magnification
        /// </summary>
        errSetZoom,
        /// <summary>
        /// , Decimal Point Position Setting Error
        /// </summary>
        errSetPoint,
        /// <summary>
        /// , Error Printing
        /// </summary>
        errBarPrint,
        /// <summary>
        /// , Error Setting Message
        /// </summary>
        errOnSetMessage,
        /// <summary>
        /// , Error setting code set
        /// </summary>
        errSetCodeSet,
        /// <summary>
        /// , Error setting check pattern
        /// </summary>
        errSetCheckPattern,
        /// <summary>
        /// , Error Setting DC Mode
        /// </summary>
        errSetDCMode,
        /// <summary>
        /// , Error Setting QR Code Model
        /// </summary>
        errQRModel = 5101,
        /// <summary>
        /// , Error Setting Encoding Schemes
        /// </summary>
        errQRType,
        /// <summary>
        /// , Error Setting Error Correction Level
        /// </summary>
        errQRLevel,
        /// <summary>
        /// , QR Code Link Setup Error
        /// </summary>
        errQRConnectAct,
        /// <summary>
        /// , QR code link setup error
        /// </summary>
        errQRConnect,
        /// <summary>
        /// , Empty Original Data Error
        /// </summary>
        errQRSourceIsEmpty,
        /// <summary>
        /// , Original data length is too large error
        /// </summary>
        errQRSourceIsLarge,
        /// <summary>
        /// , Connection Position Setting Error
        /// </summary>
        errQRConnectPos,
        /// <summary>
        /// , Escape Character Setting Error
        /// </summary>
        errQREscSeq,
        /// <summary>
        /// , ECI Designation Setting Error
        /// </summary>
        errQRECIAssin,
        /// <summary>
        /// , Kanji Code System Setting Error
        /// </summary>
        errQRKanji,
        /// <summary>
        /// , Numeric Character Setting Error
        /// </summary>
        errQRNumChar,
        /// <summary>
        /// , alphanumeric character setting error
        /// </summary>
        errQRAnkChar,
        /// <summary>
        /// , byte character setting error
        /// </summary>
        errQRByteChar,
        /// <summary>
        /// , Kanji character setting error
        /// </summary>
        errQRKanjiChar,
        /// <summary>
        /// , Symbol Setting Exceed Error Correction Capability Error
        /// </summary>
        errQRSymbolOver,
        /// <summary>
        /// , Link Format Setting Error
        /// </summary>
        errQRConnectMode,
        /// <summary>
        /// , Too many symbols error
        /// </summary>
        errQRTooManySymbol,
        /// <summary>
        /// , Mask Specification Setting Error
        /// </summary>
        errQRMask,
        /// <summary>
        /// , PDF417 Model Settings Error
        /// </summary>
        errPDFModel = 5201,
        /// <summary>
        /// , PDF417 Column Number Setting Error
        /// </summary>
        errPDFColumn,
        /// <summary>
        /// , PDF417 Row Count Setting Error
        /// </summary>
        errPDFRow,
        /// <summary>
        /// , PDF417 error correction level setting error
        /// </summary>
        errPDFLevel,
        /// <summary>
        /// , PDF417 Width-to-height ratio setting error
        /// </summary>
        errPDFAspectRatio,
        /// <summary>
        /// , PDF417 source data is empty error
        /// </summary>
        errPDFSourceIsEmpty,
        /// <summary>
        /// , PDF417 source data is too long error
        /// </summary>
        errPDFSourceIsLarge,
        /// <summary>
        /// , PDF417GLI value setting error
        /// </summary>
        errPDFGLIValue,
        /// <summary>
        /// , PDF417 Numeric Character Setting Error
        /// </summary>
        errPDFNumChar,
        /// <summary>
        /// , PDF417 text character setting error
        /// </summary>
        errPDFTextChar,
        /// <summary>
        /// , PDF417 byte character setting error
        /// </summary>
        errPDFByteChar,
        /// <summary>
        /// , PDF417 symbols Set Error Correction Capability Exceed Error
        /// </summary>
        errPDFSymbolOver,
    }

    /// <summary>
    /// A width and height pair.
    /// </summary>
    [System.Runtime.InteropServices.StructLayoutAttribute(System.Runtime.InteropServices.LayoutKind.Sequential, Pack = 4)]
    public struct tagSIZE
    {

        /// <summary>
        /// The width.
        /// </summary>
        public int cx;

        /// <summary>
        /// The height.
        /// </summary>
        public int cy;
    }
}
