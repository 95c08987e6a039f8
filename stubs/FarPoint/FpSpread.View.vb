' Stand-in for the FarPoint Spread grid control, written from the program's calls:
' the view part of FpSpread - painting the active sheet (headers, cells, frozen rows and columns,
' shapes, the sheet tabs), scroll bars, the active cell and the selection by mouse and keys (keys
' follow the actions mapped in the control's InputMaps), switching sheets, and the events the
' program handles (CellClick, CellDoubleClick, ActiveSheetChanging, ActiveSheetChanged) with the
' arguments it reads.

Imports System.Linq

Namespace FarPoint.Win.Spread

    ''' <summary>A click on a cell: its row and column (-1 for a header) and the mouse button.</summary>
    Public Class CellClickEventArgs
        Inherits EventArgs

        Private ReadOnly m_Row, m_Column As Integer
        Private ReadOnly m_Button As MouseButtons

        Friend Sub New(ByVal row As Integer, ByVal column As Integer, ByVal button As MouseButtons)
            m_Row = row : m_Column = column : m_Button = button
        End Sub

        Public ReadOnly Property Row() As Integer
            Get
                Return m_Row
            End Get
        End Property

        Public ReadOnly Property Column() As Integer
            Get
                Return m_Column
            End Get
        End Property

        Public ReadOnly Property Button() As MouseButtons
            Get
                Return m_Button
            End Get
        End Property
    End Class

    ''' <summary>The active sheet is about to change.</summary>
    Public Class ActiveSheetChangingEventArgs
        Inherits EventArgs
    End Class

    Partial Public Class FpSpread

        Public Event CellClick As EventHandler(Of CellClickEventArgs)
        Public Event CellDoubleClick As EventHandler(Of CellClickEventArgs)
        Public Event ActiveSheetChanging As EventHandler(Of ActiveSheetChangingEventArgs)
        Public Event ActiveSheetChanged As EventHandler

        ''' <summary>What lies under a point of the control.</summary>
        Friend Enum HitKind
            None
            Corner
            ColumnHeader
            RowHeader
            Cell
            Tab
        End Enum

        Private WithEvents m_VScroll As VScrollBar
        Private WithEvents m_HScroll As HScrollBar
        Private m_TopRow, m_LeftColumn As Integer       ' first scrolled row and column shown
        Private m_Dragging As Boolean
        Private m_DragKind As HitKind
        Private m_Syncing As Boolean

        ' Laid out by Arrange: where headers, cells and the tab strip are.
        Private m_Data As Rectangle                      ' cells (frozen and scrolled)
        Private m_HeaderW, m_HeaderH As Integer
        Private m_Tabs As Rectangle
        Private m_Rows, m_Cols As Band

        Private Sub InitializeView()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            m_VScroll = New VScrollBar With {.Visible = False, .TabStop = False}
            m_HScroll = New HScrollBar With {.Visible = False, .TabStop = False}
            Controls.Add(m_VScroll)
            Controls.Add(m_HScroll)
        End Sub

#Region "Layout"
        Private Function BorderWidth() As Integer
            Select Case BorderStyleValue
                Case BorderStyle.Fixed3D : Return 2
                Case BorderStyle.FixedSingle : Return 1
            End Select
            Return 0
        End Function

        Private Function TabStripShown() As Boolean
            ' The tab strip appears only for TabStripPolicy.Always, so AsNeeded never shows it in
            ' this stub; in FarPoint, AsNeeded shows the tabs when there is more than one sheet.
            Return TabStripPolicyValue = TabStripPolicy.Always AndAlso Sheets.Count > 0
        End Function

        ''' <summary>Rows (columns) from the frozen ones and then from first on, as many as fit in size pixels.</summary>
        Private Shared Function Fit(ByVal axis As Axis, ByVal frozen As Integer, ByVal first As Integer, ByVal size As Integer) As Band
            Dim idx As New List(Of Integer)
            Dim used As Integer = 0
            For i As Integer = 0 To Math.Min(frozen, axis.Count) - 1
                idx.Add(i)
                If axis.Visible(i) Then used += CInt(Math.Round(axis.Size(i)))
            Next
            Dim k As Integer = Math.Max(first, frozen)
            Do While k < axis.Count AndAlso used < size
                idx.Add(k)
                If axis.Visible(k) Then used += CInt(Math.Round(axis.Size(k)))
                k += 1
            Loop
            Return New Band(axis, idx)
        End Function

        ''' <summary>Number of scrolled rows (columns) from first on that fit wholly in size pixels after the frozen ones.</summary>
        Private Shared Function PageCount(ByVal axis As Axis, ByVal frozen As Integer, ByVal first As Integer, ByVal size As Integer) As Integer
            Dim used As Integer = Render.Offset(axis, Math.Min(frozen, axis.Count))
            Dim n As Integer = 0
            For k As Integer = Math.Max(first, frozen) To axis.Count - 1
                Dim s As Integer = If(axis.Visible(k), CInt(Math.Round(axis.Size(k))), 0)
                If used + s > size AndAlso n > 0 Then Exit For
                used += s : n += 1
            Next
            Return Math.Max(n, 1)
        End Function

        ''' <summary>Places headers, cells, scroll bars and tabs for the active sheet.</summary>
        Private Sub Arrange()
            Dim sheet As SheetView = ActiveSheet
            Dim bw As Integer = BorderWidth()
            Dim inner As New Rectangle(bw, bw, Math.Max(0, ClientSize.Width - 2 * bw), Math.Max(0, ClientSize.Height - 2 * bw))
            Dim sbW As Integer = SystemInformation.VerticalScrollBarWidth
            Dim sbH As Integer = SystemInformation.HorizontalScrollBarHeight
            If sheet Is Nothing Then
                m_Data = Rectangle.Empty : m_Tabs = Rectangle.Empty
                m_Rows = Nothing : m_Cols = Nothing
                m_VScroll.Visible = False : m_HScroll.Visible = False
                Return
            End If
            m_HeaderW = If(sheet.RowHeader.Visible, Render.HeaderWidth(sheet), 0)
            m_HeaderH = If(sheet.ColumnHeaderVisible, Render.HeaderHeight(sheet), 0)
            Dim totalW As Integer = Render.Offset(sheet.ColAxis, sheet.ColumnCount)
            Dim totalH As Integer = Render.Offset(sheet.RowAxis, sheet.RowCount)
            Dim tabs As Boolean = TabStripShown()
            ' The horizontal bar can appear only under ScrollBarPolicy.AsNeeded, so Always hides
            ' it here just as Never does; FarPoint shows it at all times under Always.
            Dim hs As Boolean = HorizontalScrollBarPolicyValue = ScrollBarPolicy.AsNeeded AndAlso (totalW > inner.Width - m_HeaderW OrElse m_LeftColumn > 0)
            ' No vertical scroll bar policy is consulted, so the bar appears whenever rows
            ' overflow or the view is scrolled, even under Never, and it stays hidden under Always
            ' when everything fits; FarPoint follows VerticalScrollBarPolicy.
            Dim vs As Boolean = totalH > inner.Height - m_HeaderH - If(hs OrElse tabs, sbH, 0) OrElse m_TopRow > 0
            If Not hs AndAlso HorizontalScrollBarPolicyValue = ScrollBarPolicy.AsNeeded AndAlso vs Then hs = totalW > inner.Width - m_HeaderW - sbW
            Dim bottom As Integer = If(hs OrElse tabs, sbH, 0)
            Dim right As Integer = If(vs, sbW, 0)
            m_Data = New Rectangle(inner.X + m_HeaderW, inner.Y + m_HeaderH, Math.Max(0, inner.Width - m_HeaderW - right), Math.Max(0, inner.Height - m_HeaderH - bottom))
            Dim tabW As Integer = 0
            If tabs Then tabW = If(hs, CInt((inner.Width - right) * Math.Min(Math.Max(TabStripRatioValue, 0.1), 0.9)), inner.Width - right)
            m_Tabs = If(tabs, New Rectangle(inner.X, inner.Bottom - sbH, tabW, sbH), Rectangle.Empty)

            m_TopRow = Math.Max(0, Math.Min(m_TopRow, sheet.RowCount - 1))
            m_LeftColumn = Math.Max(0, Math.Min(m_LeftColumn, sheet.ColumnCount - 1))
            m_Rows = Fit(sheet.RowAxis, sheet.FrozenRowCount, m_TopRow, m_Data.Height)
            m_Cols = Fit(sheet.ColAxis, sheet.FrozenColumnCount, m_LeftColumn, m_Data.Width)

            m_Syncing = True
            Try
                m_VScroll.Visible = vs
                If vs Then
                    m_VScroll.Bounds = New Rectangle(inner.Right - sbW, inner.Y, sbW, inner.Height - bottom)
                    m_VScroll.Minimum = 0
                    m_VScroll.LargeChange = PageCount(sheet.RowAxis, sheet.FrozenRowCount, m_TopRow, m_Data.Height)
                    m_VScroll.Maximum = Math.Max(0, sheet.RowCount - 1)
                    m_VScroll.Value = Math.Min(m_TopRow, m_VScroll.Maximum)
                End If
                m_HScroll.Visible = hs
                If hs Then
                    m_HScroll.Bounds = New Rectangle(inner.X + tabW, inner.Bottom - sbH, inner.Width - right - tabW, sbH)
                    m_HScroll.Minimum = 0
                    m_HScroll.LargeChange = PageCount(sheet.ColAxis, sheet.FrozenColumnCount, m_LeftColumn, m_Data.Width)
                    m_HScroll.Maximum = Math.Max(0, sheet.ColumnCount - 1)
                    m_HScroll.Value = Math.Min(m_LeftColumn, m_HScroll.Maximum)
                End If
            Finally
                m_Syncing = False
            End Try
        End Sub

        Private Sub m_VScroll_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_VScroll.ValueChanged
            If m_Syncing Then Return
            m_TopRow = m_VScroll.Value
            Invalidate()
        End Sub

        Private Sub m_HScroll_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_HScroll.ValueChanged
            If m_Syncing Then Return
            m_LeftColumn = m_HScroll.Value
            Invalidate()
        End Sub

        ''' <summary>Screen rectangle of a data cell (Empty when it is not shown).</summary>
        Friend Function CellBounds(ByVal row As Integer, ByVal column As Integer) As Rectangle
            Arrange()
            If m_Rows Is Nothing Then Return Rectangle.Empty
            Dim i As Integer = m_Rows.Index.IndexOf(row), j As Integer = m_Cols.Index.IndexOf(column)
            If i < 0 OrElse j < 0 Then Return Rectangle.Empty
            Return New Rectangle(m_Data.X + m_Cols.Pos(j), m_Data.Y + m_Rows.Pos(i), m_Cols.Size(j), m_Rows.Size(i))
        End Function

        ''' <summary>What is at a point: kind, row and column (-1 where a header has none), or the tab's sheet.</summary>
        Friend Function HitTest(ByVal pt As Point, ByRef row As Integer, ByRef column As Integer) As HitKind
            Arrange()
            row = -1 : column = -1
            If m_Rows Is Nothing Then Return HitKind.None
            If m_Tabs.Contains(pt) Then
                Dim x As Integer = m_Tabs.X + 4
                Using g As Graphics = CreateGraphics()
                    For s As Integer = 0 To Sheets.Count - 1
                        Dim w As Integer = TabWidth(g, s)
                        If pt.X >= x AndAlso pt.X < x + w Then row = s : Return HitKind.Tab
                        x += w
                    Next
                End Using
                Return HitKind.None
            End If
            Dim inRows As Boolean = pt.Y >= m_Data.Y AndAlso pt.Y < m_Data.Bottom
            Dim inCols As Boolean = pt.X >= m_Data.X AndAlso pt.X < m_Data.Right
            Dim i As Integer = If(inRows, m_Rows.Hit(pt.Y - m_Data.Y), -1)
            Dim j As Integer = If(inCols, m_Cols.Hit(pt.X - m_Data.X), -1)
            If i >= 0 Then row = m_Rows.Index(i)
            If j >= 0 Then column = m_Cols.Index(j)
            Dim inHeaderRow As Boolean = pt.Y >= m_Data.Y - m_HeaderH AndAlso pt.Y < m_Data.Y
            Dim inHeaderCol As Boolean = pt.X >= m_Data.X - m_HeaderW AndAlso pt.X < m_Data.X
            If inHeaderRow AndAlso inHeaderCol Then Return HitKind.Corner
            If inHeaderRow AndAlso j >= 0 Then Return HitKind.ColumnHeader
            If inHeaderCol AndAlso i >= 0 Then Return HitKind.RowHeader
            If i >= 0 AndAlso j >= 0 Then Return HitKind.Cell
            Return HitKind.None
        End Function
#End Region

#Region "Painting"
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Arrange()
            Dim sheet As SheetView = ActiveSheet
            If sheet IsNot Nothing AndAlso m_Rows IsNot Nothing Then
                Using b As New SolidBrush(sheet.GrayAreaBackColor)
                    g.FillRectangle(b, New Rectangle(m_Data.X - m_HeaderW, m_Data.Y - m_HeaderH, m_Data.Width + m_HeaderW, m_Data.Height + m_HeaderH))
                End Using
                Dim o As New RenderOptions With {.ShowSelection = Focused OrElse RetainSelectionBlockValue}
                Dim state As Drawing2D.GraphicsState = g.Save()
                g.SetClip(m_Data)
                Using b As New SolidBrush(If(sheet.DefaultStyle.BackColorValue, SystemColors.Window))
                    g.FillRectangle(b, New Rectangle(m_Data.X, m_Data.Y, Math.Min(m_Cols.Total, m_Data.Width), Math.Min(m_Rows.Total, m_Data.Height)))
                End Using
                Render.PaintData(g, sheet, m_Rows, m_Cols, m_Data.X, m_Data.Y, o)
                Dim visible As New Rectangle(m_Data.X, m_Data.Y, Math.Min(m_Cols.Total, m_Data.Width), Math.Min(m_Rows.Total, m_Data.Height))
                Render.PaintShapes(g, sheet, Render.Offset(sheet.ColAxis, Math.Max(m_LeftColumn, sheet.FrozenColumnCount)) - Render.Offset(sheet.ColAxis, sheet.FrozenColumnCount),
                                   Render.Offset(sheet.RowAxis, Math.Max(m_TopRow, sheet.FrozenRowCount)) - Render.Offset(sheet.RowAxis, sheet.FrozenRowCount), m_Data.X, m_Data.Y, visible)
                PaintActiveCell(g, sheet)
                g.Restore(state)
                If m_HeaderH > 0 Then
                    state = g.Save()
                    g.SetClip(New Rectangle(m_Data.X, m_Data.Y - m_HeaderH, m_Data.Width, m_HeaderH))
                    Render.PaintColumnHeader(g, sheet, m_Cols, m_Data.X, m_Data.Y - m_HeaderH, o)
                    g.Restore(state)
                End If
                If m_HeaderW > 0 Then
                    state = g.Save()
                    g.SetClip(New Rectangle(m_Data.X - m_HeaderW, m_Data.Y, m_HeaderW, m_Data.Height))
                    Render.PaintRowHeader(g, sheet, m_Rows, m_Data.X - m_HeaderW, m_Data.Y, o)
                    g.Restore(state)
                End If
                If m_HeaderW > 0 AndAlso m_HeaderH > 0 Then Render.PaintCorner(g, sheet, New Rectangle(m_Data.X - m_HeaderW, m_Data.Y - m_HeaderH, m_HeaderW, m_HeaderH), o)
                If Not m_Tabs.IsEmpty Then PaintTabs(g)
            End If
            Select Case BorderStyleValue
                Case BorderStyle.Fixed3D : ControlPaint.DrawBorder3D(g, ClientRectangle, Border3DStyle.Sunken)
                Case BorderStyle.FixedSingle : ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.WindowFrame, ButtonBorderStyle.Solid)
            End Select
            MyBase.OnPaint(e)
        End Sub

        Private Sub PaintActiveCell(ByVal g As Graphics, ByVal sheet As SheetView)
            If sheet.OperationMode = OperationMode.RowMode OrElse sheet.OperationMode = OperationMode.SingleSelect Then Return
            If Not Focused AndAlso Not RetainSelectionBlockValue Then Return
            Dim r As Rectangle = CellBounds(sheet.ActiveRowIndex, sheet.ActiveColumnIndex)
            If r.IsEmpty Then Return
            Dim span As Model.CellRange = sheet.GetSpanAt(sheet.ActiveRowIndex, sheet.ActiveColumnIndex)
            If span IsNot Nothing Then
                Dim i1, i2, j1, j2 As Integer
                If m_Rows.Extent(span.Row, span.Row + span.RowCount - 1, i1, i2) AndAlso m_Cols.Extent(span.Column, span.Column + span.ColumnCount - 1, j1, j2) Then
                    r = New Rectangle(m_Data.X + m_Cols.Pos(j1), m_Data.Y + m_Rows.Pos(i1), m_Cols.Pos(j2) + m_Cols.Size(j2) - m_Cols.Pos(j1), m_Rows.Pos(i2) + m_Rows.Size(i2) - m_Rows.Pos(i1))
                End If
            End If
            Using p As New Pen(Color.Black, 2)
                g.DrawRectangle(p, r.X + 1, r.Y + 1, r.Width - 2, r.Height - 2)
            End Using
        End Sub

        Private Function TabWidth(ByVal g As Graphics, ByVal index As Integer) As Integer
            Return CInt(g.MeasureString(If(Sheets(index).SheetName, ""), Font).Width) + 16
        End Function

        Private Sub PaintTabs(ByVal g As Graphics)
            g.FillRectangle(SystemBrushes.Control, m_Tabs)
            Dim state As Drawing2D.GraphicsState = g.Save()
            g.SetClip(m_Tabs)
            Dim x As Integer = m_Tabs.X + 4
            For s As Integer = 0 To Sheets.Count - 1
                Dim w As Integer = TabWidth(g, s)
                Dim r As New Rectangle(x, m_Tabs.Y, w, m_Tabs.Height - 2)
                Dim active As Boolean = Sheets(s) Is ActiveSheet
                g.FillRectangle(If(active, SystemBrushes.Window, SystemBrushes.ControlLight), r)
                g.DrawRectangle(SystemPens.ControlDark, r)
                Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                    g.DrawString(If(Sheets(s).SheetName, ""), Font, SystemBrushes.ControlText, r, sf)
                End Using
                x += w
            Next
            g.Restore(state)
        End Sub
#End Region

#Region "Sheets"
        ''' <summary>Makes another sheet the active one, as a click on its tab does.</summary>
        Friend Sub SwitchSheet(ByVal index As Integer)
            If index < 0 OrElse index >= Sheets.Count OrElse Sheets(index) Is ActiveSheet Then Return
            ' The event arguments carry nothing a handler can set, so a handler cannot stop the
            ' switch; FarPoint's ActiveSheetChangingEventArgs has a Cancel property that does.
            RaiseEvent ActiveSheetChanging(Me, New ActiveSheetChangingEventArgs())
            ActiveSheetIndex = index
            m_TopRow = 0 : m_LeftColumn = 0
            RaiseEvent ActiveSheetChanged(Me, EventArgs.Empty)
            Invalidate()
        End Sub
#End Region

#Region "Mouse"
        Private Function RowSelect(ByVal sheet As SheetView) As Boolean
            Return sheet.OperationMode = OperationMode.RowMode OrElse sheet.OperationMode = OperationMode.SingleSelect
        End Function

        ''' <summary>Selects from the anchor to (row, column); rows whole in row modes, -1 for whole rows/columns.</summary>
        Private Sub SelectTo(ByVal sheet As SheetView, ByVal anchorRow As Integer, ByVal anchorColumn As Integer, ByVal row As Integer, ByVal column As Integer)
            If RowSelect(sheet) Then
                sheet.Selection.SetSelection(row, 0, row, Math.Max(0, sheet.ColumnCount - 1))
            Else
                sheet.Selection.SetSelection(anchorRow, anchorColumn, row, column)
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If CanFocus Then Focus()
            Dim sheet As SheetView = ActiveSheet
            Dim row, column As Integer
            Dim kind As HitKind = HitTest(e.Location, row, column)
            If kind = HitKind.Tab Then
                SwitchSheet(row)
            ElseIf sheet IsNot Nothing AndAlso kind <> HitKind.None Then
                Dim shift As Boolean = (ModifierKeys And Keys.Shift) = Keys.Shift AndAlso e.Button = MouseButtons.Left
                Select Case kind
                    Case HitKind.Cell
                        If shift Then
                            SelectTo(sheet, sheet.Selection.AnchorRowValue, sheet.Selection.AnchorColumnValue, row, column)
                        Else
                            sheet.SetActiveCell(row, column)
                            SelectTo(sheet, row, column, row, column)
                        End If
                    Case HitKind.ColumnHeader
                        If Not RowSelect(sheet) Then
                            sheet.SetActiveCell(Math.Max(m_TopRow, sheet.FrozenRowCount), column)
                            sheet.Selection.SetSelection(-1, column, -1, column)
                        End If
                    Case HitKind.RowHeader
                        sheet.SetActiveCell(row, m_LeftColumn)
                        sheet.Selection.SetSelection(row, -1, row, -1)
                    Case HitKind.Corner
                        If Not RowSelect(sheet) Then sheet.Selection.SetSelection(-1, -1, -1, -1)
                End Select
                m_Dragging = e.Button = MouseButtons.Left AndAlso kind <> HitKind.Corner
                m_DragKind = kind
                If kind <> HitKind.Corner Then RaiseEvent CellClick(Me, New CellClickEventArgs(If(kind = HitKind.ColumnHeader, -1, row), If(kind = HitKind.RowHeader, -1, column), e.Button))
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            Dim sheet As SheetView = ActiveSheet
            If m_Dragging AndAlso sheet IsNot Nothing AndAlso Not RowSelect(sheet) Then
                Dim row, column As Integer
                Dim kind As HitKind = HitTest(e.Location, row, column)
                Dim sel As SheetSelectionModel = sheet.Selection
                If m_DragKind = HitKind.Cell AndAlso kind = HitKind.Cell AndAlso (row <> sel.LeadRowValue OrElse column <> sel.LeadColumnValue) Then
                    sel.SetSelection(sel.AnchorRowValue, sel.AnchorColumnValue, row, column)
                ElseIf m_DragKind = HitKind.ColumnHeader AndAlso column >= 0 AndAlso column <> sel.LeadColumnValue Then
                    sel.SetSelection(-1, sel.AnchorColumnValue, -1, column)
                ElseIf m_DragKind = HitKind.RowHeader AndAlso row >= 0 AndAlso row <> sel.LeadRowValue Then
                    sel.SetSelection(sel.AnchorRowValue, -1, row, -1)
                End If
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            m_Dragging = False
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            Dim row, column As Integer
            Dim kind As HitKind = HitTest(e.Location, row, column)
            If kind = HitKind.Cell OrElse kind = HitKind.ColumnHeader OrElse kind = HitKind.RowHeader Then
                RaiseEvent CellDoubleClick(Me, New CellClickEventArgs(If(kind = HitKind.ColumnHeader, -1, row), If(kind = HitKind.RowHeader, -1, column), e.Button))
            End If
            MyBase.OnMouseDoubleClick(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            Dim sheet As SheetView = ActiveSheet
            If sheet IsNot Nothing Then
                m_TopRow = Math.Max(0, Math.Min(sheet.RowCount - 1, m_TopRow - Math.Sign(e.Delta) * 3))
                Invalidate()
            End If
            MyBase.OnMouseWheel(e)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            Invalidate()
            MyBase.OnGotFocus(e)
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            Invalidate()
            MyBase.OnLostFocus(e)
        End Sub
#End Region

#Region "Keys"
        ''' <summary>The action for a key: the control's maps, else the usual moves of a grid.</summary>
        Private Function KeyAction(ByVal keyData As Keys) As String
            Dim a As SpreadActions = TryCast(FindAction(keyData), SpreadActions)
            If a IsNot Nothing Then Return a.Name
            Select Case keyData
                Case Keys.Up : Return "MoveToPreviousRow"
                Case Keys.Down : Return "MoveToNextRow"
                Case Keys.Left : Return "MoveToPreviousColumn"
                Case Keys.Right : Return "MoveToNextColumn"
                Case Keys.Up Or Keys.Shift : Return "ExtendToPreviousRow"
                Case Keys.Down Or Keys.Shift : Return "ExtendToNextRow"
                Case Keys.Left Or Keys.Shift : Return "ExtendToPreviousColumn"
                Case Keys.Right Or Keys.Shift : Return "ExtendToNextColumn"
                Case Keys.PageUp : Return "MoveToPreviousPageOfRows"
                Case Keys.PageDown : Return "MoveToNextPageOfRows"
                Case Keys.Home : Return "MoveToFirstColumn"
                Case Keys.End : Return "MoveToLastColumn"
                Case Keys.Home Or Keys.Control : Return "MoveToFirstCell"
                Case Keys.End Or Keys.Control : Return "MoveToLastCell"
                Case Keys.Tab : Return "MoveToNextColumnWrap"
                Case Keys.Tab Or Keys.Shift : Return "MoveToPreviousColumnWrap"
            End Select
            Return Nothing
        End Function

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Dim a As String = KeyAction(keyData)
            If a IsNot Nothing AndAlso (a.StartsWith("Move") OrElse a.StartsWith("Extend")) Then Return True
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            Dim sheet As SheetView = ActiveSheet
            Dim a As String = KeyAction(e.KeyData)
            If sheet Is Nothing OrElse a Is Nothing Then Return
            If DoAction(sheet, a) Then e.Handled = True
        End Sub

        ''' <summary>Carries out a move, extend or select action; False for actions of the cell editor.</summary>
        Private Function DoAction(ByVal sheet As SheetView, ByVal action As String) As Boolean
            Arrange()
            Dim rows As Integer = sheet.RowCount, cols As Integer = sheet.ColumnCount
            If rows = 0 OrElse cols = 0 Then Return False
            Dim sel As SheetSelectionModel = sheet.Selection
            Dim extend As Boolean = action.StartsWith("Extend")
            Dim r As Integer = sheet.ActiveRowIndex, c As Integer = sheet.ActiveColumnIndex
            If extend AndAlso sel.LeadRowValue >= 0 AndAlso sel.LeadColumnValue >= 0 Then r = sel.LeadRowValue : c = sel.LeadColumnValue
            Dim pageRows As Integer = PageCount(sheet.RowAxis, sheet.FrozenRowCount, m_TopRow, m_Data.Height)
            Dim pageCols As Integer = PageCount(sheet.ColAxis, sheet.FrozenColumnCount, m_LeftColumn, m_Data.Width)
            Dim name As String = If(extend, action.Substring(6), action.Replace("MoveTo", "")).Replace("Visual", "")
            Select Case name
                Case "NextRow" : r = NextVisible(sheet.RowAxis, r, 1)
                Case "PreviousRow" : r = NextVisible(sheet.RowAxis, r, -1)
                Case "NextColumn" : c = NextVisible(sheet.ColAxis, c, 1)
                Case "PreviousColumn" : c = NextVisible(sheet.ColAxis, c, -1)
                Case "NextColumnWrap"
                    If NextVisible(sheet.ColAxis, c, 1) = c AndAlso r < rows - 1 Then
                        c = NextVisible(sheet.ColAxis, -1, 1) : r = NextVisible(sheet.RowAxis, r, 1)
                    Else
                        c = NextVisible(sheet.ColAxis, c, 1)
                    End If
                Case "PreviousColumnWrap"
                    If NextVisible(sheet.ColAxis, c, -1) = c AndAlso r > 0 Then
                        c = NextVisible(sheet.ColAxis, cols, -1) : r = NextVisible(sheet.RowAxis, r, -1)
                    Else
                        c = NextVisible(sheet.ColAxis, c, -1)
                    End If
                Case "FirstColumn" : c = NextVisible(sheet.ColAxis, -1, 1)
                Case "LastColumn" : c = NextVisible(sheet.ColAxis, cols, -1)
                Case "FirstCell" : r = NextVisible(sheet.RowAxis, -1, 1) : c = NextVisible(sheet.ColAxis, -1, 1)
                Case "LastCell" : r = NextVisible(sheet.RowAxis, rows, -1) : c = NextVisible(sheet.ColAxis, cols, -1)
                Case "NextPageOfRows" : r = Math.Min(rows - 1, r + pageRows) : m_TopRow = Math.Min(rows - 1, m_TopRow + pageRows)
                Case "PreviousPageOfRows" : r = Math.Max(0, r - pageRows) : m_TopRow = Math.Max(0, m_TopRow - pageRows)
                Case "NextPageOfColumns" : c = Math.Min(cols - 1, c + pageCols) : m_LeftColumn = Math.Min(cols - 1, m_LeftColumn + pageCols)
                Case "PreviousPageOfColumns" : c = Math.Max(0, c - pageCols) : m_LeftColumn = Math.Max(0, m_LeftColumn - pageCols)
                Case "ScrollToNextColumn" : m_LeftColumn = Math.Min(cols - 1, m_LeftColumn + 1) : Invalidate() : Return True
                Case "ScrollToPreviousColumn" : m_LeftColumn = Math.Max(0, m_LeftColumn - 1) : Invalidate() : Return True
                Case "SelectColumn"
                    If Not RowSelect(sheet) Then sel.SetSelection(-1, c, -1, c)
                    Return True
                Case "SelectSheet"
                    If Not RowSelect(sheet) Then sel.SetSelection(-1, -1, -1, -1)
                    Return True
                Case Else
                    Return False
            End Select
            If extend AndAlso Not RowSelect(sheet) Then
                Dim ar As Integer = If(sel.AnchorRowValue >= 0, sel.AnchorRowValue, sheet.ActiveRowIndex)
                Dim ac As Integer = If(sel.AnchorColumnValue >= 0, sel.AnchorColumnValue, sheet.ActiveColumnIndex)
                sel.SetSelection(ar, ac, r, c)
            Else
                sheet.SetActiveCell(r, c)
                SelectTo(sheet, r, c, r, c)
            End If
            ScrollIntoView(sheet, r, c)
            Invalidate()
            Return True
        End Function

        ''' <summary>The next shown row (column) from index in direction dir, or index at the end.</summary>
        Private Shared Function NextVisible(ByVal axis As Axis, ByVal index As Integer, ByVal dir As Integer) As Integer
            Dim k As Integer = index + dir
            Do While k >= 0 AndAlso k < axis.Count
                If axis.Visible(k) AndAlso axis.Size(k) > 0 Then Return k
                k += dir
            Loop
            Return Math.Max(0, Math.Min(index, axis.Count - 1))
        End Function

        Private Sub ScrollIntoView(ByVal sheet As SheetView, ByVal row As Integer, ByVal column As Integer)
            If row >= sheet.FrozenRowCount Then
                If row < m_TopRow Then m_TopRow = row
                Do While m_TopRow < row AndAlso row >= m_TopRow + PageCount(sheet.RowAxis, sheet.FrozenRowCount, m_TopRow, m_Data.Height)
                    m_TopRow += 1
                Loop
            End If
            If column >= sheet.FrozenColumnCount Then
                If column < m_LeftColumn Then m_LeftColumn = column
                Do While m_LeftColumn < column AndAlso column >= m_LeftColumn + PageCount(sheet.ColAxis, sheet.FrozenColumnCount, m_LeftColumn, m_Data.Width)
                    m_LeftColumn += 1
                Loop
            End If
        End Sub
#End Region

    End Class

End Namespace
