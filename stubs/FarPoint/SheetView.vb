' Stand-in for the FarPoint Spread grid control, written from the program's calls:
' SheetView, the cell model of one sheet, with its collection, selection model and shapes.
'
' Model state, for painting and printing (Friend, read-only for them unless said):
'   RowAxis / ColAxis              As Axis: .Count, .Size(i) (pixels), .Visible(i), .Item(i) (AxisItem:
'                                  .Label, .Style ...) - rows and columns of the data area
'   ColumnHeaderRowAxis            header rows (Count 1 by default); RowHeaderColAxis header columns;
'   ColumnFooterRowAxis            footer rows (ColumnFooter.Visible False: not shown)
'   DataArea, ColumnHeader.Area, RowHeader.Area   As CellArea: .GetCell(r, c), .GetText(r, c),
'                                  .ResolveStyle(r, c) (font/colours/alignment/padding resolved),
'                                  .ResolveCellType(r, c)
'   ColumnHeaderText(hr, c), RowHeaderText(r, hc)  header captions (cell value, label, automatic)
'   ColumnHeaderVisible / RowHeader.Visible, GridShowHorizontal / GridShowVertical, GridColor
'   Spans                          As List(Of Model.CellRange) added by AddSpanCell (or read from a file)
'   GetSpanAt(r, c)                the span or automatic merge block covering a cell (Nothing: none);
'                                  paint a block once, from its top-left cell, over its whole rectangle
'   ColumnMerge                    merge policy by column (SetColumnMerge)
'   Shapes                         As List(Of DrawingSpace.PSShape): .Name, .Left/.Top/.Width/.Height
'                                  (pixels on the sheet), .BackgroundImage (Picture: .Image, .Place(rect))
'   Selection                      As SheetSelectionModel (= Models.Selection): .Ranges (CellRange list),
'                                  .SetSelection / .AddSelection / .ClearSelection, Anchor/Lead
'   ActiveRowIndex/ActiveColumnIndex, SetActiveCell(r, c)  (public)
'   FrozenRowCount/FrozenColumnCount, GrayAreaBackColor, SelectionBackColor, SelectionStyle,
'   OperationMode, Protect      (public)
'   Owner                          the FpSpread showing the sheet; Changed() repaints it

Imports FarPoint.Win.Spread.Model

Namespace FarPoint.Win.Spread

    Partial Public Class SheetView
        Implements System.ComponentModel.ISupportInitialize

        Friend Const DefaultRowCount As Integer = 100
        Friend Const DefaultColumnCount As Integer = 26
        Friend Const DefaultRowHeight As Single = 20
        Friend Const DefaultColumnWidth As Single = 64

        Friend Owner As FpSpread
        Friend RowAxis, ColAxis, ColumnHeaderRowAxis, RowHeaderColAxis, ColumnFooterRowAxis As Axis
        Friend DataArea As CellArea
        Friend Spans As List(Of CellRange)
        Friend ColumnMerge As Dictionary(Of Integer, MergePolicy)
        Friend Shapes As List(Of DrawingSpace.PSShape)
        Friend Selection As SheetSelectionModel
        Friend GridShowHorizontal As Boolean
        Friend GridShowVertical As Boolean
        Friend GridColor As Color

        Private m_DefaultStyle As StyleInfo
        Private m_ColumnHeader As ColumnHeader
        Private m_RowHeader As RowHeader
        Private m_ColumnFooter As ColumnFooter
        Private m_FilterBar As FilterBar
        Private m_SheetCornerStyle, m_ColumnFooterSheetCornerStyle, m_FilterBarHeaderStyle As StyleInfo
        Private m_PrintInfo As PrintInfo
        Private m_ActiveRow, m_ActiveColumn As Integer
        Private m_SheetName As String
        Private m_OperationMode As OperationMode
        Private m_SelectionBackColor As Color
        Private m_SelectionStyle As SelectionStyles
        Private m_SelectionPolicy As SelectionPolicy
        Private m_SelectionUnit As SelectionUnit
        Private m_GrayAreaBackColor As Color
        Private m_FrozenRowCount, m_FrozenColumnCount As Integer
        Private m_Protect As Boolean
        Private m_ReferenceStyle As ReferenceStyle
        Private m_ActiveSkin As SheetSkin
        Private m_AutoUpdateNotes, m_DataAutoCellTypes, m_DataAutoSizeColumns As Boolean
        Private m_SheetCornerVerticalGridLine As GridLine
        Private m_ParentRelationName As String = ""
        Private m_Models As SheetViewModels
        Private m_Initializing As Boolean

        Public Sub New()
            Reset()
        End Sub

        ''' <summary>Back to an empty sheet with default size, styles and settings.</summary>
        Public Sub Reset()
            RowAxis = New Axis(DefaultRowCount, DefaultRowHeight)
            ColAxis = New Axis(DefaultColumnCount, DefaultColumnWidth)
            ColumnHeaderRowAxis = New Axis(1, DefaultRowHeight)
            RowHeaderColAxis = New Axis(1, 40)
            ColumnFooterRowAxis = New Axis(1, DefaultRowHeight)
            DataArea = New CellArea(Me, AreaKind.Data)
            m_DefaultStyle = New StyleInfo With {.Owner = Me}
            m_ColumnHeader = New ColumnHeader(Me)
            m_RowHeader = New RowHeader(Me)
            m_ColumnFooter = New ColumnFooter(Me)
            m_FilterBar = New FilterBar()
            m_SheetCornerStyle = New StyleInfo With {.Owner = Me}
            m_ColumnFooterSheetCornerStyle = New StyleInfo
            m_FilterBarHeaderStyle = New StyleInfo
            Spans = New List(Of CellRange)
            ColumnMerge = New Dictionary(Of Integer, MergePolicy)
            Shapes = New List(Of DrawingSpace.PSShape)
            Selection = New SheetSelectionModel(Me)
            m_Models = New SheetViewModels(Selection)
            m_PrintInfo = New PrintInfo
            GridShowHorizontal = True : GridShowVertical = True
            GridColor = Color.FromArgb(208, 215, 229)
            m_ActiveRow = 0 : m_ActiveColumn = 0
            m_SheetName = "Sheet1"
            m_OperationMode = OperationMode.Normal
            m_SelectionBackColor = Color.FromArgb(80, SystemColors.Highlight)
            m_SelectionStyle = SelectionStyles.SelectionColors
            m_GrayAreaBackColor = SystemColors.ControlDark
            m_FrozenRowCount = 0 : m_FrozenColumnCount = 0
            m_Protect = False
            Changed()
        End Sub

        ''' <summary>Repaints the control showing this sheet.</summary>
        Friend Sub Changed()
            If Not m_Initializing AndAlso Owner IsNot Nothing Then Owner.Invalidate()
        End Sub

        ''' <summary>Font of cells with no font of their own or in DefaultStyle.</summary>
        Friend ReadOnly Property BaseFont() As Font
            Get
                If m_DefaultStyle.FontValue IsNot Nothing Then Return m_DefaultStyle.FontValue
                If Owner IsNot Nothing Then Return Owner.Font
                Return Control.DefaultFont
            End Get
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            m_Initializing = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            m_Initializing = False
            Changed()
        End Sub

#Region "Size"
        Public Property RowCount() As Integer
            Get
                Return RowAxis.Count
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then value = 0
                RowAxis.SetCount(value)
                ClipRanges(Spans, value, ColAxis.Count)
                Selection.Clip(value, ColAxis.Count)
                If m_ActiveRow >= value Then m_ActiveRow = Math.Max(0, value - 1)
                Changed()
            End Set
        End Property

        Public Property ColumnCount() As Integer
            Get
                Return ColAxis.Count
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then value = 0
                If value < ColAxis.Count Then
                    DataArea.ShiftColumns(value, -(ColAxis.Count - value))
                    m_ColumnHeader.Area.ShiftColumns(value, -(ColAxis.Count - value))
                    m_ColumnFooter.Area.ShiftColumns(value, -(ColAxis.Count - value))
                End If
                ColAxis.SetCount(value)
                ClipRanges(Spans, RowAxis.Count, value)
                Selection.Clip(RowAxis.Count, value)
                If m_ActiveColumn >= value Then m_ActiveColumn = Math.Max(0, value - 1)
                Changed()
            End Set
        End Property

        Public ReadOnly Property Rows() As Rows
            Get
                Return New Rows(Me, RowAxis)
            End Get
        End Property

        Public ReadOnly Property Columns() As Columns
            Get
                Return New Columns(Me, ColAxis)
            End Get
        End Property

        ''' <summary>Height of a row; row -1 sets the height of every row.</summary>
        Public Sub SetRowHeight(ByVal row As Integer, ByVal height As Integer)
            SetSize(RowAxis, row, height)
        End Sub

        ''' <summary>Width of a column; column -1 sets the width of every column.</summary>
        Public Sub SetColumnWidth(ByVal column As Integer, ByVal width As Integer)
            SetSize(ColAxis, column, width)
        End Sub

        Private Sub SetSize(ByVal ax As Axis, ByVal index As Integer, ByVal size As Integer)
            If index < 0 Then
                ax.DefaultItem.Size = size
                For i As Integer = 0 To ax.StoredCount - 1
                    Dim it As AxisItem = ax.Item(i)
                    If it IsNot Nothing Then it.Size = -1
                Next
            Else
                ax.Item(index, True).Size = size
            End If
            Changed()
        End Sub

        ''' <summary>Inserts count blank rows before row; the rows below (cells, sizes, spans) move down.</summary>
        Public Sub AddRows(ByVal row As Integer, ByVal count As Integer)
            If count <= 0 Then Return
            If row < 0 Then row = 0
            RowAxis.Insert(row, count)
            For Each s As CellRange In Spans
                If s.Row >= row Then
                    s.Row += count
                ElseIf s.Row + s.RowCount > row Then
                    s.RowCount += count
                End If
            Next
            Changed()
        End Sub

        ''' <summary>Removes count rows from row on; the rows below move up.</summary>
        Public Sub RemoveRows(ByVal row As Integer, ByVal count As Integer)
            If count <= 0 OrElse row < 0 OrElse row >= RowAxis.Count Then Return
            count = Math.Min(count, RowAxis.Count - row)
            RowAxis.Remove(row, count)
            For i As Integer = Spans.Count - 1 To 0 Step -1
                Dim s As CellRange = Spans(i)
                Dim e As Integer = s.Row + s.RowCount         ' end, exclusive
                If s.Row >= row + count Then
                    s.Row -= count
                ElseIf e <= row Then
                    ' above: unchanged
                Else
                    Dim keepAbove As Integer = Math.Max(0, row - s.Row)
                    Dim keepBelow As Integer = Math.Max(0, e - (row + count))
                    If keepAbove + keepBelow <= 0 Then
                        Spans.RemoveAt(i)
                    Else
                        s.Row = Math.Min(s.Row, row)
                        s.RowCount = keepAbove + keepBelow
                    End If
                End If
            Next
            Selection.Clip(RowAxis.Count, ColAxis.Count)
            If m_ActiveRow >= RowAxis.Count Then m_ActiveRow = Math.Max(0, RowAxis.Count - 1)
            Changed()
        End Sub

        ''' <summary>Used by Columns.Add: inserts blank columns before index in the given axis.</summary>
        Friend Sub InsertColumns(ByVal ax As Axis, ByVal index As Integer, ByVal count As Integer)
            If count <= 0 Then Return
            If index < 0 Then index = 0
            ax.Insert(index, count)
            If ax Is ColAxis Then
                DataArea.ShiftColumns(index, count)
                m_ColumnHeader.Area.ShiftColumns(index, count)
                m_ColumnFooter.Area.ShiftColumns(index, count)
                For Each s As CellRange In Spans
                    If s.Column >= index Then
                        s.Column += count
                    ElseIf s.Column + s.ColumnCount > index Then
                        s.ColumnCount += count
                    End If
                Next
                Dim merged As New Dictionary(Of Integer, MergePolicy)
                For Each kv As KeyValuePair(Of Integer, MergePolicy) In ColumnMerge
                    merged(If(kv.Key >= index, kv.Key + count, kv.Key)) = kv.Value
                Next
                ColumnMerge = merged
            ElseIf ax Is RowHeaderColAxis Then
                m_RowHeader.Area.ShiftColumns(index, count)
            End If
            Changed()
        End Sub

        ''' <summary>Drops the ranges that start past rows x cols and cuts the others back to it.</summary>
        Friend Shared Sub ClipRanges(ByVal ranges As List(Of CellRange), ByVal rows As Integer, ByVal cols As Integer)
            For i As Integer = ranges.Count - 1 To 0 Step -1
                Dim s As CellRange = ranges(i)
                If s.Row >= rows OrElse s.Column >= cols Then
                    ranges.RemoveAt(i)
                Else
                    s.RowCount = Math.Min(s.RowCount, rows - s.Row)
                    s.ColumnCount = Math.Min(s.ColumnCount, cols - s.Column)
                End If
            Next
        End Sub
#End Region

#Region "Cells and values"
        Public ReadOnly Property Cells() As Cells
            Get
                Return New Cells(DataArea)
            End Get
        End Property

        Public Function GetValue(ByVal row As Integer, ByVal column As Integer) As Object
            Dim d As CellData = DataArea.GetCell(row, column)
            If d Is Nothing Then Return Nothing
            Return d.Value
        End Function

        Public Sub SetValue(ByVal row As Integer, ByVal column As Integer, ByVal value As Object)
            Dim d As CellData = DataArea.GetCell(row, column, True)
            If d Is Nothing Then Return
            d.Value = value
            d.Formula = Nothing
            Changed()
        End Sub

        ''' <summary>Clears rowCount x columnCount cells from (row, column): with dataOnly only values
        ''' and formulas go, otherwise the cells' formatting, tags and the spans that start there too.
        ''' Counts may run past the sheet; row or column -1 means all rows / all columns.</summary>
        Public Sub ClearRange(ByVal row As Integer, ByVal column As Integer, ByVal rowCount As Integer, ByVal columnCount As Integer, ByVal dataOnly As Boolean)
            If row < 0 Then row = 0 : rowCount = RowAxis.Count
            If column < 0 Then column = 0 : columnCount = ColAxis.Count
            Dim lastRow As Integer = Math.Min(row + rowCount, Math.Max(RowAxis.Count, RowAxis.StoredCount)) - 1
            Dim lastCol As Integer = column + columnCount - 1
            For r As Integer = row To lastRow
                Dim it As AxisItem = RowAxis.Item(r)
                If it Is Nothing OrElse it.Cells Is Nothing Then Continue For
                Dim keys As New List(Of Integer)(it.Cells.Keys)
                For Each c As Integer In keys
                    If c < column OrElse c > lastCol Then Continue For
                    If dataOnly Then
                        it.Cells(c).Value = Nothing
                        it.Cells(c).Formula = Nothing
                    Else
                        it.Cells.Remove(c)
                    End If
                Next
            Next
            If Not dataOnly Then
                For i As Integer = Spans.Count - 1 To 0 Step -1
                    Dim s As CellRange = Spans(i)
                    If s.Row >= row AndAlso s.Row <= lastRow AndAlso s.Column >= column AndAlso s.Column <= lastCol Then Spans.RemoveAt(i)
                Next
            End If
            Changed()
        End Sub

        ''' <summary>Copies rowCount x columnCount cells from (fromRow, fromColumn) to (toRow, toColumn):
        ''' values and formulas, and unless dataOnly also formatting, tags and the spans inside the
        ''' source rectangle.</summary>
        Public Sub CopyRange(ByVal fromRow As Integer, ByVal fromColumn As Integer, ByVal toRow As Integer, ByVal toColumn As Integer, ByVal rowCount As Integer, ByVal columnCount As Integer, ByVal dataOnly As Boolean)
            If rowCount <= 0 OrElse columnCount <= 0 Then Return
            ' Snapshot first, so overlapping source and target copy what the source held.
            Dim src(rowCount - 1, columnCount - 1) As CellData
            For r As Integer = 0 To rowCount - 1
                For c As Integer = 0 To columnCount - 1
                    Dim d As CellData = DataArea.GetCell(fromRow + r, fromColumn + c)
                    If d IsNot Nothing Then src(r, c) = d.Clone(Not dataOnly)
                Next
            Next
            Dim srcSpans As New List(Of CellRange)
            If Not dataOnly Then
                For Each s As CellRange In Spans
                    If s.Row >= fromRow AndAlso s.Row + s.RowCount <= fromRow + rowCount AndAlso s.Column >= fromColumn AndAlso s.Column + s.ColumnCount <= fromColumn + columnCount Then
                        srcSpans.Add(New CellRange(s.Row - fromRow + toRow, s.Column - fromColumn + toColumn, s.RowCount, s.ColumnCount))
                    End If
                Next
            End If
            For r As Integer = 0 To rowCount - 1
                For c As Integer = 0 To columnCount - 1
                    Dim s As CellData = src(r, c)
                    If dataOnly Then
                        Dim d As CellData = DataArea.GetCell(toRow + r, toColumn + c, s IsNot Nothing)
                        If d IsNot Nothing Then
                            d.Value = If(s Is Nothing, Nothing, s.Value)
                            d.Formula = If(s Is Nothing, Nothing, s.Formula)
                        End If
                    Else
                        DataArea.SetCell(toRow + r, toColumn + c, s)
                    End If
                Next
            Next
            If Not dataOnly Then
                For i As Integer = Spans.Count - 1 To 0 Step -1
                    Dim s As CellRange = Spans(i)
                    If s.Row >= toRow AndAlso s.Row < toRow + rowCount AndAlso s.Column >= toColumn AndAlso s.Column < toColumn + columnCount Then Spans.RemoveAt(i)
                Next
                Spans.AddRange(srcSpans)
            End If
            Changed()
        End Sub

        ''' <summary>Last row holding a value or formula, plus one.</summary>
        Public ReadOnly Property NonEmptyRowCount() As Integer
            Get
                For r As Integer = Math.Min(RowAxis.Count, RowAxis.StoredCount) - 1 To 0 Step -1
                    Dim it As AxisItem = RowAxis.Item(r)
                    If it Is Nothing OrElse it.Cells Is Nothing Then Continue For
                    For Each kv As KeyValuePair(Of Integer, CellData) In it.Cells
                        If kv.Key < ColAxis.Count AndAlso HasData(kv.Value) Then Return r + 1
                    Next
                Next
                Return 0
            End Get
        End Property

        ''' <summary>Last column holding a value or formula, plus one.</summary>
        Public ReadOnly Property NonEmptyColumnCount() As Integer
            Get
                Dim n As Integer = 0
                For r As Integer = 0 To Math.Min(RowAxis.Count, RowAxis.StoredCount) - 1
                    Dim it As AxisItem = RowAxis.Item(r)
                    If it Is Nothing OrElse it.Cells Is Nothing Then Continue For
                    For Each kv As KeyValuePair(Of Integer, CellData) In it.Cells
                        If kv.Key < ColAxis.Count AndAlso kv.Key + 1 > n AndAlso HasData(kv.Value) Then n = kv.Key + 1
                    Next
                Next
                Return n
            End Get
        End Property

        Private Shared Function HasData(ByVal d As CellData) As Boolean
            If Not String.IsNullOrEmpty(d.Formula) Then Return True
            If d.Value Is Nothing OrElse TypeOf d.Value Is DBNull Then Return False
            If TypeOf d.Value Is String AndAlso CStr(d.Value) = "" Then Return False
            Return True
        End Function

        ''' <summary>Text of the cells of a rectangle: columns separated by tabs, each row ended by a new line.</summary>
        Public Function GetClip(ByVal row As Integer, ByVal column As Integer, ByVal rowCount As Integer, ByVal columnCount As Integer) As String
            Dim sb As New System.Text.StringBuilder
            For r As Integer = row To row + rowCount - 1
                For c As Integer = column To column + columnCount - 1
                    If c > column Then sb.Append(vbTab)
                    sb.Append(DataArea.GetText(r, c))
                Next
                sb.Append(vbCrLf)
            Next
            Return sb.ToString()
        End Function
#End Region

#Region "Spans and merging"
        ''' <summary>Joins rowCount x columnCount cells from (row, column) into one, in place of the spans
        ''' it covers whole; a span it would cut into (lying inside it or across its edge) stays, and the
        ''' new one is not added.</summary>
        Public Sub AddSpanCell(ByVal row As Integer, ByVal column As Integer, ByVal rowCount As Integer, ByVal columnCount As Integer)
            Dim n As New CellRange(row, column, Math.Max(rowCount, 1), Math.Max(columnCount, 1))
            For Each s As CellRange In Spans
                If s.Intersects(n) AndAlso Not (n.Contains(s.Row, s.Column) AndAlso n.Contains(s.Row + s.RowCount - 1, s.Column + s.ColumnCount - 1)) Then Return
            Next
            For i As Integer = Spans.Count - 1 To 0 Step -1
                If Spans(i).Intersects(n) Then Spans.RemoveAt(i)
            Next
            If n.RowCount > 1 OrElse n.ColumnCount > 1 Then Spans.Add(n)
            Changed()
        End Sub

        ''' <summary>The span (AddSpanCell) covering a cell, or Nothing.</summary>
        Public Function GetSpanCell(ByVal row As Integer, ByVal column As Integer) As CellRange
            For Each s As CellRange In Spans
                If s.Contains(row, column) Then Return New CellRange(s.Row, s.Column, s.RowCount, s.ColumnCount)
            Next
            Return Nothing
        End Function

        Public Sub SetColumnMerge(ByVal column As Integer, ByVal policy As MergePolicy)
            If policy = 0 Then ColumnMerge.Remove(column) Else ColumnMerge(column) = policy
            Changed()
        End Sub

        ''' <summary>The span or automatic merge block covering (row, column), or Nothing.</summary>
        Friend Function GetSpanAt(ByVal row As Integer, ByVal column As Integer) As CellRange
            For Each s As CellRange In Spans
                If s.Contains(row, column) Then Return s
            Next
            Dim first, last As Integer
            If MergeBlock(row, column, first, last) AndAlso last > first Then Return New CellRange(first, column, last - first + 1, 1)
            Return Nothing
        End Function

        ''' <summary>Rows first..last around row whose cells in the column show the same text
        ''' (Always), kept inside the block of the column to the left (Restricted).</summary>
        Private Function MergeBlock(ByVal row As Integer, ByVal column As Integer, ByRef first As Integer, ByRef last As Integer) As Boolean
            first = row : last = row
            Dim policy As MergePolicy
            If Not ColumnMerge.TryGetValue(column, policy) Then Return False
            Dim text As String = DataArea.GetText(row, column)
            If text = "" Then Return False
            Dim lo As Integer = 0, hi As Integer = RowAxis.Count - 1
            If policy = MergePolicy.Restricted Then
                If Not MergeBlock(row, column - 1, lo, hi) Then Return False
            End If
            Do While first - 1 >= lo AndAlso DataArea.GetText(first - 1, column) = text
                first -= 1
            Loop
            Do While last + 1 <= hi AndAlso DataArea.GetText(last + 1, column) = text
                last += 1
            Loop
            Return True
        End Function
#End Region

#Region "Headers, styles and settings"
        Public ReadOnly Property DefaultStyle() As StyleInfo
            Get
                Return m_DefaultStyle
            End Get
        End Property

        Public ReadOnly Property ColumnHeader() As ColumnHeader
            Get
                Return m_ColumnHeader
            End Get
        End Property

        Public ReadOnly Property RowHeader() As RowHeader
            Get
                Return m_RowHeader
            End Get
        End Property

        Public ReadOnly Property ColumnFooter() As ColumnFooter
            Get
                Return m_ColumnFooter
            End Get
        End Property

        Public ReadOnly Property FilterBar() As FilterBar
            Get
                Return m_FilterBar
            End Get
        End Property

        Public ReadOnly Property SheetCornerStyle() As StyleInfo
            Get
                Return m_SheetCornerStyle
            End Get
        End Property

        Public ReadOnly Property ColumnFooterSheetCornerStyle() As StyleInfo
            Get
                Return m_ColumnFooterSheetCornerStyle
            End Get
        End Property

        Public ReadOnly Property FilterBarHeaderStyle() As StyleInfo
            Get
                Return m_FilterBarHeaderStyle
            End Get
        End Property

        Friend Property ColumnHeaderVisible() As Boolean
            Get
                Return m_ColumnHeader.Visible
            End Get
            Set(ByVal value As Boolean)
                m_ColumnHeader.Visible = value : Changed()
            End Set
        End Property

        ''' <summary>Caption of a column header cell: its value, else the column's label (last header
        ''' row), else A, B, ... (numbers with R1C1), or nothing with AutoText Blank.</summary>
        Friend Function ColumnHeaderText(ByVal headerRow As Integer, ByVal column As Integer) As String
            Dim d As CellData = m_ColumnHeader.Area.GetCell(headerRow, column)
            If d IsNot Nothing AndAlso d.Value IsNot Nothing Then Return m_ColumnHeader.Area.GetText(headerRow, column)
            If headerRow <> ColumnHeaderRowAxis.Count - 1 Then Return ""
            Dim it As AxisItem = ColAxis.Item(column)
            If it IsNot Nothing AndAlso it.Label IsNot Nothing Then Return it.Label
            If m_ColumnHeader.AutoTextValue.HasValue AndAlso m_ColumnHeader.AutoTextValue.Value = HeaderAutoText.Blank Then Return ""
            If m_ReferenceStyle = ReferenceStyle.R1C1 Then Return CStr(column + 1)
            Dim s As String = ""
            Dim n As Integer = column + 1
            Do While n > 0
                s = ChrW(AscW("A"c) + (n - 1) Mod 26) & s
                n = (n - 1) \ 26
            Loop
            Return s
        End Function

        ''' <summary>Caption of a row header cell: its value, else the row's label, else the row number.</summary>
        Friend Function RowHeaderText(ByVal row As Integer, ByVal headerColumn As Integer) As String
            Dim d As CellData = m_RowHeader.Area.GetCell(row, headerColumn)
            If d IsNot Nothing AndAlso d.Value IsNot Nothing Then Return m_RowHeader.Area.GetText(row, headerColumn)
            If headerColumn <> RowHeaderColAxis.Count - 1 Then Return ""
            Dim it As AxisItem = RowAxis.Item(row)
            If it IsNot Nothing AndAlso it.Label IsNot Nothing Then Return it.Label
            If m_RowHeader.AutoTextValue.HasValue AndAlso m_RowHeader.AutoTextValue.Value = HeaderAutoText.Blank Then Return ""
            Return CStr(row + 1)
        End Function

        Public Property SheetName() As String
            Get
                Return m_SheetName
            End Get
            Set(ByVal value As String)
                m_SheetName = value : Changed()
            End Set
        End Property

        Public Property OperationMode() As OperationMode
            Get
                Return m_OperationMode
            End Get
            Set(ByVal value As OperationMode)
                m_OperationMode = value : Changed()
            End Set
        End Property

        Public Property SelectionBackColor() As Color
            Get
                Return m_SelectionBackColor
            End Get
            Set(ByVal value As Color)
                m_SelectionBackColor = value : Changed()
            End Set
        End Property

        Public Property SelectionStyle() As SelectionStyles
            Get
                Return m_SelectionStyle
            End Get
            Set(ByVal value As SelectionStyles)
                m_SelectionStyle = value : Changed()
            End Set
        End Property

        Public Property SelectionPolicy() As SelectionPolicy
            Get
                Return m_SelectionPolicy
            End Get
            Set(ByVal value As SelectionPolicy)
                m_SelectionPolicy = value
            End Set
        End Property

        Public Property SelectionUnit() As SelectionUnit
            Get
                Return m_SelectionUnit
            End Get
            Set(ByVal value As SelectionUnit)
                m_SelectionUnit = value
            End Set
        End Property

        Public Property GrayAreaBackColor() As Color
            Get
                Return m_GrayAreaBackColor
            End Get
            Set(ByVal value As Color)
                m_GrayAreaBackColor = value : Changed()
            End Set
        End Property

        Public Property FrozenRowCount() As Integer
            Get
                Return m_FrozenRowCount
            End Get
            Set(ByVal value As Integer)
                m_FrozenRowCount = value : Changed()
            End Set
        End Property

        Public Property FrozenColumnCount() As Integer
            Get
                Return m_FrozenColumnCount
            End Get
            Set(ByVal value As Integer)
                m_FrozenColumnCount = value : Changed()
            End Set
        End Property

        ''' <summary>With Protect on, Locked cells can't be edited.</summary>
        Public Property Protect() As Boolean
            Get
                Return m_Protect
            End Get
            Set(ByVal value As Boolean)
                m_Protect = value
            End Set
        End Property

        Public Property ReferenceStyle() As ReferenceStyle
            Get
                Return m_ReferenceStyle
            End Get
            Set(ByVal value As ReferenceStyle)
                m_ReferenceStyle = value : Changed()
            End Set
        End Property

        ''' <summary>Skin given by the designer (kept; GridLineColor used for the grid).</summary>
        Public Property ActiveSkin() As SheetSkin
            Get
                Return m_ActiveSkin
            End Get
            Set(ByVal value As SheetSkin)
                m_ActiveSkin = value
                If value IsNot Nothing AndAlso Not value.GridLineColor.IsEmpty Then GridColor = value.GridLineColor
                Changed()
            End Set
        End Property

        Public Property AutoUpdateNotes() As Boolean
            Get
                Return m_AutoUpdateNotes
            End Get
            Set(ByVal value As Boolean)
                m_AutoUpdateNotes = value
            End Set
        End Property

        Public Property DataAutoCellTypes() As Boolean
            Get
                Return m_DataAutoCellTypes
            End Get
            Set(ByVal value As Boolean)
                m_DataAutoCellTypes = value
            End Set
        End Property

        Public Property DataAutoSizeColumns() As Boolean
            Get
                Return m_DataAutoSizeColumns
            End Get
            Set(ByVal value As Boolean)
                m_DataAutoSizeColumns = value
            End Set
        End Property

        Public Property SheetCornerVerticalGridLine() As GridLine
            Get
                Return m_SheetCornerVerticalGridLine
            End Get
            Set(ByVal value As GridLine)
                m_SheetCornerVerticalGridLine = value
            End Set
        End Property

        ''' <summary>Name of the relation a child sheet shows ("" for a sheet of its own).</summary>
        Public ReadOnly Property ParentRelationName() As String
            Get
                Return m_ParentRelationName
            End Get
        End Property

        Public Property PrintInfo() As PrintInfo
            Get
                Return m_PrintInfo
            End Get
            Set(ByVal value As PrintInfo)
                m_PrintInfo = If(value, New PrintInfo)
            End Set
        End Property
#End Region

#Region "Active cell and selection"
        ''' <summary>
        ''' ActiveRowIndex and ActiveColumnIndex are read-only in this stub, so code moves the
        ''' active cell only through SetActiveCell. The library's SheetView lets both properties be
        ''' set directly.
        ''' </summary>
        Public ReadOnly Property ActiveRowIndex() As Integer
            Get
                Return m_ActiveRow
            End Get
        End Property

        Public ReadOnly Property ActiveColumnIndex() As Integer
            Get
                Return m_ActiveColumn
            End Get
        End Property

        Public ReadOnly Property ActiveRow() As Row
            Get
                Return New Row(Me, RowAxis, m_ActiveRow, m_ActiveRow)
            End Get
        End Property

        Public Sub SetActiveCell(ByVal row As Integer, ByVal column As Integer)
            m_ActiveRow = Math.Max(0, row)
            m_ActiveColumn = Math.Max(0, column)
            Changed()
        End Sub

        Public ReadOnly Property Models() As SheetViewModels
            Get
                Return m_Models
            End Get
        End Property

        ''' <summary>The index-th selected range; there is none when nothing is selected.</summary>
        Public Function GetSelection(ByVal index As Integer) As CellRange
            If index < 0 OrElse index >= Selection.Ranges.Count Then Throw New ArgumentOutOfRangeException("index", "No selection at index " & index & ".")
            Dim s As CellRange = Selection.Ranges(index)
            Return New CellRange(s.Row, s.Column, s.RowCount, s.ColumnCount)
        End Function
#End Region

#Region "Shapes"
        ''' <summary>The shape with that name, or Nothing.</summary>
        Public Function GetShape(ByVal name As String) As DrawingSpace.PSShape
            For Each s As DrawingSpace.PSShape In Shapes
                If String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase) Then Return s
            Next
            Return Nothing
        End Function
#End Region

    End Class

    ''' <summary>The sheets of an FpSpread.</summary>
    Partial Public Class SheetViewCollection
        ''' <summary>
        ''' Add, RemoveAt, Count and IndexOf are Friend in this stub, so only code inside the
        ''' assembly can change or inspect the collection. The library's sheet collection offers
        ''' these members publicly.
        ''' </summary>
        Private ReadOnly m_Owner As FpSpread
        Private ReadOnly m_List As New List(Of SheetView)

        Friend Sub New(ByVal owner As FpSpread)
            m_Owner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As SheetView
            Get
                Return m_List(index)
            End Get
        End Property

        Public Sub AddRange(ByVal sheets As SheetView())
            For Each s As SheetView In sheets
                Add(s)
            Next
        End Sub

        Friend Sub Add(ByVal sheet As SheetView)
            sheet.Owner = m_Owner
            m_List.Add(sheet)
            m_Owner.Invalidate()
        End Sub

        Friend Sub RemoveAt(ByVal index As Integer)
            m_List(index).Owner = Nothing
            m_List.RemoveAt(index)
            m_Owner.Invalidate()
        End Sub

        Friend ReadOnly Property Count() As Integer
            Get
                Return m_List.Count
            End Get
        End Property

        Friend Function IndexOf(ByVal sheet As SheetView) As Integer
            Return m_List.IndexOf(sheet)
        End Function
    End Class

    ''' <summary>The models behind a sheet (only the selection is used).</summary>
    Partial Public Class SheetViewModels
        Private ReadOnly m_Selection As Model.ISheetSelectionModel

        Friend Sub New(ByVal selection As Model.ISheetSelectionModel)
            m_Selection = selection
        End Sub

        Public ReadOnly Property Selection() As Model.ISheetSelectionModel
            Get
                Return m_Selection
            End Get
        End Property
    End Class

    ''' <summary>Selected ranges of a sheet; anchor = where the last range started, lead = its
    ''' other corner (-1 when nothing is selected).</summary>
    Friend Class SheetSelectionModel
        Implements Model.ISheetSelectionModel

        Private ReadOnly m_Sheet As SheetView
        Friend ReadOnly Ranges As New List(Of CellRange)
        Friend AnchorRowValue As Integer = -1, AnchorColumnValue As Integer = -1
        Friend LeadRowValue As Integer = -1, LeadColumnValue As Integer = -1

        Friend Sub New(ByVal sheet As SheetView)
            m_Sheet = sheet
        End Sub

        ''' <summary>Replaces the selection by one range from the anchor cell to the lead cell.</summary>
        Friend Sub SetSelection(ByVal anchorRow As Integer, ByVal anchorColumn As Integer, ByVal leadRow As Integer, ByVal leadColumn As Integer)
            Ranges.Clear()
            AddSelection(anchorRow, anchorColumn, leadRow, leadColumn)
        End Sub

        ''' <summary>Adds a range from the anchor cell to the lead cell (-1 for a row/column index: whole columns/rows).</summary>
        Friend Sub AddSelection(ByVal anchorRow As Integer, ByVal anchorColumn As Integer, ByVal leadRow As Integer, ByVal leadColumn As Integer)
            AnchorRowValue = anchorRow : AnchorColumnValue = anchorColumn
            LeadRowValue = leadRow : LeadColumnValue = leadColumn
            Dim r1 As Integer = Math.Min(anchorRow, leadRow), r2 As Integer = Math.Max(anchorRow, leadRow)
            Dim c1 As Integer = Math.Min(anchorColumn, leadColumn), c2 As Integer = Math.Max(anchorColumn, leadColumn)
            If r1 < 0 Then r1 = 0 : r2 = m_Sheet.RowCount - 1
            If c1 < 0 Then c1 = 0 : c2 = m_Sheet.ColumnCount - 1
            Ranges.Add(New CellRange(r1, c1, r2 - r1 + 1, c2 - c1 + 1))
            m_Sheet.Changed()
        End Sub

        Friend Sub ClearSelection()
            Ranges.Clear()
            AnchorRowValue = -1 : AnchorColumnValue = -1 : LeadRowValue = -1 : LeadColumnValue = -1
            m_Sheet.Changed()
        End Sub

        Friend Function IsSelected(ByVal row As Integer, ByVal column As Integer) As Boolean
            For Each r As CellRange In Ranges
                If r.Contains(row, column) Then Return True
            Next
            Return False
        End Function

        Friend Sub Clip(ByVal rows As Integer, ByVal cols As Integer)
            SheetView.ClipRanges(Ranges, rows, cols)
        End Sub

        Public ReadOnly Property AnchorRow() As Integer Implements Model.ISheetSelectionModel.AnchorRow
            Get
                Return AnchorRowValue
            End Get
        End Property

        Public ReadOnly Property AnchorColumn() As Integer Implements Model.ISheetSelectionModel.AnchorColumn
            Get
                Return AnchorColumnValue
            End Get
        End Property

        Public ReadOnly Property LeadRow() As Integer Implements Model.ISheetSelectionModel.LeadRow
            Get
                Return LeadRowValue
            End Get
        End Property

        Public ReadOnly Property LeadColumn() As Integer Implements Model.ISheetSelectionModel.LeadColumn
            Get
                Return LeadColumnValue
            End Get
        End Property
    End Class

End Namespace

Namespace FarPoint.Win.Spread.Model

    ''' <summary>A rectangle of cells: first row and column and the number of each.</summary>
    Public Class CellRange
        Private m_Row, m_Column, m_RowCount, m_ColumnCount As Integer

        ''' <summary>
        ''' The constructor is Friend in this stub, so only code inside the assembly can build a
        ''' CellRange. The library's CellRange has a public constructor taking row, column, row
        ''' count and column count.
        ''' </summary>
        Friend Sub New(ByVal row As Integer, ByVal column As Integer, ByVal rowCount As Integer, ByVal columnCount As Integer)
            m_Row = row : m_Column = column : m_RowCount = rowCount : m_ColumnCount = columnCount
        End Sub

        Public Property Row() As Integer
            Get
                Return m_Row
            End Get
            Friend Set(ByVal value As Integer)
                m_Row = value
            End Set
        End Property

        Public Property Column() As Integer
            Get
                Return m_Column
            End Get
            Friend Set(ByVal value As Integer)
                m_Column = value
            End Set
        End Property

        Public Property RowCount() As Integer
            Get
                Return m_RowCount
            End Get
            Friend Set(ByVal value As Integer)
                m_RowCount = value
            End Set
        End Property

        Public Property ColumnCount() As Integer
            Get
                Return m_ColumnCount
            End Get
            Friend Set(ByVal value As Integer)
                m_ColumnCount = value
            End Set
        End Property

        Friend Function Contains(ByVal row As Integer, ByVal column As Integer) As Boolean
            Return row >= m_Row AndAlso row < m_Row + m_RowCount AndAlso column >= m_Column AndAlso column < m_Column + m_ColumnCount
        End Function

        Friend Function Intersects(ByVal o As CellRange) As Boolean
            Return o.Row < m_Row + m_RowCount AndAlso m_Row < o.Row + o.RowCount AndAlso o.Column < m_Column + m_ColumnCount AndAlso m_Column < o.Column + o.ColumnCount
        End Function
    End Class

    ''' <summary>Anchor (where the selection started) and lead (where it ends) of a sheet's selection.</summary>
    Public Interface ISheetSelectionModel
        ''' <summary>
        ''' Only anchor and lead are declared on this interface in this stub. The library's
        ''' ISheetSelectionModel also has members for listing, adding, setting and clearing the
        ''' selected ranges.
        ''' </summary>
        ReadOnly Property AnchorRow() As Integer
        ReadOnly Property AnchorColumn() As Integer
        ReadOnly Property LeadRow() As Integer
        ReadOnly Property LeadColumn() As Integer
    End Interface

End Namespace

Namespace FarPoint.Win.Spread.DrawingSpace

    ''' <summary>A named shape laid on a sheet at a pixel rectangle (its picture is BackgroundImage).</summary>
    Partial Public Class PSShape
        Inherits FarPoint.Win.ElementWindowless

        Friend Name As String
        Friend Left, Top, Width, Height As Integer
        Friend Owner As SheetView

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Friend ReadOnly Property Bounds() As Rectangle
            Get
                Return New Rectangle(Left, Top, Width, Height)
            End Get
        End Property

        Friend Overrides Sub Changed()
            If Owner IsNot Nothing Then Owner.Changed()
        End Sub
    End Class

End Namespace
