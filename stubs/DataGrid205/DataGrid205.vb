' Stand-in for the maker's DataGrid205 grid control (DataGrid205.dll), which is not in this
' repository. It is a DataGridView with only the members LP205V calls; the row helpers (move,
' delete, copy, sort) stay in LP205V's DataGridLib. Data numbers (DataX, DataY) are 1-based, grid
' indexes 0-based, and the first FixedColCount columns are frozen header columns.
Namespace DataGrid205
    Public Class DataGrid205
        Inherits DataGridView

        ''' <summary>
        ''' Raised when an edited cell is committed. The handler may change InData. Result 0 accepts
        ''' it, 2 tells that the handler has cancelled its dialog (the entry is dropped), and any
        ''' other value keeps the cell in editing.
        ''' </summary>
        Public Event CheckInData(ByRef InData As String, ByVal DataX As Integer, ByVal DataY As Integer, ByRef Result As Integer)

        Public Property FixedColCount As Integer
        ''' <summary>Back colour of the cell the user is in (cellEnter205).</summary>
        Public Property EditBackColor As Color = Color.White
        ''' <summary>While True the grid raises no CheckInData and does no enter/leave work.</summary>
        Public Property InitializingFlag As Boolean
        ''' <summary>True selects whole rows, False single cells (applied by InitialSet).</summary>
        Public Property SelModeFlag As Boolean
        ''' <summary>True makes Enter go on to the next cell, as Tab does.</summary>
        Public Property SendTabFlag As Boolean = True

        ' Text a CheckInData handler put in place of the entry, written when the edit ends.
        Private NewText As String
        ' True once CellLeave was raised for the current cell (see OnCellValidating).
        Private LeaveDone As Boolean

        Public ReadOnly Property DataCount() As Integer
            Get
                ' The row for new entries holds no data.
                If NewRowIndex >= 0 Then Return RowCount - 1
                Return RowCount
            End Get
        End Property

        Public ReadOnly Property ItemCount() As Integer
            Get
                Return ColumnCount - FixedColCount
            End Get
        End Property

        Public Function GetRowNm(ByVal DataY As Integer) As Integer
            Return DataY - 1
        End Function

        Public Function GetColNm(ByVal DataX As Integer) As Integer
            Return DataX - 1 + FixedColCount
        End Function

        Public Function GetDataY(ByVal RowIndex As Integer) As Integer
            Return RowIndex + 1
        End Function

        Public Function GetDataX(ByVal ColumnIndex As Integer) As Integer
            Return ColumnIndex + 1 - FixedColCount
        End Function

        ''' <summary>
        ''' Cell width for a text width: a cell draws its text with a few pixels of margin and a
        ''' 1-pixel grid line.
        ''' </summary>
        Public Function GetOffsetCellWidth(ByVal TextWidth As Integer) As Integer
            Return TextWidth + DefaultCellStyle.Padding.Horizontal + 8
        End Function

        ''' <summary>
        ''' Builds FixedColQ frozen, read-only header columns and ItemQ item columns with DataQ rows.
        ''' CheckBoxF makes the grid a list to pick rows from, whose cells are not edited.
        ''' </summary>
        Public Sub InitialSet(ByVal ItemQ As Integer, ByVal DataQ As Integer, ByVal FixedColQ As Integer, ByVal CheckBoxF As Boolean)
            Dim i As Integer
            CurrentCell = Nothing
            Rows.Clear()
            Columns.Clear()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            RowHeadersVisible = False
            EnableHeadersVisualStyles = False
            SelectionMode = If(SelModeFlag, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
            Me.ReadOnly = CheckBoxF
            FixedColCount = FixedColQ
            For i = 0 To FixedColQ + ItemQ - 1
                Columns.Add("C" & i, "")
                ' Sorting is left to the program (DataGridLib.Grid205Sort, mdlMX.GetMxData).
                Columns(i).SortMode = DataGridViewColumnSortMode.Programmatic
                If i < FixedColQ Then
                    Columns(i).Frozen = True
                    Columns(i).ReadOnly = True
                End If
            Next
            RowCount = DataQ
        End Sub

        ''' <summary>
        ''' Lays the grid out as InitialSet does when its columns differ, then opens the item cells
        ''' to editing (and lets rows be added below the data) when EditF is True, or locks them.
        ''' Mode is not used: no caller shows what it selects.
        ''' </summary>
        Public Sub MatrixSet(ByVal ItemQ As Integer, ByVal DataQ As Integer, ByVal FixedColQ As Integer, ByVal Mode As Integer, ByVal EditF As Boolean)
            If ColumnCount <> FixedColQ + ItemQ OrElse FixedColCount <> FixedColQ Then InitialSet(ItemQ, DataQ, FixedColQ, Not EditF)
            Me.ReadOnly = Not EditF
            AllowUserToAddRows = EditF
        End Sub

        ''' <summary>
        ''' Fonts of the data cells, the column headers and the header columns; Nothing leaves one
        ''' as it is.
        ''' </summary>
        Public Sub FontSet(ByVal DataFont As Font, ByVal HdFont As Font, ByVal RowHdFont As Font)
            Dim i As Integer
            If DataFont IsNot Nothing Then
                Font = DataFont
                DefaultCellStyle.Font = DataFont
            End If
            If HdFont IsNot Nothing Then ColumnHeadersDefaultCellStyle.Font = HdFont
            If RowHdFont IsNot Nothing Then
                For i = 0 To FixedColCount - 1
                    Columns(i).DefaultCellStyle.Font = RowHdFont
                Next
            End If
        End Sub

        ''' <summary>
        ''' Column widths (all columns, header columns first), row height and the number of rows to
        ''' show; HdHeight -1 leaves the header height to its font. The grid takes the size that
        ''' shows them. The last two sizes are -1 (automatic) at every call site.
        ''' </summary>
        Public Sub SizeSet(ByVal ColWidth() As Integer, ByVal RowHeight As Integer, ByVal DspLineQ As Integer, Optional ByVal HdHeight As Integer = -1, Optional ByVal Opt5 As Integer = -1, Optional ByVal Opt6 As Integer = -1)
            Dim i, w As Integer
            For i = 0 To Math.Min(ColWidth.Length, ColumnCount) - 1
                Columns(i).Width = ColWidth(i)
                w += Columns(i).Width
            Next
            ' A row holds at least one line of the data font and the cell's margins: Mono draws no
            ' text in a cell too low for a whole line.
            RowHeight = Math.Max(RowHeight, TextRenderer.MeasureText("A", If(DefaultCellStyle.Font, Font)).Height + 4)
            RowTemplate.Height = RowHeight
            For i = 0 To RowCount - 1
                Rows(i).Height = RowHeight
            Next
            If HdHeight >= 0 Then
                ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                ColumnHeadersHeight = HdHeight
            End If
            If RowHeadersVisible Then w += RowHeadersWidth
            If RowCount > DspLineQ Then w += SystemInformation.VerticalScrollBarWidth
            ' 2 is the border.
            Width = w + 2
            Height = ColumnHeadersHeight + RowHeight * DspLineQ + 2
        End Sub

        ''' <summary>
        ''' Alignment of each column's cells, and of the column headers unless HdAlign is NotSet.
        ''' </summary>
        Public Sub AlignSet(ByVal Align() As DataGridViewContentAlignment, Optional ByVal HdAlign As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet)
            Dim i As Integer
            For i = 0 To Math.Min(Align.Length, ColumnCount) - 1
                Columns(i).DefaultCellStyle.Alignment = Align(i)
            Next
            If HdAlign <> DataGridViewContentAlignment.NotSet Then ColumnHeadersDefaultCellStyle.Alignment = HdAlign
        End Sub

        ''' <summary>
        ''' Column captions, and row captions in the first header column (in the row headers when
        ''' there is none). Opt3 is Nothing at every call site.
        ''' </summary>
        Public Sub HdTitleSet(ByVal ColTitle() As String, ByVal RowTitle() As String, ByVal Opt3 As Object)
            Dim i As Integer
            If ColTitle IsNot Nothing Then
                For i = 0 To Math.Min(ColTitle.Length, ColumnCount) - 1
                    Columns(i).HeaderText = ColTitle(i)
                Next
            End If
            If RowTitle IsNot Nothing Then
                For i = 0 To Math.Min(RowTitle.Length, DataCount) - 1
                    If FixedColCount > 0 Then Item(0, i).Value = RowTitle(i) Else Rows(i).HeaderCell.Value = RowTitle(i)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Fills the item cells from Data(item - 1, data number - 1), or the first item of each
        ''' row from List(data number - 1).
        ''' </summary>
        Public Sub SetData(ByVal Data(,) As String, ByVal List() As String)
            Dim x, y As Integer
            If Data IsNot Nothing Then
                For y = 1 To Math.Min(Data.GetLength(1), DataCount)
                    For x = 1 To Math.Min(Data.GetLength(0), ItemCount)
                        Item(GetColNm(x), GetRowNm(y)).Value = Data(x - 1, y - 1)
                    Next
                Next
            End If
            If List IsNot Nothing Then
                For y = 1 To Math.Min(List.Length, DataCount)
                    Item(GetColNm(1), GetRowNm(y)).Value = List(y - 1)
                Next
            End If
        End Sub

        ''' <summary>
        ''' OLE colours of the cells, column headers, edited cell, header columns and selection;
        ''' -2 leaves one as it is.
        ''' </summary>
        Public Sub ColorSet(ByVal Fore As Integer, ByVal Back As Integer, ByVal HdFore As Integer, ByVal HdBack As Integer, ByVal EditBack As Integer, ByVal RowHdFore As Integer, ByVal RowHdBack As Integer, ByVal SelFore As Integer, ByVal SelBack As Integer)
            Dim i As Integer
            SetOle(DefaultCellStyle.ForeColor, Fore)
            SetOle(DefaultCellStyle.BackColor, Back)
            SetOle(ColumnHeadersDefaultCellStyle.ForeColor, HdFore)
            SetOle(ColumnHeadersDefaultCellStyle.BackColor, HdBack)
            SetOle(EditBackColor, EditBack)
            For i = 0 To FixedColCount - 1
                SetOle(Columns(i).DefaultCellStyle.ForeColor, RowHdFore)
                SetOle(Columns(i).DefaultCellStyle.BackColor, RowHdBack)
            Next
            SetOle(DefaultCellStyle.SelectionForeColor, SelFore)
            SetOle(DefaultCellStyle.SelectionBackColor, SelBack)
        End Sub

        Private Sub SetOle(ByRef c As Color, ByVal Ole As Integer)
            If Ole <> -2 Then c = ColorTranslator.FromOle(Ole)
        End Sub

        ''' <summary>
        ''' The grid's own work when a cell is entered (the forms' CellEnter handlers call it): an
        ''' editable cell takes the edit colour.
        ''' </summary>
        Public Sub cellEnter205(ByVal e As DataGridViewCellEventArgs)
            If InitializingFlag OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            With Item(e.ColumnIndex, e.RowIndex)
                If Not .ReadOnly Then .Style.BackColor = EditBackColor
            End With
        End Sub

        ''' <summary>
        ''' The grid's own work when a cell is left (the forms' CellLeave handlers call it): the
        ''' cell gets its own colour back. The edit is not committed here.
        ''' </summary>
        Public Sub cellleave205(ByVal e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Item(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.Empty
        End Sub

        Protected Overrides Sub OnCellValidating(ByVal e As DataGridViewCellValidatingEventArgs)
            Dim InData As String
            Dim Result As Integer = 0
            ' Mono commits an edit before it raises CellLeave, .NET after. The forms' CellLeave
            ' handlers compare the edited text with the value, so CellLeave comes here first.
            If Not LeaveDone AndAlso IsCurrentCellInEditMode Then OnCellLeave(New DataGridViewCellEventArgs(e.ColumnIndex, e.RowIndex))
            MyBase.OnCellValidating(e)
            If e.Cancel OrElse InitializingFlag OrElse Not IsCurrentCellInEditMode Then Exit Sub
            InData = CStr(e.FormattedValue)
            RaiseEvent CheckInData(InData, GetDataX(e.ColumnIndex), GetDataY(e.RowIndex), Result)
            Select Case Result
                Case 0
                    If InData <> CStr(e.FormattedValue) Then NewText = InData
                Case 2
                    NewText = CStr(Item(e.ColumnIndex, e.RowIndex).Value)
                Case Else
                    e.Cancel = True
            End Select
        End Sub

        Protected Overrides Sub OnCellEnter(ByVal e As DataGridViewCellEventArgs)
            LeaveDone = False
            MyBase.OnCellEnter(e)
        End Sub

        Protected Overrides Sub OnCellLeave(ByVal e As DataGridViewCellEventArgs)
            If LeaveDone Then Exit Sub
            LeaveDone = True
            MyBase.OnCellLeave(e)
        End Sub

        Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
            If NewText IsNot Nothing Then
                Item(e.ColumnIndex, e.RowIndex).Value = NewText
                NewText = Nothing
            End If
            MyBase.OnCellEndEdit(e)
        End Sub

        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If SendTabFlag AndAlso keyData = Keys.Enter Then Return ProcessTabKey(Keys.Tab)
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
            If SendTabFlag AndAlso e.KeyData = Keys.Enter Then Return ProcessTabKey(Keys.Tab)
            Return MyBase.ProcessDataGridViewKey(e)
        End Function
    End Class
End Namespace
