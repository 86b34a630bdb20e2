' Applies the shared color scheme to the form's frames, checkboxes, combo box and buttons. The
' routine first makes sure Color205 holds usable values, then reads its fields for every control.
' Frames get both flat colors and one shared container gradient, and every button gets the button
' colors plus one shared button gradient.
#Region "Imports"
Imports System.Windows.Forms

Imports BaseLib205
Imports Gradient205
#End Region

Partial Friend Class frmString
    Inherits System.Windows.Forms.Form

#Region "Color"
    Private Sub SetCtrlColor()
        Dim I As Integer
        Dim Grad As Gradient
        Dim GradButton As Gradient
        Dim BackColor As Integer

        ' set intial value if not set
        If Color205.InitializedFlag = False Then Color205 = Color205Default

        ' The second check covers a copied default that was itself not initialized. Every later
        ' read of Color205 depends on this step, so it must run before LightBack or any other
        ' field is taken.
        If Color205.InitializedFlag = False Then Color205.Initialize()
        ' Set Control Color
        BackColor = Color205.LightBack

        ' Form
        SetColorFromOle(Me, -2, BackColor)

        ' frmLine
        SetColorFromOle(fraLine, -2, BackColor)

        ' frmImage
        SetColorFromOle(fraImage, -2, BackColor)
        SetColorFromOle(chkKpRatio, Color205.Msg2, BackColor)

        ' frmString
        SetColorFromOle(fraString, -2, BackColor)
        SetColorFromOle(chkVar, Color205.Msg2, BackColor)

        ' fraFont
        SetColorFromOle(fraFont, -2, BackColor)
        SetColorFromOle(chkVtFont, Color205.Msg2, BackColor)
        SetColorFromOle(chkFontST, Color205.Msg2, BackColor)
        SetColorFromOle(chkFontUL, Color205.Msg2, BackColor)

        ' fraBC
        SetColorFromOle(fraBC, -2, BackColor)
        SetColorFromOle(fraBC2, -2, BackColor)
        SetColorFromOle(chkBcOcr, Color205.Msg2, BackColor)
        SetColorFromOle(chkBcCd, Color205.Msg2, BackColor)

        ' Gradient for Container = White --> Gray
        Grad = New Gradient(BackColor, ColorOffset(BackColor, &HFFF5F5F6), 1, True)
        SetGradientControl(fraString, Grad)
        SetGradientControl(fraFont, Grad)
        SetGradientControl(fraBC, Grad)
        SetGradientControl(fraBC2, Grad)
        SetGradientControl(fraLine, Grad)
        SetGradientControl(fraImage, Grad)

        ' Gradient for Button WhiteTo Gray
        GradButton = New Gradient(Color205.ButtonGradBegin, Color205.ButtonGradEnd, 1, True)
        ' cmdSel needs SelBtnQ elements, or this throws IndexOutOfRangeException.
        For I = 0 To SelBtnQ - 1
            ' Each button gets its flat fore and back colors before its gradient is attached,
            ' following the same order as every button below.
            SetColorFromOle(cmdSel(I), Color205.ButtonFore, Color205.ButtonBack)
            SetGradientButton(cmdSel(I), GradButton)
        Next I
        ' cmdTextWdw needs StrWdwBtnQ elements.
        For I = 0 To StrWdwBtnQ - 1
            SetColorFromOle(cmdTextWdw(I), Color205.ButtonFore, Color205.ButtonBack)
            SetGradientButton(cmdTextWdw(I), GradButton)
        Next I
        SetColorFromOle(cmdVar, Color205.ButtonFore, Color205.ButtonBack)
        SetGradientButton(cmdVar, GradButton)
        ' The path-name buttons are fixed at two, indexes 0 and 1, unlike the two loops above,
        ' which use the SelBtnQ and StrWdwBtnQ counts.
        For I = 0 To 1
            SetColorFromOle(cmdPathName(I), Color205.ButtonFore, Color205.ButtonBack)
            SetGradientButton(cmdPathName(I), GradButton)
        Next I

        ' Frame Atrbt Command
        SetColorFromOle(cmdBcXtra, Color205.ButtonFore, Color205.ButtonBack)
        SetGradientButton(cmdBcXtra, GradButton)
        SetColorFromOle(cmdBcRet, Color205.ButtonFore, Color205.ButtonBack)
        SetGradientButton(cmdBcRet, GradButton)

        ' plusBase
        SetColorFromOle(cboAtrbt, Color205.Msg2, BackColor)
        ' The combo box and this checkbox use the same Msg2-on-LightBack pairing as the checkboxes
        ' above.
        SetColorFromOle(chkNoPrint, Color205.Msg2, BackColor)
    End Sub
#End Region
End Class
