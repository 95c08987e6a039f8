' Stand-in for the FarPoint Spread grid control, written from the program's calls:
' the storage behind a sheet (not part of the API the program sees). A sheet keeps its rows and
' columns as two Axis lists of AxisItem (size, visibility, label, row/column style); each row
' item keeps its cells in a dictionary by column, so inserting or removing rows moves cells,
' sizes and styles together. Items and cells are created on first write (Nothing = defaults).

Namespace FarPoint.Win.Spread

    ''' <summary>One cell: value, formula text, tag and its own style (Nothing = inherited).</summary>
    Friend Class CellData
        Friend Value As Object
        Friend Formula As String
        Friend Tag As Object
        Friend Style As StyleInfo

        Friend Function Clone(ByVal withStyle As Boolean) As CellData
            Dim c As New CellData
            c.Value = Value : c.Formula = Formula : c.Tag = Tag
            If withStyle AndAlso Style IsNot Nothing Then c.Style = Style.Copy()
            Return c
        End Function

        Friend ReadOnly Property IsEmpty() As Boolean
            Get
                Return Value Is Nothing AndAlso String.IsNullOrEmpty(Formula) AndAlso Tag Is Nothing AndAlso Style Is Nothing
            End Get
        End Property
    End Class

    ''' <summary>One row or column of an area.</summary>
    Friend Class AxisItem
        Friend Size As Single = -1            ' -1: the axis default
        Friend Visible As Boolean = True
        Friend Label As String                ' header text given to the row/column (Nothing: automatic)
        Friend Resizable As Boolean = True
        Friend VisualStyles As FarPoint.Win.VisualStyles
        Friend SortIndicator As Model.SortIndicator
        Friend Style As StyleInfo             ' row/column style (cell type, alignment ...)
        Friend Cells As Dictionary(Of Integer, CellData)        ' row items: cells by column
        Friend HeaderCells As Dictionary(Of Integer, CellData)  ' sheet row items: row-header cells by header column
    End Class

    ''' <summary>The rows or the columns of an area: a count, a default item and the items set so far.</summary>
    Friend Class Axis
        Friend Count As Integer
        Friend ReadOnly DefaultItem As New AxisItem
        Private ReadOnly m_Items As New List(Of AxisItem)

        Friend Sub New(ByVal count As Integer, ByVal defaultSize As Single)
            Me.Count = count
            DefaultItem.Size = defaultSize
        End Sub

        ''' <summary>The item at index, or Nothing when nothing was set on it (create: make one).</summary>
        Friend Function Item(ByVal index As Integer, Optional ByVal create As Boolean = False) As AxisItem
            If index < 0 Then Return Nothing
            If index >= m_Items.Count Then
                If Not create Then Return Nothing
                Do While m_Items.Count <= index
                    m_Items.Add(Nothing)
                Loop
            End If
            Dim it As AxisItem = m_Items(index)
            If it Is Nothing AndAlso create Then
                it = New AxisItem
                m_Items(index) = it
            End If
            Return it
        End Function

        ''' <summary>Number of stored slots (items beyond it are all default).</summary>
        Friend ReadOnly Property StoredCount() As Integer
            Get
                Return m_Items.Count
            End Get
        End Property

        Friend Function Size(ByVal index As Integer) As Single
            Dim it As AxisItem = Item(index)
            If it Is Nothing OrElse it.Size < 0 Then Return DefaultItem.Size
            Return it.Size
        End Function

        Friend Function Visible(ByVal index As Integer) As Boolean
            Dim it As AxisItem = Item(index)
            If it Is Nothing Then Return DefaultItem.Visible
            Return it.Visible
        End Function

        Friend Sub Insert(ByVal index As Integer, ByVal n As Integer)
            If n <= 0 Then Return
            If index < m_Items.Count Then
                m_Items.InsertRange(Math.Max(index, 0), New AxisItem(n - 1) {})
            End If
            Count += n
        End Sub

        Friend Sub Remove(ByVal index As Integer, ByVal n As Integer)
            If n <= 0 OrElse index < 0 Then Return
            If index < m_Items.Count Then m_Items.RemoveRange(index, Math.Min(n, m_Items.Count - index))
            Count = Math.Max(index, Count - n)
        End Sub

        Friend Sub SetCount(ByVal n As Integer)
            If n < 0 Then n = 0
            If m_Items.Count > n Then m_Items.RemoveRange(n, m_Items.Count - n)
            Count = n
        End Sub
    End Class

    ''' <summary>A rectangle of cells in one area of a sheet (data, column header, row header, footer).</summary>
    Friend Enum AreaKind
        Data = 0
        ColumnHeader = 1
        RowHeader = 2
        ColumnFooter = 3
    End Enum

    Friend Class CellArea
        Friend ReadOnly Sheet As SheetView
        Friend ReadOnly Kind As AreaKind

        Friend Sub New(ByVal sheet As SheetView, ByVal kind As AreaKind)
            Me.Sheet = sheet : Me.Kind = kind
        End Sub

        Friend ReadOnly Property RowAxis() As Axis
            Get
                Select Case Kind
                    Case AreaKind.ColumnHeader : Return Sheet.ColumnHeaderRowAxis
                    Case AreaKind.ColumnFooter : Return Sheet.ColumnFooterRowAxis
                    Case Else : Return Sheet.RowAxis
                End Select
            End Get
        End Property

        Friend ReadOnly Property ColAxis() As Axis
            Get
                If Kind = AreaKind.RowHeader Then Return Sheet.RowHeaderColAxis
                Return Sheet.ColAxis
            End Get
        End Property

        Friend ReadOnly Property DefaultStyle() As StyleInfo
            Get
                Select Case Kind
                    Case AreaKind.ColumnHeader : Return Sheet.ColumnHeader.DefaultStyle
                    Case AreaKind.RowHeader : Return Sheet.RowHeader.DefaultStyle
                    Case AreaKind.ColumnFooter : Return Sheet.ColumnFooter.DefaultStyle
                    Case Else : Return Sheet.DefaultStyle
                End Select
            End Get
        End Property

        Friend Function GetCell(ByVal row As Integer, ByVal col As Integer, Optional ByVal create As Boolean = False) As CellData
            If row < 0 OrElse col < 0 Then Return Nothing
            Dim it As AxisItem = RowAxis.Item(row, create)
            If it Is Nothing Then Return Nothing
            Dim d As Dictionary(Of Integer, CellData)
            If Kind = AreaKind.RowHeader Then
                If it.HeaderCells Is Nothing Then
                    If Not create Then Return Nothing
                    it.HeaderCells = New Dictionary(Of Integer, CellData)
                End If
                d = it.HeaderCells
            Else
                If it.Cells Is Nothing Then
                    If Not create Then Return Nothing
                    it.Cells = New Dictionary(Of Integer, CellData)
                End If
                d = it.Cells
            End If
            Dim c As CellData = Nothing
            If Not d.TryGetValue(col, c) AndAlso create Then
                c = New CellData
                d(col) = c
            End If
            Return c
        End Function

        Friend Sub SetCell(ByVal row As Integer, ByVal col As Integer, ByVal data As CellData)
            Dim it As AxisItem = RowAxis.Item(row, data IsNot Nothing)
            If it Is Nothing Then Return
            If Kind = AreaKind.RowHeader Then
                If it.HeaderCells Is Nothing Then it.HeaderCells = New Dictionary(Of Integer, CellData)
                If data Is Nothing Then it.HeaderCells.Remove(col) Else it.HeaderCells(col) = data
            Else
                If it.Cells Is Nothing Then it.Cells = New Dictionary(Of Integer, CellData)
                If data Is Nothing Then it.Cells.Remove(col) Else it.Cells(col) = data
            End If
        End Sub

        ''' <summary>Style of the cell with everything inherited filled in: cell, row, column, area
        ''' default, then built-in defaults. Font, ForeColor, alignments, Locked and Padding are always
        ''' set; BackColor Empty = no fill; CellType and Border may stay Nothing.</summary>
        Friend Function ResolveStyle(ByVal row As Integer, ByVal col As Integer) As StyleInfo
            Dim s As New StyleInfo
            Dim c As CellData = GetCell(row, col)
            If c IsNot Nothing AndAlso c.Style IsNot Nothing Then s.FillFrom(c.Style)
            Dim ri As AxisItem = RowAxis.Item(row)
            If ri IsNot Nothing AndAlso ri.Style IsNot Nothing Then s.FillFrom(ri.Style)
            Dim ci As AxisItem = ColAxis.Item(col)
            If ci IsNot Nothing AndAlso ci.Style IsNot Nothing Then s.FillFrom(ci.Style)
            If ColAxis.DefaultItem.Style IsNot Nothing Then s.FillFrom(ColAxis.DefaultItem.Style)
            s.FillFrom(DefaultStyle)
            If Kind <> AreaKind.Data Then
                s.FillFrom(Sheet.DefaultStyle.FontOnly())
                If s.BackColorValue Is Nothing Then s.BackColorValue = SystemColors.Control
                If s.ForeColorValue Is Nothing Then s.ForeColorValue = SystemColors.ControlText
                If s.HAlignValue Is Nothing Then s.HAlignValue = CellHorizontalAlignment.Center
                If s.VAlignValue Is Nothing Then s.VAlignValue = CellVerticalAlignment.Center
            End If
            If s.FontValue Is Nothing Then s.FontValue = Sheet.BaseFont
            If s.BackColorValue Is Nothing Then s.BackColorValue = Color.Empty
            If s.ForeColorValue Is Nothing Then s.ForeColorValue = SystemColors.WindowText
            If s.HAlignValue Is Nothing Then s.HAlignValue = CellHorizontalAlignment.General
            If s.VAlignValue Is Nothing Then s.VAlignValue = CellVerticalAlignment.General
            If s.LockedValue Is Nothing Then s.LockedValue = False
            If s.PaddingValue Is Nothing Then s.PaddingValue = New FarPoint.Win.Inset(1, 1, 1, 1)
            Return s
        End Function

        ''' <summary>Text shown in a cell: its value formatted by its cell type.</summary>
        Friend Function GetText(ByVal row As Integer, ByVal col As Integer) As String
            Dim c As CellData = GetCell(row, col)
            If c Is Nothing OrElse c.Value Is Nothing Then Return ""
            Return CellTypeHelper.Format(ResolveCellType(row, col), c.Value)
        End Function

        Friend Function ResolveCellType(ByVal row As Integer, ByVal col As Integer) As CellType.ICellType
            Dim c As CellData = GetCell(row, col)
            If c IsNot Nothing AndAlso c.Style IsNot Nothing AndAlso c.Style.CellTypeValue IsNot Nothing Then Return c.Style.CellTypeValue
            Dim ri As AxisItem = RowAxis.Item(row)
            If ri IsNot Nothing AndAlso ri.Style IsNot Nothing AndAlso ri.Style.CellTypeValue IsNot Nothing Then Return ri.Style.CellTypeValue
            Dim ci As AxisItem = ColAxis.Item(col)
            If ci IsNot Nothing AndAlso ci.Style IsNot Nothing AndAlso ci.Style.CellTypeValue IsNot Nothing Then Return ci.Style.CellTypeValue
            If ColAxis.DefaultItem.Style IsNot Nothing AndAlso ColAxis.DefaultItem.Style.CellTypeValue IsNot Nothing Then Return ColAxis.DefaultItem.Style.CellTypeValue
            Return DefaultStyle.CellTypeValue
        End Function

        ''' <summary>Sets a value; text from a cell type that parses (number, check box, combo item).</summary>
        Friend Sub SetText(ByVal row As Integer, ByVal col As Integer, ByVal text As String)
            Dim c As CellData = GetCell(row, col, True)
            c.Value = CellTypeHelper.Parse(ResolveCellType(row, col), text)
            c.Formula = Nothing
        End Sub

        ''' <summary>Columns of the stored cells are moved by n from index on (n &lt; 0 removes).</summary>
        Friend Sub ShiftColumns(ByVal index As Integer, ByVal n As Integer)
            Dim ax As Axis = RowAxis
            For r As Integer = 0 To ax.StoredCount - 1
                Dim it As AxisItem = ax.Item(r)
                If it Is Nothing Then Continue For
                Dim d As Dictionary(Of Integer, CellData) = If(Kind = AreaKind.RowHeader, it.HeaderCells, it.Cells)
                If d Is Nothing OrElse d.Count = 0 Then Continue For
                Dim moved As New Dictionary(Of Integer, CellData)
                For Each kv As KeyValuePair(Of Integer, CellData) In d
                    If kv.Key < index Then
                        moved(kv.Key) = kv.Value
                    ElseIf n > 0 Then
                        moved(kv.Key + n) = kv.Value
                    ElseIf kv.Key >= index - n Then
                        moved(kv.Key + n) = kv.Value
                    End If
                Next
                If Kind = AreaKind.RowHeader Then it.HeaderCells = moved Else it.Cells = moved
            Next
        End Sub
    End Class

End Namespace
