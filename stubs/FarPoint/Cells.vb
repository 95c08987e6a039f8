' Stand-in for the FarPoint Spread grid control, written from the program's calls:
' Cells / Cell (a cell or a rectangle of cells of one area), Rows / Row, Columns / Column and the
' header and footer areas of a sheet. Setting a property of a Cell sets it on every cell of its
' rectangle; reading gives the value of its top-left cell (styles as inherited).

Namespace FarPoint.Win.Spread

    ''' <summary>The cells of one area of a sheet, reached by index.</summary>
    Partial Public Class Cells
        Friend ReadOnly Area As CellArea

        Friend Sub New(ByVal area As CellArea)
            Me.Area = area
        End Sub

        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal column As Integer) As Cell
            Get
                Return New Cell(Area, row, column, row, column)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal column As Integer, ByVal row2 As Integer, ByVal column2 As Integer) As Cell
            Get
                Return New Cell(Area, Math.Min(row, row2), Math.Min(column, column2), Math.Max(row, row2), Math.Max(column, column2))
            End Get
        End Property

        Public Function [Get](ByVal row As Integer, ByVal column As Integer) As Cell
            Return New Cell(Area, row, column, row, column)
        End Function
    End Class

    ''' <summary>A cell, or the rectangle Row..Row2 x Column..Column2 of cells of one area.</summary>
    Partial Public Class Cell
        Friend ReadOnly Area As CellArea
        Friend ReadOnly Row, Column, Row2, Column2 As Integer

        Friend Sub New(ByVal area As CellArea, ByVal row As Integer, ByVal column As Integer, ByVal row2 As Integer, ByVal column2 As Integer)
            Me.Area = area : Me.Row = row : Me.Column = column : Me.Row2 = row2 : Me.Column2 = column2
        End Sub

        ''' <summary>Runs act on every cell of the rectangle (created where missing).</summary>
        Private Sub ForEach(ByVal act As Action(Of CellData))
            For r As Integer = Math.Max(Row, 0) To Row2
                For c As Integer = Math.Max(Column, 0) To Column2
                    act(Area.GetCell(r, c, True))
                Next
            Next
            Area.Sheet.Changed()
        End Sub

        Private Sub ForEachStyle(ByVal act As Action(Of StyleInfo))
            ForEach(Sub(d)
                        If d.Style Is Nothing Then d.Style = New StyleInfo
                        act(d.Style)
                    End Sub)
        End Sub

        Private ReadOnly Property Resolved() As StyleInfo
            Get
                Return Area.ResolveStyle(Row, Column)
            End Get
        End Property

        Public Property Value() As Object
            Get
                Dim d As CellData = Area.GetCell(Row, Column)
                If d Is Nothing Then Return Nothing
                Return d.Value
            End Get
            Set(ByVal value As Object)
                ForEach(Sub(d)
                            d.Value = value
                            d.Formula = Nothing
                        End Sub)
            End Set
        End Property

        ''' <summary>The value as its cell type shows it; setting it parses the text where the
        ''' cell type reads numbers, check states or combo items.</summary>
        Public Property Text() As String
            Get
                Return Area.GetText(Row, Column)
            End Get
            Set(ByVal value As String)
                For r As Integer = Math.Max(Row, 0) To Row2
                    For c As Integer = Math.Max(Column, 0) To Column2
                        Area.SetText(r, c, value)
                    Next
                Next
                Area.Sheet.Changed()
            End Set
        End Property

        Public Property Tag() As Object
            Get
                Dim d As CellData = Area.GetCell(Row, Column)
                If d Is Nothing Then Return Nothing
                Return d.Tag
            End Get
            Set(ByVal value As Object)
                ForEach(Sub(d) d.Tag = value)
            End Set
        End Property

        Public Property Font() As Font
            Get
                Return Resolved.FontValue
            End Get
            Set(ByVal value As Font)
                ForEachStyle(Sub(s) s.FontValue = value)
            End Set
        End Property

        Public Property ForeColor() As Color
            Get
                Return Resolved.ForeColor
            End Get
            Set(ByVal value As Color)
                ForEachStyle(Sub(s) s.ForeColorValue = value)
            End Set
        End Property

        Public Property BackColor() As Color
            Get
                Return Resolved.BackColor
            End Get
            Set(ByVal value As Color)
                ForEachStyle(Sub(s) s.BackColorValue = value)
            End Set
        End Property

        Public Property HorizontalAlignment() As CellHorizontalAlignment
            Get
                Return Resolved.HorizontalAlignment
            End Get
            Set(ByVal value As CellHorizontalAlignment)
                ForEachStyle(Sub(s) s.HAlignValue = value)
            End Set
        End Property

        Public Property VerticalAlignment() As CellVerticalAlignment
            Get
                Return Resolved.VerticalAlignment
            End Get
            Set(ByVal value As CellVerticalAlignment)
                ForEachStyle(Sub(s) s.VAlignValue = value)
            End Set
        End Property

        Public Property CellType() As CellType.ICellType
            Get
                Return Area.ResolveCellType(Row, Column)
            End Get
            Set(ByVal value As CellType.ICellType)
                ForEachStyle(Sub(s) s.CellTypeValue = value)
            End Set
        End Property

        Public Property Border() As FarPoint.Win.IBorder
            Get
                Return Resolved.BorderValue
            End Get
            Set(ByVal value As FarPoint.Win.IBorder)
                ForEachStyle(Sub(s) s.BorderValue = value)
            End Set
        End Property

        ''' <summary>Space between the cell's edges and its content. Changing a side of the returned
        ''' Inset applies the whole inset to every cell of the rectangle.</summary>
        Public ReadOnly Property CellPadding() As FarPoint.Win.Inset
            Get
                Dim p As FarPoint.Win.Inset = Resolved.PaddingValue.Copy()
                p.Changed = Sub(i) ForEachStyle(Sub(s) s.PaddingValue = i.Copy())
                Return p
            End Get
        End Property
    End Class

    ''' <summary>A row, a span of rows or the default row of an axis.</summary>
    Partial Public Class Row
        Friend ReadOnly Sheet As SheetView
        Friend ReadOnly Axis As Axis
        Friend ReadOnly Index1, Index2 As Integer   ' -1: the default row

        Friend Sub New(ByVal sheet As SheetView, ByVal axis As Axis, ByVal index1 As Integer, ByVal index2 As Integer)
            Me.Sheet = sheet : Me.Axis = axis : Me.Index1 = index1 : Me.Index2 = index2
        End Sub

        Private Sub Apply(ByVal act As Action(Of AxisItem))
            If Index1 < 0 Then
                act(Axis.DefaultItem)
            Else
                For i As Integer = Index1 To Index2
                    act(Axis.Item(i, True))
                Next
            End If
            Sheet.Changed()
        End Sub

        Public ReadOnly Property Index() As Integer
            Get
                Return Index1
            End Get
        End Property

        Public Property Height() As Single
            Get
                If Index1 < 0 Then Return Axis.DefaultItem.Size
                Return Axis.Size(Index1)
            End Get
            Set(ByVal value As Single)
                Apply(Sub(it) it.Size = value)
            End Set
        End Property

        Public Property Resizable() As Boolean
            Get
                Dim it As AxisItem = If(Index1 < 0, Axis.DefaultItem, Axis.Item(Index1))
                Return If(it Is Nothing, Axis.DefaultItem.Resizable, it.Resizable)
            End Get
            Set(ByVal value As Boolean)
                Apply(Sub(it) it.Resizable = value)
            End Set
        End Property

        Public Property VisualStyles() As FarPoint.Win.VisualStyles
            Get
                Dim it As AxisItem = If(Index1 < 0, Axis.DefaultItem, Axis.Item(Index1))
                Return If(it Is Nothing, Axis.DefaultItem.VisualStyles, it.VisualStyles)
            End Get
            Set(ByVal value As FarPoint.Win.VisualStyles)
                Apply(Sub(it) it.VisualStyles = value)
            End Set
        End Property
    End Class

    ''' <summary>The rows of an area.</summary>
    Partial Public Class Rows
        Friend ReadOnly Sheet As SheetView
        Friend ReadOnly Axis As Axis

        Friend Sub New(ByVal sheet As SheetView, ByVal axis As Axis)
            Me.Sheet = sheet : Me.Axis = axis
        End Sub

        Public Property Count() As Integer
            Get
                Return Axis.Count
            End Get
            Set(ByVal value As Integer)
                If Axis Is Sheet.RowAxis Then
                    Sheet.RowCount = value
                Else
                    Axis.SetCount(value)
                    Sheet.Changed()
                End If
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Return New Row(Sheet, Axis, index, index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index1 As Integer, ByVal index2 As Integer) As Row
            Get
                Return New Row(Sheet, Axis, Math.Min(index1, index2), Math.Max(index1, index2))
            End Get
        End Property

        Public ReadOnly Property [Default]() As Row
            Get
                Return New Row(Sheet, Axis, -1, -1)
            End Get
        End Property
    End Class

    ''' <summary>A column, a span of columns or the default column of an axis.</summary>
    Partial Public Class Column
        Friend ReadOnly Sheet As SheetView
        Friend ReadOnly Axis As Axis
        Friend ReadOnly Index1, Index2 As Integer   ' -1: the default column

        Friend Sub New(ByVal sheet As SheetView, ByVal axis As Axis, ByVal index1 As Integer, ByVal index2 As Integer)
            Me.Sheet = sheet : Me.Axis = axis : Me.Index1 = index1 : Me.Index2 = index2
        End Sub

        Private Sub Apply(ByVal act As Action(Of AxisItem))
            If Index1 < 0 Then
                act(Axis.DefaultItem)
            Else
                For i As Integer = Index1 To Index2
                    act(Axis.Item(i, True))
                Next
            End If
            Sheet.Changed()
        End Sub

        Private Sub ApplyStyle(ByVal act As Action(Of StyleInfo))
            Apply(Sub(it)
                      If it.Style Is Nothing Then it.Style = New StyleInfo
                      act(it.Style)
                  End Sub)
        End Sub

        Private ReadOnly Property First() As AxisItem
            Get
                Dim it As AxisItem = If(Index1 < 0, Axis.DefaultItem, Axis.Item(Index1))
                Return If(it, Axis.DefaultItem)
            End Get
        End Property

        Public Property Width() As Single
            Get
                If Index1 < 0 Then Return Axis.DefaultItem.Size
                Return Axis.Size(Index1)
            End Get
            Set(ByVal value As Single)
                Apply(Sub(it) it.Size = value)
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return First.Visible
            End Get
            Set(ByVal value As Boolean)
                Apply(Sub(it) it.Visible = value)
            End Set
        End Property

        Public Property Label() As String
            Get
                Return First.Label
            End Get
            Set(ByVal value As String)
                Apply(Sub(it) it.Label = value)
            End Set
        End Property

        Public Property Resizable() As Boolean
            Get
                Return First.Resizable
            End Get
            Set(ByVal value As Boolean)
                Apply(Sub(it) it.Resizable = value)
            End Set
        End Property

        Public Property SortIndicator() As Model.SortIndicator
            Get
                Return First.SortIndicator
            End Get
            Set(ByVal value As Model.SortIndicator)
                Apply(Sub(it) it.SortIndicator = value)
            End Set
        End Property

        Public Property VisualStyles() As FarPoint.Win.VisualStyles
            Get
                Return First.VisualStyles
            End Get
            Set(ByVal value As FarPoint.Win.VisualStyles)
                Apply(Sub(it) it.VisualStyles = value)
            End Set
        End Property

        Public Property CellType() As CellType.ICellType
            Get
                Return If(First.Style Is Nothing, Nothing, First.Style.CellTypeValue)
            End Get
            Set(ByVal value As CellType.ICellType)
                ApplyStyle(Sub(s) s.CellTypeValue = value)
            End Set
        End Property

        Public Property HorizontalAlignment() As CellHorizontalAlignment
            Get
                Return If(First.Style Is Nothing, CellHorizontalAlignment.General, First.Style.HorizontalAlignment)
            End Get
            Set(ByVal value As CellHorizontalAlignment)
                ApplyStyle(Sub(s) s.HAlignValue = value)
            End Set
        End Property

        Public Property VerticalAlignment() As CellVerticalAlignment
            Get
                Return If(First.Style Is Nothing, CellVerticalAlignment.General, First.Style.VerticalAlignment)
            End Get
            Set(ByVal value As CellVerticalAlignment)
                ApplyStyle(Sub(s) s.VAlignValue = value)
            End Set
        End Property
    End Class

    ''' <summary>The columns of an area.</summary>
    Partial Public Class Columns
        Friend ReadOnly Sheet As SheetView
        Friend ReadOnly Axis As Axis

        Friend Sub New(ByVal sheet As SheetView, ByVal axis As Axis)
            Me.Sheet = sheet : Me.Axis = axis
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return New Column(Sheet, Axis, index, index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index1 As Integer, ByVal index2 As Integer) As Column
            Get
                Return New Column(Sheet, Axis, Math.Min(index1, index2), Math.Max(index1, index2))
            End Get
        End Property

        Public Function [Get](ByVal index As Integer) As Column
            Return New Column(Sheet, Axis, index, index)
        End Function

        Public ReadOnly Property [Default]() As Column
            Get
                Return New Column(Sheet, Axis, -1, -1)
            End Get
        End Property

        ''' <summary>Inserts count blank columns before index; cells, spans and sizes move right.</summary>
        Public Sub Add(ByVal index As Integer, ByVal count As Integer)
            Sheet.InsertColumns(Axis, index, count)
        End Sub
    End Class

    ''' <summary>The column header area: its own rows above the sheet's columns.</summary>
    Partial Public Class ColumnHeader
        Friend ReadOnly Sheet As SheetView
        Friend ReadOnly Area As CellArea
        Private ReadOnly m_DefaultStyle As New StyleInfo
        Friend AutoTextValue As HeaderAutoText? ' Nothing: letters (A1) or numbers (R1C1)
        Friend Visible As Boolean = True
        Friend HorizontalGridLineValue As GridLine
        Friend VerticalGridLineValue As GridLine

        Friend Sub New(ByVal sheet As SheetView)
            Me.Sheet = sheet
            Area = New CellArea(sheet, AreaKind.ColumnHeader)
            m_DefaultStyle.Owner = sheet
        End Sub

        Public Property AutoText() As HeaderAutoText
            Get
                Return If(AutoTextValue, CType(0, HeaderAutoText))
            End Get
            Set(ByVal value As HeaderAutoText)
                AutoTextValue = value : Sheet.Changed()
            End Set
        End Property

        Public ReadOnly Property Cells() As Cells
            Get
                Return New Cells(Area)
            End Get
        End Property

        Public ReadOnly Property Columns() As Columns
            Get
                Return Sheet.Columns
            End Get
        End Property

        Public ReadOnly Property Rows() As Rows
            Get
                Return New Rows(Sheet, Sheet.ColumnHeaderRowAxis)
            End Get
        End Property

        Public ReadOnly Property DefaultStyle() As StyleInfo
            Get
                Return m_DefaultStyle
            End Get
        End Property

        Public Property HorizontalGridLine() As GridLine
            Get
                Return HorizontalGridLineValue
            End Get
            Set(ByVal value As GridLine)
                HorizontalGridLineValue = value
            End Set
        End Property

        Public Property VerticalGridLine() As GridLine
            Get
                Return VerticalGridLineValue
            End Get
            Set(ByVal value As GridLine)
                VerticalGridLineValue = value
            End Set
        End Property
    End Class

    ''' <summary>The row header area: its own columns left of the sheet's rows.</summary>
    Partial Public Class RowHeader
        Friend ReadOnly Sheet As SheetView
        Friend ReadOnly Area As CellArea
        Private ReadOnly m_DefaultStyle As New StyleInfo
        Friend AutoTextValue As HeaderAutoText?  ' Nothing: row numbers
        Private m_Visible As Boolean = True

        Friend Sub New(ByVal sheet As SheetView)
            Me.Sheet = sheet
            Area = New CellArea(sheet, AreaKind.RowHeader)
            m_DefaultStyle.Owner = sheet
        End Sub

        Public Property AutoText() As HeaderAutoText
            Get
                Return If(AutoTextValue, CType(0, HeaderAutoText))
            End Get
            Set(ByVal value As HeaderAutoText)
                AutoTextValue = value : Sheet.Changed()
            End Set
        End Property

        Public ReadOnly Property Cells() As Cells
            Get
                Return New Cells(Area)
            End Get
        End Property

        Public ReadOnly Property Columns() As Columns
            Get
                Return New Columns(Sheet, Sheet.RowHeaderColAxis)
            End Get
        End Property

        Public ReadOnly Property Rows() As Rows
            Get
                Return Sheet.Rows
            End Get
        End Property

        Public ReadOnly Property DefaultStyle() As StyleInfo
            Get
                Return m_DefaultStyle
            End Get
        End Property

        Public Property Visible() As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value : Sheet.Changed()
            End Set
        End Property
    End Class

    ''' <summary>The column footer area (hidden unless shown; kept for the settings given).</summary>
    Partial Public Class ColumnFooter
        Friend ReadOnly Sheet As SheetView
        Friend ReadOnly Area As CellArea
        Private ReadOnly m_DefaultStyle As New StyleInfo
        Friend Visible As Boolean = False

        Friend Sub New(ByVal sheet As SheetView)
            Me.Sheet = sheet
            Area = New CellArea(sheet, AreaKind.ColumnFooter)
        End Sub

        Public ReadOnly Property Columns() As Columns
            Get
                Return Sheet.Columns
            End Get
        End Property

        Public ReadOnly Property Rows() As Rows
            Get
                Return New Rows(Sheet, Sheet.ColumnFooterRowAxis)
            End Get
        End Property

        Public ReadOnly Property DefaultStyle() As StyleInfo
            Get
                Return m_DefaultStyle
            End Get
        End Property
    End Class

    ''' <summary>The filter bar (not shown; keeps its style settings).</summary>
    Partial Public Class FilterBar
        Private ReadOnly m_DefaultStyle As New StyleInfo

        Public ReadOnly Property DefaultStyle() As StyleInfo
            Get
                Return m_DefaultStyle
            End Get
        End Property
    End Class

End Namespace
