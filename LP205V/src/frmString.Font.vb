' Part of the string-field form that stores a font structure and a color structure passed in from
' outside, refreshes the field preview when the image rotation changes, and applies fonts to the
' form's controls. SetCtrlFont reads the structure stored by SetFont, so a font passed in before
' SetCtrlFont runs is the one applied. If that structure is uninitialized, SetCtrlFont replaces it
' with a default.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmString
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	Public WithEvents chkBcCd As System.Windows.Forms.CheckBox
	Public WithEvents chkBcOcr As System.Windows.Forms.CheckBox
	Public WithEvents lblColBoxBC As System.Windows.Forms.Label
	Public WithEvents picColBoxHeadBC As System.Windows.Forms.Panel
	Public WithEvents cmdColBoxBC As System.Windows.Forms.Button
	Public WithEvents lblBcRot As System.Windows.Forms.Label
	Public WithEvents chkNoPrint As System.Windows.Forms.CheckBox
    Public WithEvents lblStopChar As System.Windows.Forms.Label
    Public WithEvents lblOcrHeight As System.Windows.Forms.Label
    Public WithEvents lblOcrWidth As System.Windows.Forms.Label
    Public WithEvents lblCdType As System.Windows.Forms.Label
    Public WithEvents lblStartChar As System.Windows.Forms.Label
    Public WithEvents chkKpRatio As System.Windows.Forms.CheckBox
#End Region

#Region "Imports and Initialization"
    ''' <summary>
    ''' Replaces the whole stored structure. It is read again only when SetCtrlFont runs.
    ''' </summary>
    Public Sub SetFont(ByVal FT As BaseLib205.FontStrct)
        Font205 = FT
    End Sub
    Public Sub SetColor(ByVal CS As BaseLib205.ColorStrct)
        Color205 = CS
    End Sub
#End Region

    ''' <summary>
    ''' Changing the image rotation redraws the preview right away, so it matches the new selection.
    ''' </summary>
    Private Sub cboImageRot_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboImageRot.SelectedIndexChanged
        FldPreview()
    End Sub


    Private Sub SetCtrlFont()

        ' Falls back first to the library default. Only if that is also uninitialized is it built
        ' from empty arguments, so FontM and FontL are set before use.
        If Not Font205.InitializedFlag Then Font205 = BaseLib205.Font205Default
        If Not Font205.InitializedFlag Then Font205.Initialize("", "")

        ' The medium font is read once and shared by the text box and combo boxes.
        Dim tFont As System.Drawing.Font = Font205.FontM
        Me.Font = Font205.FontM

        txtString.Font = tFont
        txtStrLen.Font = tFont
        cboStrPos.Font = tFont
        cboFontName.Font = tFont
        cboFontStyle.Font = tFont
        cboFontSize.Font = tFont
        cboFontWdRatio.Font = tFont
        cboFontRot.Font = tFont
        cboBcName.Font = tFont
        cboBarWidth.Font = tFont
        cboBarHeight.Font = tFont
        cboBarRatio.Font = tFont
        cboBcRot.Font = tFont
        cboLineType.Font = tFont
        cboImageRot.Font = tFont

        cboCdType.Font = tFont
        cboStartChar.Font = tFont
        cboStopChar.Font = tFont

        ' The X, Y and width up-down controls for lines and images use the large font rather than
        ' the medium one.
        udLineX2.Font = Font205.FontL
        udLineY2.Font = Font205.FontL
        udLineWidth2.Font = Font205.FontL
        udImageX2.Font = Font205.FontL
        udImageY2.Font = Font205.FontL

        udFontPitch.Font = tFont
        udLfWidth.Font = tFont
        udOcrWidth.Font = tFont
        udOcrHeight.Font = tFont

    End Sub
End Class
