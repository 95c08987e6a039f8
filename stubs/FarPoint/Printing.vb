' Stand-in for the FarPoint Spread grid control, written from the program's calls:
' PrintSheet - a sheet's pages drawn with System.Drawing.Printing after its PrintInfo: range
' (PrintType, ColStart/ColEnd/RowStart/RowEnd, UseMax), orientation, margins, centering, header
' and footer with their codes, headers, grid, border and colours, repeated rows, zoom and the
' smart print rules (scale, landscape) against SmartPrintPagesWide/Tall, shapes; Preview opens a
' PrintPreviewDialog whose printer button goes on to print, ShowPrintDialog a PrintDialog, and the
' pages go to the printer.
'
' Page geometry is worked out in sheet pixels (1/96 inch); a page is drawn on the preview's bitmap,
' or for the printer on a bitmap of its own that is then printed.

Imports System.Drawing.Printing
Imports System.Globalization
Imports System.Linq

Namespace FarPoint.Win.Spread

    Partial Public Class FpSpread
        ''' <summary>When set, PrintSheet's pages go through this controller instead of the printer's.</summary>
        Friend PagePrintController As PrintController

        ''' <summary>Prints a sheet with its PrintInfo: preview and print dialog when asked, then the printer.</summary>
        Public Sub PrintSheet(ByVal sheet As Integer)
            Dim sv As SheetView = Sheets(sheet)
            Dim info As PrintInfo = sv.PrintInfo
            Using doc As New SheetPrintDocument(sv, info)
                Dim owner As Form = FindForm()
                If info.Preview Then
                    Using dlg As New PrintPreviewDialog()
                        dlg.Document = doc
                        dlg.UseAntiAlias = True
                        dlg.StartPosition = FormStartPosition.Manual
                        dlg.Bounds = Screen.FromControl(Me).WorkingArea
                        JoinPrintButton(dlg)
                        ' Printing starts from the preview's printer button; Close prints nothing.
                        If dlg.ShowDialog(owner) <> DialogResult.OK Then Return
                    End Using
                End If
                If info.ShowPrintDialog Then
                    Using dlg As New PrintDialog()
                        dlg.Document = doc
                        dlg.UseEXDialog = True
                        If dlg.ShowDialog(owner) <> DialogResult.OK Then Return
                    End Using
                    doc.Orient(doc.Landscape)
                End If
                doc.PrintController = If(PagePrintController, New StandardPrintController())
                doc.Print()
            End Using
        End Sub

        ''' <summary>Mono's preview only writes a line for its printer button (the toolbar button
        ''' tagged 0): here that button ends the preview with OK, the others keep their work.</summary>
        Private Shared Sub JoinPrintButton(ByVal dlg As PrintPreviewDialog)
            For Each bar As ToolBar In dlg.Controls.OfType(Of ToolBar)()
                Dim own = DirectCast([Delegate].CreateDelegate(GetType(ToolBarButtonClickEventHandler), dlg, "OnClickToolBarButton", False, False), ToolBarButtonClickEventHandler)
                If own IsNot Nothing Then RemoveHandler bar.ButtonClick, own
                AddHandler bar.ButtonClick, Sub(sender As Object, e As ToolBarButtonClickEventArgs)
                                                If Equals(e.Button.Tag, 0) Then
                                                    dlg.DialogResult = DialogResult.OK
                                                ElseIf own IsNot Nothing Then
                                                    own(sender, e)
                                                End If
                                            End Sub
            Next
        End Sub
    End Class

    ''' <summary>One printed page: the rows (repeated rows first) and columns it shows.</summary>
    Friend Class PrintedPage
        Friend Rows As Band
        Friend Cols As Band
        Friend RepeatCount As Integer           ' leading rows of Rows that are repeated rows
    End Class

    ''' <summary>How a sheet falls onto pages for a paper size, orientation and scale.</summary>
    Friend Class PrintPlan
        Friend Landscape As Boolean
        Friend Scale As Single
        Friend PageW, PageH As Integer           ' paper, sheet pixels, turned for landscape
        Friend HeaderH, FooterH As Integer
        Friend ColHeaderH, RowHeaderW As Integer
        Friend ColPages, RowPages As Integer
        Friend ReadOnly Pages As New List(Of PrintedPage)

        ''' <summary>Tries the orientations, and with smart printing the scales of its ScaleRule,
        ''' until the sheet fits SmartPrintPagesWide x SmartPrintPagesTall; else the last tried of
        ''' the first orientation.</summary>
        Friend Shared Function Make(ByVal sheet As SheetView, ByVal info As PrintInfo, ByVal paper As Size, ByVal orientations As Boolean()) As PrintPlan
            Dim scales As New List(Of Single)
            Dim rule As ScaleRule = Nothing
            If info.UseSmartPrint AndAlso info.SmartPrintRules IsNot Nothing Then rule = info.SmartPrintRules.List.OfType(Of ScaleRule)().FirstOrDefault()
            If rule IsNot Nothing AndAlso rule.Interval > 0 AndAlso rule.EndFactor > 0 Then
                Dim f As Single = rule.StartFactor
                Do While f >= rule.EndFactor - 0.0001F
                    scales.Add(f)
                    f -= rule.Interval
                Loop
            End If
            If scales.Count = 0 Then scales.Add(1)
            Dim zoom As Single = If(info.ZoomFactor > 0, info.ZoomFactor, 1)
            Dim headerH As Integer = Math.Max(HeaderFooter.Height(info.Header, sheet, info), info.HeaderHeight)
            Dim footerH As Integer = Math.Max(HeaderFooter.Height(info.Footer, sheet, info), info.FooterHeight)
            Dim first As PrintPlan = Nothing
            For Each land As Boolean In orientations
                Dim last As PrintPlan = Nothing
                For Each f As Single In scales
                    last = Layout(sheet, info, paper, land, f * zoom, headerH, footerH)
                    If Not info.UseSmartPrint OrElse (last.ColPages <= Math.Max(1, info.SmartPrintPagesWide) AndAlso last.RowPages <= Math.Max(1, info.SmartPrintPagesTall)) Then Return last
                Next
                If first Is Nothing Then first = last
            Next
            Return first
        End Function

        ''' <summary>Orientations to try for a PrintInfo: the one asked for (Auto: portrait, then
        ''' landscape), and landscape after portrait when a LandscapeRule is among the smart rules.</summary>
        Friend Shared Function Orientations(ByVal info As PrintInfo) As Boolean()
            Select Case info.Orientation
                Case PrintOrientation.Landscape : Return New Boolean() {True}
                Case PrintOrientation.Portrait
                    If info.UseSmartPrint AndAlso info.SmartPrintRules IsNot Nothing AndAlso info.SmartPrintRules.List.OfType(Of LandscapeRule)().Any() Then Return New Boolean() {False, True}
                    Return New Boolean() {False}
            End Select
            Return New Boolean() {False, True}
        End Function

        Private Shared Function Layout(ByVal sheet As SheetView, ByVal info As PrintInfo, ByVal paper As Size, ByVal landscape As Boolean, ByVal scale As Single, ByVal headerH As Integer, ByVal footerH As Integer) As PrintPlan
            Dim p As New PrintPlan With {.Landscape = landscape, .Scale = scale}
            p.PageW = If(landscape, paper.Height, paper.Width)
            p.PageH = If(landscape, paper.Width, paper.Height)
            p.HeaderH = headerH : p.FooterH = footerH
            If Shown(info.ShowColumnHeader, info.ShowColumnHeaders, sheet.ColumnHeaderVisible) Then p.ColHeaderH = Render.HeaderHeight(sheet)
            If Shown(info.ShowRowHeader, info.ShowRowHeaders, sheet.RowHeader.Visible) Then p.RowHeaderW = Render.HeaderWidth(sheet)
            Dim bodyW As Single = p.BodyWidth(info) / scale
            Dim bodyH As Single = p.BodyHeight(info) / scale

            Dim r0, r1, c0, c1 As Integer
            PrintRange(sheet, info, r0, r1, c0, c1)
            Dim rows As New Band(sheet.RowAxis, Band.Range(r0, r1))
            Dim cols As New Band(sheet.ColAxis, Band.Range(c0, c1))
            Dim repeat As Band = Nothing
            Dim repeatEnd As Integer = -1
            If info.RepeatRowEnd >= 0 Then
                repeatEnd = Math.Min(info.RepeatRowEnd, sheet.RowCount - 1)
                repeat = New Band(sheet.RowAxis, Band.Range(Math.Max(0, info.RepeatRowStart), repeatEnd))
                ' Repeated rows that leave no room for the body are not repeated.
                If repeat.Total + p.ColHeaderH >= bodyH * 0.8 Then repeat = Nothing
            End If

            ' Columns across the page, then rows down it.
            Dim colBands As New List(Of Band)
            Dim k As Integer = 0
            Do
                Dim idx As New List(Of Integer)
                Dim used As Integer = p.RowHeaderW
                Do While k < cols.Count AndAlso (idx.Count = 0 OrElse used + cols.Size(k) <= bodyW)
                    idx.Add(cols.Index(k)) : used += cols.Size(k) : k += 1
                Loop
                colBands.Add(New Band(sheet.ColAxis, idx))
            Loop While k < cols.Count
            Dim rowBands As New List(Of Band)
            Dim repeats As New List(Of Integer)
            k = 0
            Do
                Dim idx As New List(Of Integer)
                Dim used As Integer = p.ColHeaderH
                Dim rep As Integer = 0
                If repeat IsNot Nothing AndAlso k < rows.Count AndAlso rows.Index(k) > repeatEnd Then
                    idx.AddRange(repeat.Index) : used += repeat.Total : rep = repeat.Count
                End If
                Dim start As Integer = k
                Do While k < rows.Count AndAlso (k = start OrElse used + rows.Size(k) <= bodyH)
                    idx.Add(rows.Index(k)) : used += rows.Size(k) : k += 1
                Loop
                rowBands.Add(New Band(sheet.RowAxis, idx))
                repeats.Add(rep)
            Loop While k < rows.Count
            p.ColPages = colBands.Count
            p.RowPages = rowBands.Count
            ' Over, then down: the columns of a row of pages before the next rows.
            For i As Integer = 0 To rowBands.Count - 1
                For Each cb As Band In colBands
                    p.Pages.Add(New PrintedPage With {.Rows = rowBands(i), .Cols = cb, .RepeatCount = repeats(i)})
                Next
            Next
            Return p
        End Function

        ''' <summary>Whether headers print: Show/Hide say so, the rest follow ShowColumnHeaders/ShowRowHeaders;
        ''' never when the sheet hides them.</summary>
        Private Shared Function Shown(ByVal how As PrintHeader, ByVal flag As Boolean, ByVal visible As Boolean) As Boolean
            If Not visible OrElse how = PrintHeader.Hide Then Return False
            Return how = PrintHeader.Show OrElse flag
        End Function

        Friend Function BodyTop(ByVal info As PrintInfo) As Integer
            Return info.Margin.Top + If(HeaderH > 0, HeaderH + 4, 0)
        End Function

        Friend Function BodyWidth(ByVal info As PrintInfo) As Integer
            Return Math.Max(1, PageW - info.Margin.Left - info.Margin.Right)
        End Function

        Friend Function BodyHeight(ByVal info As PrintInfo) As Integer
            Return Math.Max(1, PageH - info.Margin.Bottom - If(FooterH > 0, FooterH + 4, 0) - BodyTop(info))
        End Function

        ''' <summary>First and last row and column to print. With UseMax only up to the last cell that
        ''' shows something (value, fill, border, span, shape); CellRange takes RowStart..RowEnd and
        ''' ColStart..ColEnd (an end of -1: that last cell).</summary>
        Private Shared Sub PrintRange(ByVal sheet As SheetView, ByVal info As PrintInfo, ByRef r0 As Integer, ByRef r1 As Integer, ByRef c0 As Integer, ByRef c1 As Integer)
            Dim lastRow As Integer = sheet.RowCount - 1, lastCol As Integer = sheet.ColumnCount - 1
            If info.UseMax Then UsedExtent(sheet, info.PrintShapes, lastRow, lastCol)
            r0 = 0 : r1 = lastRow : c0 = 0 : c1 = lastCol
            If info.PrintType = PrintType.CellRange Then
                r0 = Math.Max(0, info.RowStart) : c0 = Math.Max(0, info.ColStart)
                If info.RowEnd >= 0 Then r1 = Math.Min(info.RowEnd, sheet.RowCount - 1)
                If info.ColEnd >= 0 Then c1 = Math.Min(info.ColEnd, sheet.ColumnCount - 1)
            End If
        End Sub

        Private Shared Sub UsedExtent(ByVal sheet As SheetView, ByVal shapes As Boolean, ByRef lastRow As Integer, ByRef lastCol As Integer)
            Dim rmax As Integer = -1, cmax As Integer = -1
            For r As Integer = 0 To Math.Min(sheet.RowAxis.Count, sheet.RowAxis.StoredCount) - 1
                Dim it As AxisItem = sheet.RowAxis.Item(r)
                If it Is Nothing OrElse it.Cells Is Nothing Then Continue For
                For Each kv As KeyValuePair(Of Integer, CellData) In it.Cells
                    If kv.Key >= sheet.ColumnCount Then Continue For
                    Dim d As CellData = kv.Value
                    Dim shows As Boolean = (d.Value IsNot Nothing AndAlso Not TypeOf d.Value Is DBNull AndAlso CStr(If(TypeOf d.Value Is Image, "x", d.Value)) <> "") OrElse
                        (d.Style IsNot Nothing AndAlso (d.Style.BorderValue IsNot Nothing OrElse (d.Style.BackColorValue.HasValue AndAlso Not d.Style.BackColorValue.Value.IsEmpty)))
                    If shows Then rmax = Math.Max(rmax, r) : cmax = Math.Max(cmax, kv.Key)
                Next
            Next
            For Each s As Model.CellRange In sheet.Spans
                rmax = Math.Max(rmax, s.Row + s.RowCount - 1) : cmax = Math.Max(cmax, s.Column + s.ColumnCount - 1)
            Next
            If shapes Then
                For Each s As DrawingSpace.PSShape In sheet.Shapes
                    rmax = Math.Max(rmax, IndexAt(sheet.RowAxis, s.Top + s.Height - 1))
                    cmax = Math.Max(cmax, IndexAt(sheet.ColAxis, s.Left + s.Width - 1))
                Next
            End If
            lastRow = Math.Min(rmax, sheet.RowCount - 1)
            lastCol = Math.Min(cmax, sheet.ColumnCount - 1)
        End Sub

        ''' <summary>Index of the row (column) at a pixel of the sheet.</summary>
        Private Shared Function IndexAt(ByVal axis As Axis, ByVal px As Integer) As Integer
            Dim p As Integer = 0
            For i As Integer = 0 To axis.Count - 1
                If axis.Visible(i) Then p += CInt(Math.Round(axis.Size(i)))
                If p > px Then Return i
            Next
            Return axis.Count - 1
        End Function
    End Class

    ''' <summary>The document PrintSheet prints: one sheet after its PrintInfo.</summary>
    Friend Class SheetPrintDocument
        Inherits PrintDocument

        Private ReadOnly m_Sheet As SheetView
        Private ReadOnly m_Info As PrintInfo
        Private m_Plan As PrintPlan
        Private m_Page As Integer
        Private Const PrintDpi As Integer = 200

        Friend Sub New(ByVal sheet As SheetView, ByVal info As PrintInfo)
            m_Sheet = sheet : m_Info = info
            DocumentName = If(String.IsNullOrEmpty(info.JobName), sheet.SheetName, info.JobName)
            Orient(PrintPlan.Make(sheet, info, Paper(), PrintPlan.Orientations(info)).Landscape)
        End Sub

        ''' <summary>Paper size in sheet pixels, upright.</summary>
        Private Function Paper() As Size
            Dim s As PaperSize = DefaultPageSettings.PaperSize
            Return New Size(CInt(Math.Min(s.Width, s.Height) * 0.96), CInt(Math.Max(s.Width, s.Height) * 0.96))
        End Function

        ''' <summary>Landscape pages are given as turned paper, not by the Landscape flag: Mono hands
        ''' that flag on to CUPS, whose filters then turn every page after the first. A flag set
        ''' in the print dialog is turned into paper the same way.</summary>
        Friend Sub Orient(ByVal landscape As Boolean)
            Dim ps As PageSettings = DefaultPageSettings
            If ps.Landscape Then
                landscape = True
                ps.Landscape = False
            End If
            Dim p As PaperSize = ps.PaperSize
            If (p.Width > p.Height) <> landscape Then ps.PaperSize = New PaperSize(p.PaperName, p.Height, p.Width)
        End Sub

        Friend ReadOnly Property Landscape() As Boolean
            Get
                Dim p As PaperSize = DefaultPageSettings.PaperSize
                Return p.Width > p.Height
            End Get
        End Property

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            m_Plan = PrintPlan.Make(m_Sheet, m_Info, Paper(), New Boolean() {Landscape})
            If m_Info.PrintType = PrintType.CurrentPage Then
                ' The current page is the one that holds the active cell (past the repeated rows).
                Dim current As PrintedPage = m_Plan.Pages.FirstOrDefault(Function(pg) pg.Rows.Index.Skip(pg.RepeatCount).Contains(m_Sheet.ActiveRowIndex) AndAlso pg.Cols.Index.Contains(m_Sheet.ActiveColumnIndex))
                If current IsNot Nothing Then m_Plan.Pages.RemoveAll(Function(pg) pg IsNot current)
            End If
            m_Page = 0
            MyBase.OnBeginPrint(e)
        End Sub

        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            If PrintController IsNot Nothing AndAlso PrintController.IsPreview Then
                ' A preview draws on a bitmap of the paper in hundredths of an inch.
                DrawPage(e.Graphics, 100)
            Else
                ' Mono's printer surface misplaces and drops text drawn under a scale: the page is
                ' drawn on a bitmap, as on screen, and the bitmap printed.
                Using bmp As New Bitmap(CInt(m_Plan.PageW * PrintDpi / 96), CInt(m_Plan.PageH * PrintDpi / 96))
                    bmp.SetResolution(96, 96)
                    Using bg As Graphics = Graphics.FromImage(bmp)
                        bg.Clear(Color.White)
                        bg.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                        DrawPage(bg, PrintDpi)
                    End Using
                    ' Mono keeps one Graphics for all pages and sets each page up in its page unit.
                    Dim unit As GraphicsUnit = e.Graphics.PageUnit
                    e.Graphics.PageUnit = GraphicsUnit.Point
                    e.Graphics.DrawImage(bmp, New RectangleF(0, 0, m_Plan.PageW * 0.75F, m_Plan.PageH * 0.75F))
                    e.Graphics.PageUnit = unit
                End Using
            End If
            m_Page += 1
            e.HasMorePages = m_Page < m_Plan.Pages.Count
        End Sub

        ''' <summary>The current page on a surface of unitsPerInch units to the inch; fonts are sized
        ''' so that a point stays a point under the pixel-to-surface scaling.</summary>
        Private Sub DrawPage(ByVal g As Graphics, ByVal unitsPerInch As Single)
            Using probe As New Font(FontFamily.GenericSansSerif, 72, GraphicsUnit.Point)
                Dim unitsPerPoint As Single = probe.GetHeight(g) / probe.GetHeight(72)
                g.ScaleTransform(unitsPerInch / 96.0F, unitsPerInch / 96.0F)
                Using o As New RenderOptions With {.ShowGrid = m_Info.ShowGrid, .ShowColor = m_Info.ShowColor, .Zoom = m_Plan.Scale, .FontScale = 96.0F / (72.0F * unitsPerPoint)}
                    PaintPage(g, m_Plan.Pages(m_Page), o)
                End Using
            End Using
        End Sub

        Private Sub PaintPage(ByVal g As Graphics, ByVal page As PrintedPage, ByVal o As RenderOptions)
            Dim info As PrintInfo = m_Info
            Dim p As PrintPlan = m_Plan
            Dim number As Integer = info.FirstPageNumber + m_Page
            Dim left As Integer = info.Margin.Left
            Dim width As Integer = p.BodyWidth(info)
            If p.HeaderH > 0 Then HeaderFooter.Paint(g, info.Header, m_Sheet, info, New Rectangle(left, info.Margin.Top, width, p.HeaderH), number, p.Pages.Count, o, False)
            If p.FooterH > 0 Then HeaderFooter.Paint(g, info.Footer, m_Sheet, info, New Rectangle(left, p.PageH - info.Margin.Bottom - p.FooterH, width, p.FooterH), number, p.Pages.Count, o, True)

            Dim w As Integer = p.RowHeaderW + page.Cols.Total
            Dim h As Integer = p.ColHeaderH + page.Rows.Total
            Dim x As Single = left, y As Single = p.BodyTop(info)
            If info.Centering = Centering.Horizontal OrElse info.Centering = Centering.Both Then x += Math.Max(0, (width - w * p.Scale) / 2)
            If info.Centering = Centering.Vertical OrElse info.Centering = Centering.Both Then y += Math.Max(0, (p.BodyHeight(info) - h * p.Scale) / 2)
            Dim state As Drawing2D.GraphicsState = g.Save()
            g.TranslateTransform(x, y)
            g.ScaleTransform(p.Scale, p.Scale)
            Dim dx As Integer = p.RowHeaderW, dy As Integer = p.ColHeaderH
            If p.ColHeaderH > 0 Then Render.PaintColumnHeader(g, m_Sheet, page.Cols, dx, 0, o)
            If p.RowHeaderW > 0 Then Render.PaintRowHeader(g, m_Sheet, page.Rows, 0, dy, o)
            If p.ColHeaderH > 0 AndAlso p.RowHeaderW > 0 Then Render.PaintCorner(g, m_Sheet, New Rectangle(0, 0, dx, dy), o)
            Render.PaintData(g, m_Sheet, page.Rows, page.Cols, dx, dy, o)
            If info.PrintShapes AndAlso page.Rows.Count > 0 AndAlso page.Cols.Count > 0 Then
                Dim sx As Integer = Render.Offset(m_Sheet.ColAxis, page.Cols.Index(0))
                ' Repeated rows and the body each show the shapes lying on their own rows.
                Dim repH As Integer = If(page.RepeatCount > 0, page.Rows.Pos(page.RepeatCount - 1) + page.Rows.Size(page.RepeatCount - 1), 0)
                If page.RepeatCount > 0 Then Render.PaintShapes(g, m_Sheet, sx, Render.Offset(m_Sheet.RowAxis, page.Rows.Index(0)), dx, dy, New Rectangle(dx, dy, page.Cols.Total, repH))
                If page.RepeatCount < page.Rows.Count Then
                    Render.PaintShapes(g, m_Sheet, sx, Render.Offset(m_Sheet.RowAxis, page.Rows.Index(page.RepeatCount)), dx, dy + repH, New Rectangle(dx, dy + repH, page.Cols.Total, page.Rows.Total - repH))
                End If
            End If
            If info.ShowBorder Then
                Using pen As New Pen(Color.Black)
                    g.DrawRectangle(pen, 0, 0, w - 1, h - 1)
                End Using
            End If
            g.Restore(state)
        End Sub
    End Class

    ''' <summary>Header and footer texts with their codes: /l /c /r (left, centre, right part of the
    ''' line), /n (new line), /p and /pc (page number, page count), /fn"font" /fz"size" /fb /fi /fu /fk
    ''' (bold, italic, underline, strikeout: 1 on, 0 off), /cl"n" (colour n of PrintInfo.Colors),
    ''' /g"n" (picture n of PrintInfo.Images), /dl /ds /d (date), /tl /ts /t (time).</summary>
    Friend Module HeaderFooter

        Private Class Run
            Friend Text As String
            Friend Kind As Integer                  ' 0 text, 1 page number, 2 page count, 3 image
            Friend Image As Image
            Friend FontName As String
            Friend FontSize As Single
            Friend Style As FontStyle
            Friend Color As Color
        End Class

        ''' <summary>Lines of three parts (left, centre, right), each a list of runs.</summary>
        Private Function Parse(ByVal text As String, ByVal sheet As SheetView, ByVal info As PrintInfo) As List(Of List(Of Run)())
            Dim lines As New List(Of List(Of Run)())
            If String.IsNullOrEmpty(text) Then Return lines
            Dim line As List(Of Run)() = NewLine()
            lines.Add(line)
            Dim part As Integer = 0
            Dim fontName As String = sheet.BaseFont.Name, size As Single = sheet.BaseFont.SizeInPoints
            Dim style As FontStyle = FontStyle.Regular
            Dim color As Color = Color.Black
            Dim sb As New System.Text.StringBuilder
            Dim flush = Sub(kind As Integer, img As Image)
                            If sb.Length > 0 Then
                                line(part).Add(New Run With {.Text = sb.ToString(), .FontName = fontName, .FontSize = size, .Style = style, .Color = color})
                                sb.Length = 0
                            End If
                            If kind > 0 Then line(part).Add(New Run With {.Kind = kind, .Image = img, .FontName = fontName, .FontSize = size, .Style = style, .Color = color})
                        End Sub
            Dim i As Integer = 0
            Do While i < text.Length
                If text(i) <> "/"c Then
                    sb.Append(text(i)) : i += 1 : Continue Do
                End If
                Dim rest As String = text.Substring(i + 1)
                Dim arg As String = Nothing
                Dim used As Integer                     ' characters of the code after the slash
                Dim n As Integer
                If Quoted(rest, "fn", arg, used) Then
                    flush(0, Nothing) : fontName = arg
                ElseIf Quoted(rest, "fz", arg, used) Then
                    flush(0, Nothing)
                    Single.TryParse(arg, NumberStyles.Float, CultureInfo.InvariantCulture, size)
                ElseIf rest.Length >= 3 AndAlso rest(0) = "f"c AndAlso "biuk".IndexOf(rest(1)) >= 0 AndAlso "01".IndexOf(rest(2)) >= 0 Then
                    flush(0, Nothing)
                    Dim f As FontStyle = {FontStyle.Bold, FontStyle.Italic, FontStyle.Underline, FontStyle.Strikeout}("biuk".IndexOf(rest(1)))
                    style = If(rest(2) = "1"c, style Or f, style And Not f)
                    used = 3
                ElseIf Quoted(rest, "cl", arg, used) Then
                    flush(0, Nothing)
                    color = Color.Black
                    If Integer.TryParse(arg, n) AndAlso info.Colors IsNot Nothing AndAlso n >= 0 AndAlso n < info.Colors.Length Then color = info.Colors(n)
                ElseIf Quoted(rest, "g", arg, used) Then
                    If Integer.TryParse(arg, n) AndAlso info.Images IsNot Nothing AndAlso n >= 0 AndAlso n < info.Images.Length AndAlso info.Images(n) IsNot Nothing Then flush(3, info.Images(n))
                Else
                    Dim code As String = New String() {"pc", "dl", "ds", "tl", "ts", "p", "d", "t", "l", "c", "r", "n"}.FirstOrDefault(Function(c) rest.StartsWith(c, StringComparison.Ordinal))
                    used = If(code Is Nothing, 0, code.Length)
                    Select Case code
                        Case "pc" : flush(2, Nothing)
                        Case "p" : flush(1, Nothing)
                        Case "dl" : sb.Append(Date.Now.ToLongDateString())
                        Case "ds", "d" : sb.Append(Date.Now.ToShortDateString())
                        Case "tl" : sb.Append(Date.Now.ToLongTimeString())
                        Case "ts", "t" : sb.Append(Date.Now.ToShortTimeString())
                        Case "l", "c", "r"
                            flush(0, Nothing) : part = "lcr".IndexOf(code)
                        Case "n"
                            flush(0, Nothing) : line = NewLine() : lines.Add(line) : part = 0
                        Case Else
                            sb.Append("/"c)
                    End Select
                End If
                i += 1 + used
            Loop
            flush(0, Nothing)
            Return lines
        End Function

        ''' <summary>A code with a quoted argument (/fn"Arial"): its argument and its length after the slash.</summary>
        Private Function Quoted(ByVal rest As String, ByVal code As String, ByRef arg As String, ByRef used As Integer) As Boolean
            If Not rest.StartsWith(code & """", StringComparison.Ordinal) Then Return False
            Dim close As Integer = rest.IndexOf(""""c, code.Length + 1)
            If close < 0 Then Return False
            arg = rest.Substring(code.Length + 1, close - code.Length - 1)
            used = close + 1
            Return True
        End Function

        Private Function NewLine() As List(Of Run)()
            Return New List(Of Run)() {New List(Of Run), New List(Of Run), New List(Of Run)}
        End Function

        Private Function MakeFont(ByVal r As Run, ByVal scale As Single) As Font
            Return New Font(r.FontName, Math.Max(1.0F, r.FontSize * scale), r.Style, GraphicsUnit.Point)
        End Function

        Private Function RunText(ByVal r As Run, ByVal page As Integer, ByVal pages As Integer) As String
            Select Case r.Kind
                Case 1 : Return CStr(page)
                Case 2 : Return CStr(pages)
            End Select
            Return r.Text
        End Function

        ''' <summary>Pixel size of an image run: its own, at most an inch tall.</summary>
        Private Function ImageSize(ByVal img As Image) As SizeF
            Dim f As Single = Math.Min(1.0F, 96.0F / Math.Max(1, img.Height))
            Return New SizeF(img.Width * f, img.Height * f)
        End Function

        Private Function Measure(ByVal g As Graphics, ByVal r As Run, ByVal page As Integer, ByVal pages As Integer, ByVal fontScale As Single) As SizeF
            If r.Kind = 3 Then Return ImageSize(r.Image)
            Using f As Font = MakeFont(r, fontScale), sf As StringFormat = TextFormat()
                Dim s As SizeF = g.MeasureString(RunText(r, page, pages), f, New PointF(0, 0), sf)
                Return New SizeF(s.Width, Math.Max(s.Height, f.GetHeight(g)))
            End Using
        End Function

        Private Function TextFormat() As StringFormat
            Dim sf As New StringFormat(StringFormat.GenericTypographic)
            sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces Or StringFormatFlags.NoWrap
            Return sf
        End Function

        ''' <summary>Height in pixels the text takes (0 for none).</summary>
        Friend Function Height(ByVal text As String, ByVal sheet As SheetView, ByVal info As PrintInfo) As Integer
            Dim lines = Parse(text, sheet, info)
            If lines.Count = 0 Then Return 0
            Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
                Dim h As Single = 0
                For Each l In lines
                    h += LineHeight(g, l, 1, 1, 1)
                Next
                Return CInt(Math.Ceiling(h))
            End Using
        End Function

        Private Function LineHeight(ByVal g As Graphics, ByVal l As List(Of Run)(), ByVal page As Integer, ByVal pages As Integer, ByVal fontScale As Single) As Single
            Dim h As Single = 0
            For Each part In l
                For Each r In part
                    h = Math.Max(h, Measure(g, r, page, pages, fontScale).Height)
                Next
            Next
            If h = 0 Then
                Using f As New Font(FontFamily.GenericSansSerif, 9 * fontScale, GraphicsUnit.Point)
                    h = f.GetHeight(g)
                End Using
            End If
            Return h
        End Function

        ''' <summary>Draws the text's lines into bounds (a footer sits on the bottom of them).</summary>
        Friend Sub Paint(ByVal g As Graphics, ByVal text As String, ByVal sheet As SheetView, ByVal info As PrintInfo, ByVal bounds As Rectangle, ByVal page As Integer, ByVal pages As Integer, ByVal o As RenderOptions, ByVal bottom As Boolean)
            Dim lines = Parse(text, sheet, info)
            ' Measured on a pixel surface, drawn with fonts sized for this one.
            Dim heights As New List(Of Single)
            Using bmp As New Bitmap(1, 1), mg As Graphics = Graphics.FromImage(bmp)
                For Each l In lines
                    heights.Add(LineHeight(mg, l, page, pages, 1))
                Next
                Dim y As Single = If(bottom, bounds.Bottom - heights.Sum(), bounds.Y)
                For n As Integer = 0 To lines.Count - 1
                    For part As Integer = 0 To 2
                        Dim runs As List(Of Run) = lines(n)(part)
                        Dim w As Single = runs.Sum(Function(r) Measure(mg, r, page, pages, 1).Width)
                        Dim x As Single = bounds.X + If(part = 0, 0, If(part = 1, (bounds.Width - w) / 2, bounds.Width - w))
                        For Each r In runs
                            Dim s As SizeF = Measure(mg, r, page, pages, 1)
                            Dim top As Single = y + heights(n) - s.Height
                            If r.Kind = 3 Then
                                g.DrawImage(r.Image, New RectangleF(x, top, s.Width, s.Height))
                            Else
                                Using f As Font = MakeFont(r, o.FontScale), b As New SolidBrush(r.Color), sf As StringFormat = TextFormat()
                                    g.DrawString(RunText(r, page, pages), f, b, New RectangleF(x, top, s.Width + 2, s.Height), sf)
                                End Using
                            End If
                            x += s.Width
                        Next
                    Next
                    y += heights(n)
                Next
            End Using
        End Sub
    End Module

End Namespace
