' Paints linear gradients onto WinForms controls, status labels, Graphics surfaces, buttons,
' DataGridView cells and tool strips. A Gradient object carries two OLE colour integers, a
' direction code and a gamma flag. GradientSub turns these into a brush and fills the visible clip
' area of a Graphics; the control setters draw into a bitmap and install it as the background
' image. Buttons keep their two colours in FlatAppearance, where shared mouse handlers read them
' back to redraw a lighter or darker gradient. Grid settings live in module-level arrays indexed
' by grid number and cell kind; Grid_CellPainting finds the row through each grid's Tag, so the
' Tag must hold the GridNm used in SetGradientGrid.
Imports System.Drawing.Drawing2D
Imports DataGrid205

Module Gradient205
    ''' <summary>
    ''' Plain holder read by GradientSub, SetGradientGrid and the button handlers; the colours stay
    ''' OLE integers until drawing time, when ColorTranslator.FromOle converts them.
    ''' </summary>
    Public Class Gradient
        Public ColorBegin As Integer
        Public ColorEnd As Integer
        ''' <summary>
        ''' Direction code mapped by GetVHflag: 0 horizontal, 1 vertical, 2 forward diagonal, 3
        ''' backward diagonal, above 3 vertical, below 0 horizontal.
        ''' </summary>
        Public VHflag As Integer
        Public Gmm As Boolean

        ' VH の値 (GetVHflag): 0 = 横
        Public Enum Direc
            Right_90 = 0
        End Enum

        Public Sub New(ByVal OleC1 As Integer, ByVal OleC2 As Integer, Optional ByVal VH As Integer = 1, Optional ByVal aGmm As Boolean = True)
            ColorBegin = OleC1
            ColorEnd = OleC2
            VHflag = VH
            Gmm = aGmm
        End Sub
    End Class

    ''' <summary>
    ''' GridNm indexes the first dimension, so it must stay within 0 to GridQ - 1. The second index
    ''' is 0 for column header, 1 for row header and 2 for selection.
    ''' </summary>
    ' VH の値 (GetVHflag): 2 = 斜め45度
    Public Enum E_GradDirect
        直線45 = 2
    End Enum

    ' SetGradientGrid の ColHdFlag/RowHdFlag: 縦グラデーション、見出し1列
    Public Enum GradDirection
        Vertical2 = 1
    End Enum

    ''' <summary>
    ''' GridQ is the number of grids that can hold settings at the same time, and GridItemQ is the
    ''' three cell kinds kept for each grid.
    ''' </summary>
    Private Const GridQ As Integer = 3
    Private Const GridItemQ As Integer = 3
    ''' <summary>
    ''' These are public and are read on every mouse event, so changing them affects the next hover
    ''' or press; ColorOffsetGD applies each one channel by channel.
    ''' </summary>
    Public GradColorOfst1 As Integer = 1513239
    Public GradColorOfst2 As Integer = 2105376
    ''' <summary>
    ''' Filled by SetGradientGrid and read by Grid_CellPainting; a slot keeps its old colours after
    ''' its flag is set back to 0, but a zero flag stops them being used.
    ''' </summary>
    Private GridColorBegin(GridQ - 1, GridItemQ - 1) As Color
    Private GridColorEnd(GridQ - 1, GridItemQ - 1) As Color
    Private GridVH(GridQ - 1, GridItemQ - 1) As LinearGradientMode
    Private GridGmm(GridQ - 1, GridItemQ - 1) As Boolean
    ''' <summary>
    ''' Slot 1 also counts the leading data columns that are painted with the row-header gradient.
    ''' </summary>
    Private GridHdFlag(GridQ - 1, GridItemQ - 1) As Integer

    ''' <summary>
    ''' Passes half the range, then the negated full range, to ColorOffset to get the two end
    ''' colours. On any exception it returns Nothing, and the other methods use GD without checking,
    ''' so callers must test the result first.
    ''' </summary>
    Public Function GetGradInstance(ByVal GradColorBase As Integer, Optional ByVal GradColorRange As Integer = 2631720, Optional ByVal VH As Integer = 1, Optional ByVal aGnm As Boolean = True) As Gradient
        Dim ColorBegin As Integer
        Dim ColorEnd As Integer
        Dim Gnm As Gradient

        Try
            ColorBegin = ColorOffset(GradColorBase, GradColorRange \ 2)
            ColorEnd = ColorOffset(ColorBegin, GradColorRange * -1)
            Gnm = New Gradient(ColorBegin, ColorEnd, VH, aGnm)
            Return Gnm
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' The previous background image is disposed only after the new bitmap replaces it, so the
    ''' control never holds a disposed image; the button handlers call this on every hover and
    ''' press, and this keeps old bitmaps from building up.
    ''' </summary>
    Public Sub SetGradientControl(ByRef Ctrl As Control, ByVal GD As Gradient)
        Dim bmap As New Bitmap(Ctrl.Width, Ctrl.Height)
        Dim g As Graphics = Graphics.FromImage(bmap)

        GradientSub(g, GD)

        g.Dispose()
        Dim oldImage As Image = Ctrl.BackgroundImage
        Ctrl.BackgroundImage = bmap
        If oldImage IsNot Nothing Then oldImage.Dispose()
    End Sub


    Public Sub SetGradientStatusLabel(ByRef Lbl As ToolStripStatusLabel, ByVal GD As Gradient)
        Dim bmap As New Bitmap(IsMax(Lbl.Width, 1), Lbl.Height)     'Mono では空の AutoSize ラベルの幅が 0
        Dim g As Graphics = Graphics.FromImage(bmap)

        GradientSub(g, GD)
        g.Dispose()
        Dim oldImage As Image = Lbl.BackgroundImage
        Lbl.BackgroundImage = bmap
        If oldImage IsNot Nothing Then oldImage.Dispose()
    End Sub

    ''' <summary>
    ''' Disposes g only when it obtained g itself through GetPbGraphicsObject; a Graphics passed in
    ''' by the caller stays open and remains the caller's to dispose.
    ''' </summary>
    Public Sub SetGradientBox(ByRef Obj As Object, ByVal GD As Gradient, Optional ByVal g As Graphics = Nothing)
        Dim flag As Boolean = False
        If IsNothing(g) = True Then
            g = GetPbGraphicsObject(Obj)
            flag = True
        End If

        GradientSub(g, GD)
        If flag Then
            g.Dispose()
        End If

    End Sub
    Private Sub GradientSub(ByRef g As Graphics, ByVal GD As Gradient)
        With GD
            Dim VHflag = GetVHflag(.VHflag)
            Dim ColorBegin As Color = ColorTranslator.FromOle(.ColorBegin)
            Dim ColorEnd As Color = ColorTranslator.FromOle(.ColorEnd)
            ' The brush and the fill use the same VisibleClipBounds, so the gradient runs exactly
            ' across the drawable area, whatever size the bitmap or box is.
            Dim lbr As New LinearGradientBrush(g.VisibleClipBounds, ColorBegin, ColorEnd, VHflag)
            lbr.GammaCorrection = .Gmm
            g.FillRectangle(lbr, g.VisibleClipBounds)
            lbr.Dispose()
        End With
    End Sub


    Public Sub SetGradientButton(ByRef Btn As Button, ByVal GD As Gradient)
        SetGradientControl(Btn, GD)

        With Btn
            ' Buttons of every flat style keep the two gradient colours in FlatAppearance, and the
            ' mouse handlers later read them back from there.
            .FlatAppearance.MouseOverBackColor = ColorTranslator.FromOle(GD.ColorBegin)
            .FlatAppearance.MouseDownBackColor = ColorTranslator.FromOle(GD.ColorEnd)
        End With

        ' Handlers are attached after the colours are stored, because they read those
        ' FlatAppearance colours on every event.
        Call SetGradientButtonHandler(Btn)
    End Sub


    ''' <summary>
    ''' Removing before adding means repeated calls leave one copy of each handler; removing a
    ''' handler that is not attached does nothing.
    ''' </summary>
    Public Sub SetGradientButtonHandler(ByVal Btn As Button)
        With Btn
            RemoveHandler .MouseEnter, AddressOf button_MouseEnter
            AddHandler .MouseEnter, AddressOf button_MouseEnter
            RemoveHandler .MouseLeave, AddressOf button_MouseLeave
            AddHandler .MouseLeave, AddressOf button_MouseLeave
            RemoveHandler .MouseDown, AddressOf button_MouseDown
            AddHandler .MouseDown, AddressOf button_MouseDown
        End With
    End Sub

    ''' <summary>
    ''' sender is used late-bound, so it must expose FlatAppearance, as a Button does. The hover
    ''' gradient is centred on the stored begin colour: its top is raised by GradColorOfst1 per
    ''' channel and its bottom lowered by the same amount.
    ''' </summary>
    Public Sub button_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim kolor As Integer = ColorTranslator.ToOle(sender.FlatAppearance.MouseOverBackColor)
        Dim Col1 As Integer = ColorOffsetGD(kolor, GradColorOfst1)
        Dim Col2 As Integer = ColorOffsetGD(kolor, -GradColorOfst1)
        Dim Gnm As Gradient = New Gradient(Col1, Col2, 1, True)
        SetGradientControl(sender, Gnm)
    End Sub

    ''' <summary>
    ''' Rebuilds the gradient first set by SetGradientButton, because its begin and end colours were
    ''' stored as MouseOverBackColor and MouseDownBackColor.
    ''' </summary>
    Public Sub button_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Col1 As Integer = ColorTranslator.ToOle(sender.FlatAppearance.MouseOverBackColor)
        Dim Col2 As Integer = ColorTranslator.ToOle(sender.FlatAppearance.MouseDownBackColor)
        Dim Gnm As Gradient = New Gradient(Col1, Col2, 1, True)
        SetGradientControl(sender, Gnm)
    End Sub

    ''' <summary>
    ''' The pressed look starts from the stored end colour. The top is raised by GradColorOfst2 and
    ''' the bottom lowered by GradColorOfst1.
    ''' </summary>
    Public Sub button_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim kolor As Integer = ColorTranslator.ToOle(sender.FlatAppearance.MouseDownBackColor)
        Dim Col1 As Integer = ColorOffsetGD(kolor, GradColorOfst2)
        Dim Col2 As Integer = ColorOffsetGD(kolor, -GradColorOfst1)
        Dim Gnm As Gradient = New Gradient(Col1, Col2, 1, True)

        SetGradientControl(sender, Gnm)
    End Sub

    ''' <summary>
    ''' Stores the settings in row GridNm, which must lie from 0 to GridQ - 1. When a flag is above
    ''' 0, its Gradient must not be Nothing, because With then reads its fields and fails.
    ''' </summary>
    Public Sub SetGradientGrid(ByRef Grid As DataGridView,
                               Optional ByVal ColHdFlag As Integer = 0, Optional ByVal GDcol As Gradient = Nothing,
                               Optional ByVal RowHdFlag As Integer = 0, Optional ByVal GDrow As Gradient = Nothing,
                               Optional ByVal SelFlag As Integer = 0, Optional ByVal GDsel As Gradient = Nothing,
                               Optional ByVal GridNm As Integer = 0)

        ' Delegates for the same method compare equal, so the new delegate passed to RemoveHandler
        ' detaches an earlier one and calling again does not double the painting.
        RemoveHandler Grid.CellPainting, New DataGridViewCellPaintingEventHandler(AddressOf Grid_CellPainting)
        AddHandler Grid.CellPainting, New DataGridViewCellPaintingEventHandler(AddressOf Grid_CellPainting)

        ' Grid Data Setting
        GridHdFlag(GridNm, 0) = ColHdFlag ' Column Header Data Column
        If ColHdFlag > 0 Then
            With GDcol
                GridColorBegin(GridNm, 0) = ColorTranslator.FromOle(.ColorBegin)
                GridColorEnd(GridNm, 0) = ColorTranslator.FromOle(.ColorEnd)
                GridVH(GridNm, 0) = GetVHflag(.VHflag)
                GridGmm(GridNm, 0) = .Gmm
            End With
        End If

        GridHdFlag(GridNm, 1) = RowHdFlag ' Row Data Column
        ' Example: RowHdFlag = 2 paints the row header (column -1) and data columns 0 and 1 with
        ' the row gradient, and column 2 onward counts as the selection kind.
        If RowHdFlag > 0 Then
            With GDrow
                GridColorBegin(GridNm, 1) = ColorTranslator.FromOle(.ColorBegin)
                GridColorEnd(GridNm, 1) = ColorTranslator.FromOle(.ColorEnd)
                GridVH(GridNm, 1) = GetVHflag(.VHflag)
                GridGmm(GridNm, 1) = .Gmm
            End With
        End If

        GridHdFlag(GridNm, 2) = SelFlag ' Selection Data  Focus 0
        If SelFlag > 0 Then
            With GDsel
                GridColorBegin(GridNm, 2) = ColorTranslator.FromOle(.ColorBegin)
                GridColorEnd(GridNm, 2) = ColorTranslator.FromOle(.ColorEnd)
                GridVH(GridNm, 2) = GetVHflag(.VHflag)
                GridGmm(GridNm, 2) = .Gmm
            End With
        End If
    End Sub

    ''' <summary>
    ''' A negative VH matches no Case, so the function returns the default LinearGradientMode value,
    ''' Horizontal.
    ''' </summary>
    Private Function GetVHflag(ByVal VH As Integer) As LinearGradientMode
        Select Case VH
            Case 0
                Return LinearGradientMode.Horizontal
            Case 1, Is > 3
                Return LinearGradientMode.Vertical
            Case 2
                Return LinearGradientMode.ForwardDiagonal
            Case 3
                Return LinearGradientMode.BackwardDiagonal
        End Select
    End Function

    ''' <summary>
    ''' Replaces the background of header, row-header and selected cells with the stored gradient,
    ''' then lets the grid draw every other part. Cells it leaves alone are painted by the grid in
    ''' the usual way.
    ''' </summary>
    Private Sub Grid_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)
        Dim grid As DataGrid205.DataGrid205 = CType(sender, DataGridView)
        Dim FCol As Integer = grid.FixedColCount

        ' A Tag of Nothing converts to 0, and values outside 0 to 2 fall back to grid 0.
        Dim GridNm As Integer = sender.tag
        If GridNm = 0 Or GridNm < 0 Or GridNm > 2 Then GridNm = 0
        ' Trapping
        If e.RowIndex < 0 And GridHdFlag(GridNm, 0) = 0 Then Exit Sub
        If e.RowIndex >= 0 And e.ColumnIndex > GridHdFlag(GridNm, 1) - 1 And GridHdFlag(GridNm, 2) = 0 Then Exit Sub
        If e.RowIndex >= 0 And e.ColumnIndex < 0 And GridHdFlag(GridNm, 1) = 0 Then Exit Sub

        If ((e.PaintParts And DataGridViewPaintParts.Background) = DataGridViewPaintParts.Background) Then

            Dim GCType As Integer ' Grid Cell Type 0:CHColor 1:RHColor 2:SelColor
            ' Example with RowHdFlag = 1: a cell in row -1 is kind 0, a cell in row 3 at column 0
            ' is kind 1, and a cell in row 3 at column 1 is kind 2.
            If e.RowIndex < 0 Then
                GCType = 0
            ElseIf e.ColumnIndex <= GridHdFlag(GridNm, 1) - 1 Then
                GCType = 1
            Else
                GCType = 2
            End If
            ' Executing Select
            If (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected Then
                If GCType <> 2 Then
                    Exit Sub
                End If
            Else
                If GCType = 2 Then Exit Sub
            End If

            Dim rect As Rectangle = e.CellBounds
            Using brush As New LinearGradientBrush(rect,
                                                   GridColorBegin(GridNm, GCType),
                                                   GridColorEnd(GridNm, GCType),
                                                   GridVH(GridNm, GCType))

                brush.GammaCorrection = GridGmm(GridNm, GCType)
                e.Graphics.FillRectangle(brush, rect)
            End Using

            ' Borders, content, error icon, focus and selection background are drawn over the
            ' gradient; Background is left out so the fill stays.
            e.Paint(e.ClipBounds, DataGridViewPaintParts.Border Or
                                  DataGridViewPaintParts.ContentBackground Or
                                  DataGridViewPaintParts.ContentForeground Or
                                  DataGridViewPaintParts.ErrorIcon Or
                                  DataGridViewPaintParts.Focus Or
                                  DataGridViewPaintParts.SelectionBackground)

            ' Setting Handled stops the grid's own painting, which would otherwise draw over the
            ' gradient.
            e.Handled = True
        End If
    End Sub

    Private Sub Grid_RowPrePaint(ByVal sender As Object, ByVal e As DataGridViewRowPrePaintEventArgs)
        If (e.PaintParts And DataGridViewPaintParts.Background) = DataGridViewPaintParts.Background Then
            Dim Background1 As Color, Background2 As Color
            Dim dgr As DataGridView = CType(sender, DataGridView)

            'If the row is selected, change the gradient
            If (e.PaintParts And DataGridViewPaintParts.SelectionBackground) = DataGridViewPaintParts.SelectionBackground AndAlso (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected Then
                Background1 = e.InheritedRowStyle.SelectionBackColor
                Background2 = Color.Black
            Else
                Background1 = e.InheritedRowStyle.BackColor
                Background2 = Color.YellowGreen
            End If

            Dim rct As Rectangle
            Dim rowX As Integer
            Dim headerWidth As Integer = IIf(dgr.RowHeadersVisible, dgr.RowHeadersWidth, 0)
            rowX = headerWidth - dgr.HorizontalScrollingOffset

            Dim visibleColumnsWidth As Integer = dgr.Columns.GetColumnsWidth(DataGridViewElementStates.Visible)
            rct = New Rectangle(rowX, e.RowBounds.Top, visibleColumnsWidth, e.RowBounds.Height - 1)
            'Declare a linear gradient brush for the visible part of the row and
            'draw the gradient rectangle in the row section that is scrollable.
            'Since the drawing code uses e.Graphics instead of creating a new Graphics object,
            'the clipping region is handled by the PrePaint method, and row selection will not cover the frozen row header.
            Using linearBrush As System.Drawing.Drawing2D.LinearGradientBrush =
                         New System.Drawing.Drawing2D.LinearGradientBrush(rct, Background1, Background2, LinearGradientMode.Horizontal)
                rct.X = headerWidth
                rct.Width -= dgr.HorizontalScrollingOffset
                e.Graphics.FillRectangle(linearBrush, rct)
            End Using

            'Draw the row header.
            e.PaintHeader(True)
            'Remove e.PaintBackground from the PaintParts so that the
            'background is not painted, but other parts are painted by PaintEventHandler.
            e.PaintParts = e.PaintParts And (Not DataGridViewPaintParts.Background)
        End If

    End Sub

    ''' <summary>
    ''' Sets the application-wide ToolStripManager.Renderer, so it affects every tool strip that
    ''' takes its renderer from the manager.
    ''' </summary>
    Public Sub SetGradientToolBar(ByVal OleC1 As Integer, ByVal OleC2 As Integer, ByVal OleC3 As Integer)
        Dim myRenderer As ToolStripProfessionalRenderer =
                                    New ToolStripProfessionalRenderer(New CustomProfessionalRenderer(OleC1, OleC2, OleC3))
        ToolStripManager.Renderer = myRenderer

    End Sub

    ''' <summary>
    ''' Passed to the renderer as its colour table and overrides only the three tool-strip gradient
    ''' colours; the base class supplies all other colours.
    ''' </summary>
    Public Class CustomProfessionalRenderer
        Inherits ProfessionalColorTable

        Private Color1 As Color
        Private Color2 As Color
        Private Color3 As Color

        Public Sub New(ByVal OleC1 As Integer, ByVal OleC2 As Integer, ByVal OleC3 As Integer)
            Color1 = ColorTranslator.FromOle(OleC1)
            Color2 = ColorTranslator.FromOle(OleC2)
            Color3 = ColorTranslator.FromOle(OleC3)
        End Sub
        Public Overrides ReadOnly Property ToolStripGradientBegin() As Color
            Get
                Return Color1
            End Get
        End Property

        Public Overrides ReadOnly Property ToolStripGradientMiddle() As Color
            Get
                Return Color2
            End Get
        End Property

        Public Overrides ReadOnly Property ToolStripGradientEnd() As Color
            Get
                Return Color3
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Splits both values into bytes at bits 16–23, 8–15 and 0–7 and adds them byte by byte. The
    ''' sign of Col2 applies to all three bytes, and any bits above 23 in Col1 are dropped.
    ''' </summary>
    Private Function ColorOffsetGD(ByVal Col1 As Integer, ByVal Col2 As Integer) As Integer
        Dim colR As Integer = (Col1 And &HFF0000) \ &H10000
        Dim colG As Integer = (Col1 And &HFF00) \ &H100
        Dim colB As Integer = (Col1 And &HFF)

        Dim ofstR As Integer
        Dim ofstG As Integer
        Dim ofstB As Integer
        Dim minusFlag As Boolean = False

        ' Negating first lets the same masks extract the byte sizes, and the flag then turns every
        ' offset into a subtraction.
        If Col2 < 0 Then
            Col2 = Col2 * -1
            minusFlag = True
        End If

        ofstR = (Col2 And &HFF0000) \ &H10000
        ofstG = (Col2 And &HFF00) \ &H100
        ofstB = (Col2 And &HFF)

        If minusFlag Then
            ofstR = ofstR * -1
            ofstG = ofstG * -1
            ofstB = ofstB * -1
        End If

        colR += ofstR
        colG += ofstG
        colB += ofstB

        ' Clamping happens only in the direction of the offset: results go down to 0 when
        ' subtracting and up to 255 when adding.
        If minusFlag Then
            If colR < 0 Then colR = 0
            If colG < 0 Then colG = 0
            If colB < 0 Then colB = 0
        Else
            If colR > 255 Then colR = 255
            If colG > 255 Then colG = 255
            If colB > 255 Then colB = 255
        End If
        ' Example: Col1 &H102030 with Col2 &H050505 gives &H152535; with Col2 -&H202020 the first
        ' two bytes clamp at 0 and the result is &H000010.
        Return colR * &H10000 + colG * &H100 + colB
    End Function


End Module
