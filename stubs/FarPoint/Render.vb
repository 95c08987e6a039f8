' Stand-in for the FarPoint Spread grid control, written from the program's calls:
' drawing a sheet into any Graphics - cells through their cell types (BaseCellType.PaintCell, which
' a program class may override), fonts, colours, alignment, grid lines, borders, spans, headers and
' the shapes with their pictures. The control's OnPaint and the printed pages both draw with it,
' in sheet pixels (the caller scales the Graphics).

Imports System.Drawing.Drawing2D
Imports System.Linq
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Namespace FarPoint.Win.Spread.CellType

    Partial Public Class BaseCellType
        ''' <summary>Default painting of a cell's value, by the kind of cell type.</summary>
        Private Sub PaintCellCore(ByVal g As Graphics, ByVal r As Rectangle, ByVal appearance As Appearance, ByVal value As Object, ByVal isSelected As Boolean, ByVal isLocked As Boolean, ByVal zoomFactor As Single)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            If TypeOf Me Is CheckBoxCellType Then
                Render.PaintCheck(g, r, appearance, DirectCast(Me, CheckBoxCellType), value)
            ElseIf TypeOf Me Is ButtonCellType Then
                ControlPaint.DrawButton(g, r, ButtonState.Normal)
                Dim caption As String = Format(value)
                If caption = "" Then caption = If(DirectCast(Me, ButtonCellType).ButtonText, "")
                Render.PaintText(g, r, appearance, caption, CellHorizontalAlignment.Center, CellVerticalAlignment.Center, False, False)
            ElseIf TypeOf Me Is ImageCellType Then
                Dim img As Image = TryCast(value, Image)
                If img IsNot Nothing Then Render.PaintImage(g, r, img, DirectCast(Me, ImageCellType).Style)
            ElseIf TypeOf Me Is ComboBoxCellType Then
                Dim arrow As New Rectangle(r.Right - Math.Min(16, r.Width), r.Y, Math.Min(16, r.Width), r.Height)
                Render.PaintText(g, New Rectangle(r.X, r.Y, r.Width - arrow.Width, r.Height), appearance, Format(value), appearance.HorizontalAlignment, appearance.VerticalAlignment, False, False)
                ControlPaint.DrawComboButton(g, arrow, ButtonState.Flat)
            Else
                Dim wrap As Boolean = False, shrink As Boolean = False
                Dim t As TextCellType = TryCast(Me, TextCellType)
                If t IsNot Nothing Then wrap = t.WordWrap : shrink = t.ShrinkToFit
                Dim h As CellHorizontalAlignment = appearance.HorizontalAlignment
                If h = CellHorizontalAlignment.General Then
                    Dim d As Double
                    h = If(t Is Nothing AndAlso CellTypeHelper.TryNumber(value, d) AndAlso Not TypeOf value Is String, CellHorizontalAlignment.Right, CellHorizontalAlignment.Left)
                    If TypeOf Me Is NumberCellType Then h = CellHorizontalAlignment.Right
                End If
                Render.PaintText(g, r, appearance, Format(value), h, appearance.VerticalAlignment, wrap, shrink)
            End If
        End Sub
    End Class

End Namespace

Namespace FarPoint.Win.Spread

    ''' <summary>What a drawing shows besides the cells.</summary>
    Friend Class RenderOptions
        Implements IDisposable
        Friend ShowGrid As Boolean = True
        Friend ShowColor As Boolean = True
        Friend ShowSelection As Boolean        ' screen: selected cells and the active cell
        Friend Zoom As Single = 1              ' handed to PaintCell
        Friend FontScale As Single = 1         ' fonts are drawn this much larger (printing)
        Private ReadOnly m_Fonts As New Dictionary(Of Font, Font)

        ''' <summary>The font at FontScale times its size (made once per font).</summary>
        Friend Function Scaled(ByVal f As Font) As Font
            If f Is Nothing OrElse FontScale = 1 Then Return f
            Dim s As Font = Nothing
            If Not m_Fonts.TryGetValue(f, s) Then
                s = New Font(f.FontFamily, f.Size * FontScale, f.Style, f.Unit)
                m_Fonts(f) = s
            End If
            Return s
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            For Each f As Font In m_Fonts.Values
                f.Dispose()
            Next
            m_Fonts.Clear()
        End Sub
    End Class

    ''' <summary>Rows or columns laid one after another: sheet index, start and size in pixels.</summary>
    Friend Class Band
        Friend ReadOnly Index As New List(Of Integer)
        Friend ReadOnly Pos As New List(Of Integer)
        Friend ReadOnly Size As New List(Of Integer)
        Friend Total As Integer

        ''' <summary>The visible items of axis among the given indexes, in that order.</summary>
        Friend Sub New(ByVal axis As Axis, ByVal indexes As IEnumerable(Of Integer))
            For Each i As Integer In indexes
                If i < 0 OrElse i >= axis.Count OrElse Not axis.Visible(i) Then Continue For
                Dim s As Integer = CInt(Math.Round(axis.Size(i)))
                If s <= 0 Then Continue For
                Index.Add(i) : Pos.Add(Total) : Size.Add(s)
                Total += s
            Next
        End Sub

        Friend Shared Function Range(ByVal first As Integer, ByVal last As Integer) As IEnumerable(Of Integer)
            If last < first Then Return New Integer() {}
            Return Enumerable.Range(first, last - first + 1)
        End Function

        Friend ReadOnly Property Count() As Integer
            Get
                Return Index.Count
            End Get
        End Property

        ''' <summary>Position in the band of the item at pixel p, or -1.</summary>
        Friend Function Hit(ByVal p As Integer) As Integer
            For k As Integer = 0 To Index.Count - 1
                If p >= Pos(k) AndAlso p < Pos(k) + Size(k) Then Return k
            Next
            Return -1
        End Function

        ''' <summary>First and last position in the band of the items first..last; False if none shows.</summary>
        Friend Function Extent(ByVal first As Integer, ByVal last As Integer, ByRef k1 As Integer, ByRef k2 As Integer) As Boolean
            k1 = -1 : k2 = -1
            For k As Integer = 0 To Index.Count - 1
                If Index(k) >= first AndAlso Index(k) <= last Then
                    If k1 < 0 Then k1 = k
                    k2 = k
                End If
            Next
            Return k1 >= 0
        End Function
    End Class

    Friend Module Render
        Private ReadOnly GeneralType As New BaseCellType

        ''' <summary>Pixels from the sheet's first row (column) to the start of index, hidden ones left out.</summary>
        Friend Function Offset(ByVal axis As Axis, ByVal index As Integer) As Integer
            Dim p As Integer = 0
            For i As Integer = 0 To Math.Min(index, axis.Count) - 1
                If axis.Visible(i) Then p += CInt(Math.Round(axis.Size(i)))
            Next
            Return p
        End Function

        ''' <summary>Data cells of the bands, with their top-left corner at (x, y).</summary>
        Friend Sub PaintData(ByVal g As Graphics, ByVal sheet As SheetView, ByVal rows As Band, ByVal cols As Band, ByVal x As Integer, ByVal y As Integer, ByVal o As RenderOptions)
            Dim grid As Boolean = o.ShowGrid AndAlso (sheet.GridShowHorizontal OrElse sheet.GridShowVertical)
            For i As Integer = 0 To rows.Count - 1
                For j As Integer = 0 To cols.Count - 1
                    Dim r As Integer = rows.Index(i), c As Integer = cols.Index(j)
                    Dim rect As New Rectangle(x + cols.Pos(j), y + rows.Pos(i), cols.Size(j), rows.Size(i))
                    Dim span As CellRange = sheet.GetSpanAt(r, c)
                    If span IsNot Nothing Then
                        ' A span (or merge block) is drawn once, from its first cell shown, over all it covers.
                        Dim i1, i2, j1, j2 As Integer
                        rows.Extent(span.Row, span.Row + span.RowCount - 1, i1, i2)
                        cols.Extent(span.Column, span.Column + span.ColumnCount - 1, j1, j2)
                        If i1 <> i OrElse j1 <> j Then Continue For
                        rect = New Rectangle(x + cols.Pos(j1), y + rows.Pos(i1), cols.Pos(j2) + cols.Size(j2) - cols.Pos(j1), rows.Pos(i2) + rows.Size(i2) - rows.Pos(i1))
                        ' A span shows its anchor cell; every row of a merge block holds the same text.
                        r = span.Row : c = span.Column
                    End If
                    Dim selected As Boolean = o.ShowSelection AndAlso sheet.Selection.IsSelected(r, c) AndAlso Not (r = sheet.ActiveRowIndex AndAlso c = sheet.ActiveColumnIndex)
                    Dim d As CellData = sheet.DataArea.GetCell(r, c)
                    PaintCell(g, rect, sheet.DataArea.ResolveStyle(r, c), sheet.DataArea.ResolveCellType(r, c), If(d Is Nothing, Nothing, d.Value), selected, grid, sheet, o)
                Next
            Next
        End Sub

        ''' <summary>Column header cells over the column band, top-left corner at (x, y).</summary>
        Friend Sub PaintColumnHeader(ByVal g As Graphics, ByVal sheet As SheetView, ByVal cols As Band, ByVal x As Integer, ByVal y As Integer, ByVal o As RenderOptions)
            Dim hrows As New Band(sheet.ColumnHeaderRowAxis, Band.Range(0, sheet.ColumnHeaderRowAxis.Count - 1))
            Dim area As CellArea = sheet.ColumnHeader.Area
            For i As Integer = 0 To hrows.Count - 1
                For j As Integer = 0 To cols.Count - 1
                    Dim rect As New Rectangle(x + cols.Pos(j), y + hrows.Pos(i), cols.Size(j), hrows.Size(i))
                    Dim hr As Integer = hrows.Index(i), c As Integer = cols.Index(j)
                    PaintHeaderCell(g, rect, area.ResolveStyle(hr, c), area.ResolveCellType(hr, c), sheet.ColumnHeaderText(hr, c), o)
                Next
            Next
        End Sub

        ''' <summary>Row header cells beside the row band, top-left corner at (x, y).</summary>
        Friend Sub PaintRowHeader(ByVal g As Graphics, ByVal sheet As SheetView, ByVal rows As Band, ByVal x As Integer, ByVal y As Integer, ByVal o As RenderOptions)
            Dim hcols As New Band(sheet.RowHeaderColAxis, Band.Range(0, sheet.RowHeaderColAxis.Count - 1))
            Dim area As CellArea = sheet.RowHeader.Area
            For i As Integer = 0 To rows.Count - 1
                For j As Integer = 0 To hcols.Count - 1
                    Dim rect As New Rectangle(x + hcols.Pos(j), y + rows.Pos(i), hcols.Size(j), rows.Size(i))
                    Dim r As Integer = rows.Index(i), hc As Integer = hcols.Index(j)
                    PaintHeaderCell(g, rect, area.ResolveStyle(r, hc), area.ResolveCellType(r, hc), sheet.RowHeaderText(r, hc), o)
                Next
            Next
        End Sub

        ''' <summary>The corner above the row header.</summary>
        Friend Sub PaintCorner(ByVal g As Graphics, ByVal sheet As SheetView, ByVal rect As Rectangle, ByVal o As RenderOptions)
            Dim s As StyleInfo = sheet.SheetCornerStyle.Copy()
            s.FillFrom(sheet.DefaultStyle.FontOnly())
            If s.FontValue Is Nothing Then s.FontValue = sheet.BaseFont
            If s.BackColorValue Is Nothing Then s.BackColorValue = SystemColors.Control
            If s.ForeColorValue Is Nothing Then s.ForeColorValue = SystemColors.ControlText
            PaintHeaderCell(g, rect, s, s.CellTypeValue, "", o)
        End Sub

        Friend Function HeaderWidth(ByVal sheet As SheetView) As Integer
            Return New Band(sheet.RowHeaderColAxis, Band.Range(0, sheet.RowHeaderColAxis.Count - 1)).Total
        End Function

        Friend Function HeaderHeight(ByVal sheet As SheetView) As Integer
            Return New Band(sheet.ColumnHeaderRowAxis, Band.Range(0, sheet.ColumnHeaderRowAxis.Count - 1)).Total
        End Function

        Private Sub PaintHeaderCell(ByVal g As Graphics, ByVal rect As Rectangle, ByVal style As StyleInfo, ByVal ct As ICellType, ByVal text As String, ByVal o As RenderOptions)
            If o.ShowColor Then
                Using b As New SolidBrush(style.BackColorValue.Value)
                    g.FillRectangle(b, rect)
                End Using
            End If
            Dim inner As New Rectangle(rect.X + 1, rect.Y + 1, rect.Width - 3, rect.Height - 3)
            CallPaint(g, inner, style, ct, text, False, o)
            Using p As New Pen(SystemColors.ControlDark)
                g.DrawLine(p, rect.Right - 1, rect.Y, rect.Right - 1, rect.Bottom - 1)
                g.DrawLine(p, rect.X, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
            End Using
            If o.ShowColor Then
                g.DrawLine(SystemPens.ControlLightLight, rect.X, rect.Y, rect.Right - 2, rect.Y)
                g.DrawLine(SystemPens.ControlLightLight, rect.X, rect.Y, rect.X, rect.Bottom - 2)
            End If
        End Sub

        ''' <summary>One cell (or span): fill, grid lines, content through the cell type, border.</summary>
        Private Sub PaintCell(ByVal g As Graphics, ByVal rect As Rectangle, ByVal style As StyleInfo, ByVal ct As ICellType, ByVal value As Object, ByVal selected As Boolean, ByVal grid As Boolean, ByVal sheet As SheetView, ByVal o As RenderOptions)
            If o.ShowColor AndAlso Not style.BackColorValue.Value.IsEmpty Then
                Using b As New SolidBrush(style.BackColorValue.Value)
                    g.FillRectangle(b, rect)
                End Using
            End If
            If selected Then
                Using b As New SolidBrush(Color.FromArgb(Math.Min(CInt(sheet.SelectionBackColor.A), 120), sheet.SelectionBackColor))
                    g.FillRectangle(b, rect)
                End Using
            End If
            If grid Then
                Using p As New Pen(sheet.GridColor)
                    If sheet.GridShowVertical Then g.DrawLine(p, rect.Right - 1, rect.Y, rect.Right - 1, rect.Bottom - 1)
                    If sheet.GridShowHorizontal Then g.DrawLine(p, rect.X, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
                End Using
            End If
            ' Content keeps clear of the border's inset (else of the grid line) and is laid out inside
            ' the cell's padding; a line taller than that may run into the padding, not past the border.
            Dim inner As New Rectangle(rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
            If style.BorderValue IsNot Nothing Then inner = Shrink(rect, style.BorderValue.Inset)
            Dim clip As Rectangle = inner
            If style.PaddingValue IsNot Nothing Then inner = Shrink(inner, style.PaddingValue)
            CallPaint(g, inner, style, ct, value, selected, o, clip)
            If style.BorderValue IsNot Nothing Then style.BorderValue.Paint(g, rect.X, rect.Y, rect.Width, rect.Height)
        End Sub

        Private Function Shrink(ByVal r As Rectangle, ByVal i As FarPoint.Win.Inset) As Rectangle
            If i Is Nothing Then Return r
            Return New Rectangle(r.X + i.Left, r.Y + i.Top, r.Width - i.Left - i.Right, r.Height - i.Top - i.Bottom)
        End Function

        Private Sub CallPaint(ByVal g As Graphics, ByVal r As Rectangle, ByVal style As StyleInfo, ByVal ct As ICellType, ByVal value As Object, ByVal selected As Boolean, ByVal o As RenderOptions, Optional ByVal clip As Rectangle? = Nothing)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            If value Is Nothing AndAlso Not TypeOf ct Is ButtonCellType Then Return
            Dim s As StyleInfo = style
            If Not o.ShowColor OrElse o.FontScale <> 1 Then
                s = style.Copy()
                s.FontValue = o.Scaled(s.FontValue)
                If Not o.ShowColor Then s.ForeColorValue = Color.Black : s.BackColorValue = Color.Empty
            End If
            Dim b As BaseCellType = If(TryCast(ct, BaseCellType), GeneralType)
            Dim state As GraphicsState = g.Save()
            Try
                g.IntersectClip(If(clip, r))
                b.PaintCell(g, r, New Appearance(s), value, selected, s.LockedValue.GetValueOrDefault(), o.Zoom)
            Finally
                g.Restore(state)
            End Try
        End Sub

        ''' <summary>Text in a rectangle with the cell's alignment (General: left), wrapped or shrunk when asked.</summary>
        Friend Sub PaintText(ByVal g As Graphics, ByVal r As Rectangle, ByVal a As Appearance, ByVal text As String, ByVal h As CellHorizontalAlignment, ByVal v As CellVerticalAlignment, ByVal wrap As Boolean, ByVal shrink As Boolean)
            If String.IsNullOrEmpty(text) OrElse a.Font Is Nothing Then Return
            Using sf As New StringFormat(StringFormat.GenericTypographic)
                sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
                If Not wrap Then sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoWrap
                sf.Trimming = StringTrimming.None
                Select Case h
                    Case CellHorizontalAlignment.Center, CellHorizontalAlignment.Distributed : sf.Alignment = StringAlignment.Center
                    Case CellHorizontalAlignment.Right : sf.Alignment = StringAlignment.Far
                    Case Else : sf.Alignment = StringAlignment.Near
                End Select
                Select Case v
                    Case CellVerticalAlignment.Top : sf.LineAlignment = StringAlignment.Near
                    Case CellVerticalAlignment.Bottom : sf.LineAlignment = StringAlignment.Far
                    Case Else : sf.LineAlignment = StringAlignment.Center
                End Select
                Dim font As Font = a.Font
                Dim own As Font = Nothing
                If shrink AndAlso Not wrap Then
                    Dim w As Single = g.MeasureString(text, font, New PointF(0, 0), sf).Width
                    If w > r.Width AndAlso w > 0 Then
                        own = New Font(font.FontFamily, Math.Max(1.0F, font.Size * r.Width / w), font.Style, font.Unit)
                        font = own
                    End If
                End If
                ' Mono leaves out a line that does not fit its layout rectangle with room to spare:
                ' the rectangle grows round the alignment point instead, and the cell's clip cuts
                ' what overflows.
                Dim lay As New RectangleF(r.X, r.Y, r.Width, r.Height)
                Dim size As SizeF = If(wrap, g.MeasureString(text, font, r.Width, sf), g.MeasureString(text, font, New PointF(0, 0), sf))
                Dim lineH As Single = size.Height
                If Not wrap Then
                    Dim textW As Single = size.Width + 4
                    If textW > lay.Width Then
                        Select Case sf.Alignment
                            Case StringAlignment.Center : lay.X -= (textW - lay.Width) / 2
                            Case StringAlignment.Far : lay.X -= textW - lay.Width
                        End Select
                        lay.Width = textW
                    End If
                End If
                ' The text's top is placed here; Mono's own vertical placement is off for lines
                ' taller than the cell.
                Select Case sf.LineAlignment
                    Case StringAlignment.Center : lay.Y = r.Y + (r.Height - lineH) / 2
                    Case StringAlignment.Far : lay.Y = r.Bottom - lineH
                End Select
                sf.LineAlignment = StringAlignment.Near
                lay.Height = lineH + 3
                Using b As New SolidBrush(a.ForeColor)
                    g.DrawString(text, font, b, lay, sf)
                End Using
                If own IsNot Nothing Then own.Dispose()
            End Using
        End Sub

        Friend Sub PaintCheck(ByVal g As Graphics, ByVal r As Rectangle, ByVal a As Appearance, ByVal ct As CheckBoxCellType, ByVal value As Object)
            Dim isOn As Boolean = CheckBoxCellType.IsChecked(value)
            Dim img As Image = If(isOn, ct.Picture.True, ct.Picture.False)
            Dim size As New Size(13, 13)
            If img IsNot Nothing Then size = img.Size
            Dim x As Integer
            Select Case a.HorizontalAlignment
                Case CellHorizontalAlignment.Left : x = r.X + 1
                Case CellHorizontalAlignment.Right : x = r.Right - size.Width - 1
                Case Else : x = r.X + (r.Width - size.Width) \ 2
            End Select
            Dim box As New Rectangle(x, r.Y + (r.Height - size.Height) \ 2, size.Width, size.Height)
            If img IsNot Nothing Then
                g.DrawImage(img, box)
            Else
                ControlPaint.DrawCheckBox(g, box, If(isOn, ButtonState.Checked Or ButtonState.Flat, ButtonState.Flat))
            End If
        End Sub

        ''' <summary>An image fitted into r: Stretch fills it, Centered keeps its size in the middle,
        ''' otherwise its own size from the top-left corner.</summary>
        Friend Sub PaintImage(ByVal g As Graphics, ByVal r As Rectangle, ByVal img As Image, ByVal style As FarPoint.Win.RenderStyle)
            Dim p As New FarPoint.Win.Picture(img)
            p.Style = style
            DrawPicture(g, r, p)
        End Sub

        Friend Sub DrawPicture(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal p As FarPoint.Win.Picture)
            If p Is Nothing OrElse p.Image Is Nothing OrElse bounds.Width <= 0 OrElse bounds.Height <= 0 Then Return
            Dim state As GraphicsState = g.Save()
            Try
                g.IntersectClip(bounds)
                g.DrawImage(p.Image, p.Place(bounds))
            Finally
                g.Restore(state)
            End Try
        End Sub

        ''' <summary>The sheet's shapes (their pictures), the sheet's pixel (sx, sy) drawn at (x, y);
        ''' only what falls inside clip.</summary>
        Friend Sub PaintShapes(ByVal g As Graphics, ByVal sheet As SheetView, ByVal sx As Integer, ByVal sy As Integer, ByVal x As Integer, ByVal y As Integer, ByVal clip As Rectangle)
            Dim state As GraphicsState = g.Save()
            Try
                g.IntersectClip(clip)
                For Each s As DrawingSpace.PSShape In sheet.Shapes
                    Dim b As New Rectangle(x + s.Left - sx, y + s.Top - sy, s.Width, s.Height)
                    If b.IntersectsWith(clip) Then DrawPicture(g, b, s.BackgroundImage)
                Next
            Finally
                g.Restore(state)
            End Try
        End Sub
    End Module

End Namespace
