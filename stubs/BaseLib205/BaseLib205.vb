' Stand-in for the maker's shared library BaseLib205 (BaseLib205.dll), which is not in this
' repository: only the members LP205V calls. This file: the font and colour sets, the key and
' window globals, and the colour, control and drawing helpers. Colours are OLE integers
' (&HBBGGRR); -2 means "leave as it is".
Namespace BaseLib205

    ''' <summary>The application's font set: S, M, L sizes, SS smaller; p = proportional face.</summary>
    Public Structure FontStrct
        Dim FontSS, FontS, FontM, FontL As Font
        Dim FontSSp, FontSp, FontMp As Font
        Dim InitializedFlag As Boolean

        ''' <summary>Builds the fonts from the given faces, or the default faces when empty.</summary>
        Public Sub Initialize(Optional ByVal FontName As String = "", Optional ByVal FontNameP As String = "")
            If FontName = "" Then FontName = "ＭＳ ゴシック"
            If FontNameP = "" Then FontNameP = "ＭＳ Ｐゴシック"
            FontSS = New Font(FontName, 8) : FontS = New Font(FontName, 9)
            FontM = New Font(FontName, 10) : FontL = New Font(FontName, 12)
            FontSSp = New Font(FontNameP, 8) : FontSp = New Font(FontNameP, 9) : FontMp = New Font(FontNameP, 10)
            InitializedFlag = True
        End Sub
    End Structure

    ''' <summary>The colour theme (OLE colours).</summary>
    Public Structure ColorStrct
        Dim Msg1, Msg2, LightMsg, ExtrMsg As Integer
        Dim ButtonFore, ButtonBack, ButtonGradBegin, ButtonGradEnd As Integer
        Dim LightBack, DarkBack, WhiteBack As Integer
        Dim SclBoxFore, SclBoxBack, SbrFore, SbrBack, ExtrFore, ExtrBack As Integer
        Dim GridFore, GridBack, GridHdFore, GridHdBack, GridRowHdFore, GridRowHdBack As Integer
        Dim GridEditBack, GridSelFore, GridSelBack As Integer
        Dim InitializedFlag As Boolean

        ''' <summary>Sets the normal (grey) theme.</summary>
        Public Sub Initialize()
            WhiteBack = &HFFFFFF : LightBack = &HF0F0F0 : DarkBack = &HE0E0E0
            ButtonBack = &HC8C8C8 : ButtonFore = &H202020
            ButtonGradBegin = ColorOffset(ButtonBack, &H101010)
            ButtonGradEnd = ColorOffset(ButtonBack, -&H181818)
            SclBoxBack = &H403030 : SclBoxFore = &H777777
            SbrFore = 0 : SbrBack = DarkBack
            ExtrFore = &HFFFFFF : ExtrBack = &H40
            Msg1 = &H101010 : Msg2 = &H40 : ExtrMsg = &HA0 : LightMsg = &H505050
            GridFore = 0 : GridBack = WhiteBack
            GridHdFore = 0 : GridHdBack = DarkBack
            GridRowHdFore = GridHdFore : GridRowHdBack = GridHdBack
            GridEditBack = &HC0FFFF : GridSelFore = &HFFFFFF : GridSelBack = &H804000
            InitializedFlag = True
        End Sub
    End Structure

    ''' <summary>Key modes: Type 0 = Enter confirms, 1 = F12 confirms; InsMode = insert (not overwrite).</summary>
    Public Structure Key205Strct
        Dim Type As Integer
        Dim InsMode As Boolean
    End Structure

    Public Module BaseLib205
        Public Font205Default As FontStrct
        Public Color205Default As ColorStrct
        Public Key205 As Key205Strct = New Key205Strct With {.InsMode = True}
        ' 入力ダイアログの確定キー: F12Flag = F12 で確定, FkeySelF <> 0 = ボタンにキーの絵
        Public F12Flag As Boolean
        Public FkeySelF As Integer
        ' タイトルバー高・メニューバー高・フレーム幅 (mdlMain.GetWinSize が設定)
        Public WinTitleHeight, WinMenuHeight, WinFrameWidth As Integer
        Public ButtonStyle As FlatStyle = FlatStyle.Standard
        Public CheckBoxStyle As FlatStyle = FlatStyle.Standard
        Public ComboBoxStyle As FlatStyle = FlatStyle.Standard
        Public TextBoxStyle As BorderStyle = BorderStyle.Fixed3D
        Public NowToolTip As ToolTip
        Public ToolTipOffFlag As Boolean

        Private InBoxBack As New Dictionary(Of Control, Color)

        Public Sub SetColorFromOle(ByVal Ctrl As Control, Optional ByVal ForeOle As Integer = -2, Optional ByVal BackOle As Integer = -2)
            If ForeOle <> -2 Then Ctrl.ForeColor = ColorTranslator.FromOle(ForeOle)
            If BackOle <> -2 Then Ctrl.BackColor = ColorTranslator.FromOle(BackOle)
        End Sub

        ''' <summary>
        ''' Adds Offset to OleColor byte by byte, each byte clamped to 0..255; the sign of Offset
        ''' gives the direction (&amp;H80F010 with &amp;H202020 gives &amp;HA0FF30).
        ''' </summary>
        Public Function ColorOffset(ByVal OleColor As Integer, ByVal Offset As Integer) As Integer
            Dim sg As Integer = Math.Sign(Offset), o As Integer = Math.Abs(Offset)
            Dim r As Integer = 0, sh As Integer, c As Integer
            For sh = 0 To 16 Step 8
                c = ((OleColor >> sh) And &HFF) + sg * ((o >> sh) And &HFF)
                r = r Or (Math.Max(0, Math.Min(255, c)) << sh)
            Next
            Return r
        End Function

        Public Function IsMax(ByVal a As Integer, ByVal b As Integer) As Integer
            Return Math.Max(a, b)
        End Function

        Public Function IsMin(ByVal a As Integer, ByVal b As Integer) As Integer
            Return Math.Min(a, b)
        End Function

        ''' <summary>Pixel size of Str in the given font (Height, Width).</summary>
        Public Sub GetStringSize(ByVal Ctrl As Control, ByVal Str As String, ByVal FontName As String, ByVal FontSize As Single, ByRef Height As Integer, ByRef Width As Integer, Optional ByVal Style As FontStyle = FontStyle.Regular)
            Using f As New Font(FontName, FontSize, Style)
                Dim sz As Size = TextRenderer.MeasureText(Str, f)
                Width = sz.Width
                Height = Math.Max(sz.Height, f.Height)
            End Using
        End Sub

        Public Function SetNewFont(ByVal FontName As String, ByVal FontSize As Single, ByVal Style As FontStyle) As Font
            Try
                Return New Font(FontName, FontSize, Style)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>Mode 0: small and tool buttons, 1: image buttons (undo/redo, no border), 2: dialog command buttons.</summary>
        Public Sub SetDefaultButton(ByVal Btn As Button, ByVal Mode As Integer, Optional ByVal ForeOle As Integer = -2, Optional ByVal BackOle As Integer = -2)
            Btn.FlatStyle = ButtonStyle
            Btn.FlatAppearance.BorderSize = If(Mode = 1, 0, 1)
            SetColorFromOle(Btn, ForeOle, BackOle)
        End Sub

        Public Sub SetDefaultTextBox(ByVal Box As TextBox, ByVal Opt2 As Integer, ByVal Opt3 As Integer, ByVal ForeOle As Integer, ByVal BackOle As Integer)
            Box.BorderStyle = TextBoxStyle
            SetColorFromOle(Box, ForeOle, BackOle)
        End Sub

        ''' <summary>DropWidth: width of the drop-down list, 0 = as the box.</summary>
        Public Sub SetDefaultComboBox(ByVal Box As ComboBox, ByVal DropWidth As Integer, ByVal Opt3 As Integer, ByVal ForeOle As Integer, ByVal BackOle As Integer)
            Box.FlatStyle = ComboBoxStyle
            If DropWidth > 0 Then Box.DropDownWidth = DropWidth
            SetColorFromOle(Box, ForeOle, BackOle)
        End Sub

        ''' <summary>
        ''' Standard input handling: EnterNext = Enter moves to the next control, SelAll = the text
        ''' is selected on entering, EditColor = the edit colour while the focus is in the box.
        ''' </summary>
        Public Sub SetInBoxHandler(ByVal Ctrl As Control, ByVal EnterNext As Boolean, ByVal SelAll As Boolean, ByVal EditColor As Boolean)
            RemoveHandler Ctrl.KeyDown, AddressOf InBoxKeyDown
            RemoveHandler Ctrl.Enter, AddressOf InBoxSelAll
            RemoveHandler Ctrl.Enter, AddressOf InBoxColorOn
            RemoveHandler Ctrl.Leave, AddressOf InBoxColorOff
            If EnterNext Then AddHandler Ctrl.KeyDown, AddressOf InBoxKeyDown
            If SelAll Then AddHandler Ctrl.Enter, AddressOf InBoxSelAll
            If EditColor Then
                AddHandler Ctrl.Enter, AddressOf InBoxColorOn
                AddHandler Ctrl.Leave, AddressOf InBoxColorOff
            End If
        End Sub

        Private Sub InBoxKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode <> Keys.Return Then Exit Sub
            Dim c As Control = sender
            c.FindForm().SelectNextControl(c, True, True, True, True)
            e.Handled = True
            e.SuppressKeyPress = True
        End Sub

        Private Sub InBoxSelAll(ByVal sender As Object, ByVal e As EventArgs)
            If TypeOf sender Is TextBoxBase Then CType(sender, TextBoxBase).SelectAll()
            If TypeOf sender Is ComboBox Then CType(sender, ComboBox).SelectAll()
        End Sub

        Private Sub InBoxColorOn(ByVal sender As Object, ByVal e As EventArgs)
            Dim c As Control = sender, cs As ColorStrct = Color205Default
            If Not cs.InitializedFlag Then cs.Initialize()
            InBoxBack(c) = c.BackColor
            c.BackColor = ColorTranslator.FromOle(cs.GridEditBack)
        End Sub

        Private Sub InBoxColorOff(ByVal sender As Object, ByVal e As EventArgs)
            Dim c As Control = sender
            If InBoxBack.ContainsKey(c) Then c.BackColor = InBoxBack(c) : InBoxBack.Remove(c)
        End Sub

        ''' <summary>An image and text button (the image before the text).</summary>
        Public Sub SetWtopButton(ByVal Btn As Button, ByVal Img As Image, ByVal Text As String, ByVal FkeyF As Integer, ByVal Opt5 As Integer, ByVal Opt6 As Integer)
            Btn.Image = Img
            Btn.Text = Text
            Btn.ImageAlign = ContentAlignment.MiddleLeft
            Btn.TextImageRelation = TextImageRelation.ImageBeforeText
        End Sub

        Public Sub ToolTipSetting(ByVal Ctrl As Control, ByVal Text As String)
            If ToolTipOffFlag Or NowToolTip Is Nothing Then Exit Sub
            NowToolTip.SetToolTip(Ctrl, Text)
        End Sub

        Public Sub CenterForm(ByVal f As Form)
            Dim a As Rectangle = Screen.PrimaryScreen.WorkingArea
            f.StartPosition = FormStartPosition.Manual
            f.Location = New Point(a.Left + (a.Width - f.Width) \ 2, a.Top + (a.Height - f.Height) \ 2)
        End Sub

        ''' <summary>Centres f over Parent, kept on the screen.</summary>
        Public Sub CenterForm2(ByVal f As Form, ByVal Parent As Form)
            Dim a As Rectangle = Screen.PrimaryScreen.WorkingArea
            Dim x As Integer = Parent.Left + (Parent.Width - f.Width) \ 2
            Dim y As Integer = Parent.Top + (Parent.Height - f.Height) \ 2
            f.StartPosition = FormStartPosition.Manual
            f.Location = New Point(Math.Max(a.Left, Math.Min(x, a.Right - f.Width)), Math.Max(a.Top, Math.Min(y, a.Bottom - f.Height)))
        End Sub

        ''' <summary>Centres Ctrl across its container; RowWidth &gt; 0 centres a row of that width starting at Ctrl.</summary>
        Public Sub CenteringCtrl(ByVal Ctrl As Control, Optional ByVal RowWidth As Integer = 0)
            If RowWidth <= 0 Then RowWidth = Ctrl.Width
            Ctrl.Left = (Ctrl.Parent.ClientSize.Width - RowWidth) \ 2
        End Sub

        Public Function PixelToMM_X(ByVal px As Single, ByVal g As Graphics) As Single
            Return px * 25.4! / g.DpiX
        End Function

        Public Function PixelToMM_Y(ByVal px As Single, ByVal g As Graphics) As Single
            Return px * 25.4! / g.DpiY
        End Function

        Public Function MMToPixel_X(ByVal mm As Single, ByVal g As Graphics) As Integer
            Return CInt(mm * g.DpiX / 25.4!)
        End Function

        Public Function MMToPixel_Y(ByVal mm As Single, ByVal g As Graphics) As Integer
            Return CInt(mm * g.DpiY / 25.4!)
        End Function

        ''' <summary>
        ''' Gives Pb a persistent bitmap of its client size (as AutoRedraw does) keeping what it
        ''' showed, and returns a Graphics that draws on it; Refresh shows what was drawn.
        ''' </summary>
        Public Function GetPbGraphicsObject(ByVal Pb As PictureBox) As Graphics
            Dim bmp As New Bitmap(Math.Max(Pb.ClientSize.Width, 1), Math.Max(Pb.ClientSize.Height, 1))
            Dim g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Pb.BackColor)
            If Pb.Image IsNot Nothing Then g.DrawImageUnscaled(Pb.Image, 0, 0)
            Pb.Image = bmp
            Return g
        End Function

        ''' <summary>
        ''' XOR frame on Pb's bitmap (drawn again with the same colour it goes away). LineWidth in
        ''' pixels; Mode is the line style: 0 solid, 1 dash, 2 dot.
        ''' </summary>
        Public Sub DrawXorBox(ByVal Pb As PictureBox, ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single, ByVal Col As Color, ByVal LineWidth As Integer, ByVal Mode As Integer)
            Dim pts As New HashSet(Of Point)
            XorPoints(pts, x, y, x + w, y, LineWidth, Mode)
            XorPoints(pts, x + w, y, x + w, y + h, LineWidth, Mode)
            XorPoints(pts, x + w, y + h, x, y + h, LineWidth, Mode)
            XorPoints(pts, x, y + h, x, y, LineWidth, Mode)
            XorDraw(Pb, pts, Col)
        End Sub

        Public Sub DrawXorLine(ByVal Pb As PictureBox, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal Col As Color, ByVal LineWidth As Integer, ByVal Mode As Integer)
            Dim pts As New HashSet(Of Point)
            XorPoints(pts, x1, y1, x2, y2, LineWidth, Mode)
            XorDraw(Pb, pts, Col)
        End Sub

        ' 線上の点を集める (重なる点は一度だけ反転させるため)
        Private Sub XorPoints(ByVal pts As HashSet(Of Point), ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal LineWidth As Integer, ByVal Mode As Integer)
            Dim n As Integer = CInt(Math.Max(Math.Abs(x2 - x1), Math.Abs(y2 - y1)))
            Dim horz As Boolean = Math.Abs(x2 - x1) >= Math.Abs(y2 - y1)
            For i As Integer = 0 To n
                If Mode = 1 And i Mod 6 >= 4 Then Continue For
                If Mode = 2 And i Mod 2 = 1 Then Continue For
                Dim px As Integer = CInt(x1 + (x2 - x1) * i / Math.Max(n, 1))
                Dim py As Integer = CInt(y1 + (y2 - y1) * i / Math.Max(n, 1))
                For k As Integer = 0 To Math.Max(LineWidth, 1) - 1
                    pts.Add(If(horz, New Point(px, py + k), New Point(px + k, py)))
                Next
            Next
        End Sub

        Private Sub XorDraw(ByVal Pb As PictureBox, ByVal pts As HashSet(Of Point), ByVal Col As Color)
            If Not TypeOf Pb.Image Is Bitmap Then GetPbGraphicsObject(Pb).Dispose()
            Dim bmp As Bitmap = Pb.Image
            Dim c As Integer = Col.ToArgb() And &HFFFFFF
            For Each p As Point In pts
                If p.X >= 0 And p.Y >= 0 And p.X < bmp.Width And p.Y < bmp.Height Then
                    bmp.SetPixel(p.X, p.Y, Color.FromArgb(bmp.GetPixel(p.X, p.Y).ToArgb() Xor c))
                End If
            Next
            Pb.Invalidate()
        End Sub
    End Module
End Namespace
