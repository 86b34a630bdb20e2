' Stand-in for the maker's FlatComboBox control (FlatCombo.dll), which is not in this repository:
' a ComboBox drawn with a flat border and drop-down button in the colours its designers set.
Namespace FlatCombo
    Public Class FlatComboBox
        Inherits ComboBox

        Private Const WM_PAINT As Integer = &HF

        Public Property BorderColor As Color = SystemColors.ControlDark
        Public Property ButtonColor As Color = SystemColors.Control
        Public Property ButtonForeColor As Color = SystemColors.ControlText

        ' The box paints itself first; the flat border and button are drawn over it.
        Protected Overrides Sub WndProc(ByRef m As Message)
            MyBase.WndProc(m)
            If m.Msg <> WM_PAINT Then Exit Sub
            Dim w As Integer = SystemInformation.VerticalScrollBarWidth
            Dim btn As New Rectangle(Width - w - 1, 1, w, Height - 2)
            Dim x As Integer = btn.Left + btn.Width \ 2
            Dim y As Integer = btn.Top + btn.Height \ 2
            Using g As Graphics = Graphics.FromHwnd(Handle), br As New SolidBrush(ButtonColor), ar As New SolidBrush(ButtonForeColor), p As New Pen(BorderColor)
                g.FillRectangle(br, btn)
                g.FillPolygon(ar, New Point() {New Point(x - 3, y - 1), New Point(x + 4, y - 1), New Point(x, y + 3)})
                g.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
            End Using
        End Sub
    End Class
End Namespace
