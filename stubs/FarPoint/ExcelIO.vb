' Stand-in for the FarPoint Spread grid control, written from the program's calls:
' OpenExcel and SaveExcel, handed on to NPOI for .xls and .xlsx workbooks. Import takes each
' worksheet's values, merged cells, column widths, row heights, hidden rows and columns, fonts,
' alignment, wrapping, borders and fills; export writes each sheet's values, spans, column
' widths and row heights (and the column header row when it has captions of its own).

Imports System.Drawing.Drawing2D
Imports System.IO
Imports SS = NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace FarPoint.Win.Spread

    Partial Public Class FpSpread

        ''' <summary>Replaces the sheets by the worksheets of an Excel file (.xls or .xlsx).</summary>
        Public Function OpenExcel(ByVal fileName As String) As Boolean
            Dim wb As SS.IWorkbook
            Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read)
                wb = SS.WorkbookFactory.Create(fs)
            End Using
            For i As Integer = 0 To wb.NumberOfSheets - 1
                Dim sv As SheetView
                If i < Sheets.Count Then
                    sv = Sheets(i)
                    sv.Reset()
                Else
                    sv = New SheetView()
                    Sheets.Add(sv)
                End If
                ExcelSheet.Read(wb, wb.GetSheetAt(i), sv)
            Next
            Do While Sheets.Count > Math.Max(wb.NumberOfSheets, 1)
                Sheets.RemoveAt(Sheets.Count - 1)
            Loop
            ActiveSheetIndex = Math.Max(0, Math.Min(wb.ActiveSheetIndex, Sheets.Count - 1))
            Invalidate()
            Return True
        End Function

        ''' <summary>Writes every sheet to an Excel file (.xlsx by its extension, else .xls).</summary>
        Public Function SaveExcel(ByVal fileName As String, ByVal headers As Model.IncludeHeaders) As Boolean
            Dim wb As SS.IWorkbook
            ' The format follows the file's extension, so a name ending in .xlsx gets an Open XML
            ' workbook; FarPoint's SaveExcel writes the binary .xls format unless it is passed
            ' ExcelSaveFlags.UseOOXMLFormat.
            If Path.GetExtension(fileName).Equals(".xlsx", StringComparison.OrdinalIgnoreCase) Then
                wb = New NPOI.XSSF.UserModel.XSSFWorkbook()
            Else
                wb = New NPOI.HSSF.UserModel.HSSFWorkbook()
            End If
            For i As Integer = 0 To Sheets.Count - 1
                Dim name As String = If(String.IsNullOrEmpty(Sheets(i).SheetName), "Sheet" & (i + 1), Sheets(i).SheetName)
                If wb.GetSheet(name) IsNot Nothing Then name = name & " (" & (i + 1) & ")"
                ExcelSheet.Write(wb, wb.CreateSheet(WorkbookUtil.CreateSafeSheetName(name)), Sheets(i), headers)
            Next
            Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                wb.Write(fs)
            End Using
            Return True
        End Function
    End Class

    ''' <summary>One worksheet to and from a sheet.</summary>
    Friend Module ExcelSheet

        Friend Sub Read(ByVal wb As SS.IWorkbook, ByVal ws As SS.ISheet, ByVal sv As SheetView)
            sv.SheetName = ws.SheetName
            Dim rows As Integer = ws.LastRowNum + 1
            Dim cols As Integer = 0
            For r As Integer = 0 To ws.LastRowNum
                Dim row As SS.IRow = ws.GetRow(r)
                If row IsNot Nothing Then cols = Math.Max(cols, CInt(row.LastCellNum))
            Next
            For i As Integer = 0 To ws.NumMergedRegions - 1
                Dim m As CellRangeAddress = ws.GetMergedRegion(i)
                rows = Math.Max(rows, m.LastRow + 1) : cols = Math.Max(cols, m.LastColumn + 1)
            Next
            sv.RowCount = Math.Max(rows, 1)
            sv.ColumnCount = Math.Max(cols, 1)
            ' A sheet with no <sheetFormatPr> gives 0: its rows keep the sheet's default height.
            If ws.DefaultRowHeightInPoints > 0 Then sv.SetRowHeight(-1, CInt(Math.Round(ws.DefaultRowHeightInPoints * 96 / 72)))
            For c As Integer = 0 To sv.ColumnCount - 1
                sv.SetColumnWidth(c, CInt(Math.Round(ws.GetColumnWidthInPixels(c))))
                If ws.IsColumnHidden(c) Then sv.Columns(c).Visible = False
            Next
            Dim fonts As New Dictionary(Of Short, Font)
            For r As Integer = 0 To ws.LastRowNum
                Dim row As SS.IRow = ws.GetRow(r)
                If row Is Nothing Then Continue For
                If row.ZeroHeight Then
                    sv.SetRowHeight(r, 0)
                ElseIf row.HeightInPoints > 0 AndAlso (row.IsFormatted OrElse row.Height <> ws.DefaultRowHeight) Then
                    sv.SetRowHeight(r, CInt(Math.Round(row.HeightInPoints * 96 / 72)))
                End If
                For Each cell As SS.ICell In row.Cells
                    Dim c As Integer = cell.ColumnIndex
                    Dim v As Object = CellValue(cell)
                    If v IsNot Nothing Then sv.SetValue(r, c, v)
                    ReadStyle(wb, cell.CellStyle, sv.Cells(r, c), fonts, Style(ws, r, c + 1), Style(ws, r + 1, c))
                Next
            Next
            For i As Integer = 0 To ws.NumMergedRegions - 1
                Dim m As CellRangeAddress = ws.GetMergedRegion(i)
                sv.AddSpanCell(m.FirstRow, m.FirstColumn, m.LastRow - m.FirstRow + 1, m.LastColumn - m.FirstColumn + 1)
            Next
        End Sub

        ''' <summary>Value of a cell: number (date when date-formatted), text, check; formulas give their result.</summary>
        Private Function CellValue(ByVal cell As SS.ICell) As Object
            Dim t As SS.CellType = cell.CellType
            ' A formula cell is read as its cached result, so the sheet holds a fixed value that
            ' does not recalculate; FarPoint's own import brings in the formula itself.
            If t = SS.CellType.Formula Then t = cell.CachedFormulaResultType
            Select Case t
                Case SS.CellType.Numeric
                    If SS.DateUtil.IsCellDateFormatted(cell) Then Return cell.DateCellValue
                    Return cell.NumericCellValue
                Case SS.CellType.String
                    Dim s As String = cell.StringCellValue
                    Return If(s = "", Nothing, s)
                Case SS.CellType.Boolean
                    Return cell.BooleanCellValue
            End Select
            Return Nothing
        End Function

        Private Function Style(ByVal ws As SS.ISheet, ByVal r As Integer, ByVal c As Integer) As SS.ICellStyle
            Dim row As SS.IRow = ws.GetRow(r)
            If row Is Nothing Then Return Nothing
            Dim cell As SS.ICell = row.GetCell(c)
            If cell Is Nothing Then Return Nothing
            Return cell.CellStyle
        End Function

        ''' <summary>Formatting of a cell. A line the cell shares with the cell to its right (below)
        ''' is drawn once, by that cell.</summary>
        Private Sub ReadStyle(ByVal wb As SS.IWorkbook, ByVal cs As SS.ICellStyle, ByVal target As Cell, ByVal fonts As Dictionary(Of Short, Font), ByVal right As SS.ICellStyle, ByVal below As SS.ICellStyle)
            If cs Is Nothing Then Return
            Dim f As SS.IFont = cs.GetFont(wb)
            If f IsNot Nothing Then
                Dim font As Font = Nothing
                If Not fonts.TryGetValue(f.Index, font) Then
                    Dim st As FontStyle = FontStyle.Regular
                    If f.IsBold Then st = st Or FontStyle.Bold
                    If f.IsItalic Then st = st Or FontStyle.Italic
                    If f.Underline <> SS.FontUnderlineType.None Then st = st Or FontStyle.Underline
                    If f.IsStrikeout Then st = st Or FontStyle.Strikeout
                    font = New Font(f.FontName, CSng(Math.Max(1, f.FontHeightInPoints)), st, GraphicsUnit.Point)
                    fonts(f.Index) = font
                End If
                target.Font = font
            End If
            Select Case cs.Alignment
                Case SS.HorizontalAlignment.Left : target.HorizontalAlignment = CellHorizontalAlignment.Left
                Case SS.HorizontalAlignment.Center, SS.HorizontalAlignment.CenterSelection : target.HorizontalAlignment = CellHorizontalAlignment.Center
                Case SS.HorizontalAlignment.Right : target.HorizontalAlignment = CellHorizontalAlignment.Right
                Case SS.HorizontalAlignment.Justify : target.HorizontalAlignment = CellHorizontalAlignment.Justify
                Case SS.HorizontalAlignment.Distributed : target.HorizontalAlignment = CellHorizontalAlignment.Distributed
            End Select
            Select Case cs.VerticalAlignment
                Case SS.VerticalAlignment.Top : target.VerticalAlignment = CellVerticalAlignment.Top
                Case SS.VerticalAlignment.Center : target.VerticalAlignment = CellVerticalAlignment.Center
                Case SS.VerticalAlignment.Bottom : target.VerticalAlignment = CellVerticalAlignment.Bottom
            End Select
            If cs.WrapText Then target.CellType = New CellType.TextCellType With {.WordWrap = True}
            Dim rightSide As SS.BorderStyle = If(right IsNot Nothing AndAlso right.BorderLeft <> SS.BorderStyle.None, SS.BorderStyle.None, cs.BorderRight)
            Dim bottomSide As SS.BorderStyle = If(below IsNot Nothing AndAlso below.BorderTop <> SS.BorderStyle.None, SS.BorderStyle.None, cs.BorderBottom)
            If cs.BorderLeft <> SS.BorderStyle.None OrElse cs.BorderTop <> SS.BorderStyle.None OrElse rightSide <> SS.BorderStyle.None OrElse bottomSide <> SS.BorderStyle.None Then
                target.Border = New FarPoint.Win.ComplexBorder(Side(cs.BorderLeft), Side(cs.BorderTop), Side(rightSide), Side(bottomSide))
            End If
            Dim fill As SS.FillPattern = SS.FillPattern.NoFill
            Try
                fill = cs.FillPattern
            Catch ex As InvalidOperationException
                ' An .xlsx fill that names no pattern (<patternFill/>, as openpyxl writes it) is no fill.
            End Try
            If fill = SS.FillPattern.SolidForeground Then
                Dim rgb As Byte() = Nothing
                Dim xc As SS.ExtendedColor = TryCast(cs.FillForegroundColorColor, SS.ExtendedColor)
                If xc IsNot Nothing Then
                    rgb = xc.RGB
                ElseIf TypeOf cs.FillForegroundColorColor Is NPOI.HSSF.Util.HSSFColor Then
                    rgb = DirectCast(cs.FillForegroundColorColor, NPOI.HSSF.Util.HSSFColor).RGB
                End If
                If rgb IsNot Nothing AndAlso rgb.Length >= 3 Then target.BackColor = Color.FromArgb(rgb(0), rgb(1), rgb(2))
            End If
        End Sub

        Private Function Side(ByVal b As SS.BorderStyle) As FarPoint.Win.ComplexBorderSide
            Select Case b
                Case SS.BorderStyle.None : Return Nothing
                Case SS.BorderStyle.Medium, SS.BorderStyle.MediumDashed, SS.BorderStyle.MediumDashDot, SS.BorderStyle.MediumDashDotDot, SS.BorderStyle.Double
                    Return New FarPoint.Win.ComplexBorderSide(Color.Black, 2, If(b = SS.BorderStyle.Medium OrElse b = SS.BorderStyle.Double, DashStyle.Solid, DashStyle.Dash))
                Case SS.BorderStyle.Thick : Return New FarPoint.Win.ComplexBorderSide(Color.Black, 3, DashStyle.Solid)
                Case SS.BorderStyle.Dashed, SS.BorderStyle.DashDot, SS.BorderStyle.DashDotDot, SS.BorderStyle.SlantedDashDot
                    Return New FarPoint.Win.ComplexBorderSide(Color.Black, 1, DashStyle.Dash)
                Case SS.BorderStyle.Dotted, SS.BorderStyle.Hair : Return New FarPoint.Win.ComplexBorderSide(Color.Black, 1, DashStyle.Dot)
            End Select
            Return New FarPoint.Win.ComplexBorderSide(Color.Black, 1, DashStyle.Solid)
        End Function

        ''' <summary>
        ''' Only values, spans, row heights, column widths and hidden columns are written; fonts,
        ''' alignment, borders and fills are not exported, whereas FarPoint's SaveExcel keeps cell
        ''' formatting.
        ''' </summary>
        Friend Sub Write(ByVal wb As SS.IWorkbook, ByVal ws As SS.ISheet, ByVal sv As SheetView, ByVal headers As Model.IncludeHeaders)
            ' Column header rows go first when a column has a caption of its own.
            Dim top As Integer = 0
            If headers = Model.IncludeHeaders.ColumnHeadersCustomOnly AndAlso HasCaptions(sv) Then
                top = sv.ColumnHeaderRowAxis.Count
                For hr As Integer = 0 To top - 1
                    Dim row As SS.IRow = ws.CreateRow(hr)
                    For c As Integer = 0 To sv.ColumnCount - 1
                        Dim text As String = If(IsCaption(sv, hr, c), sv.ColumnHeaderText(hr, c), "")
                        If text <> "" Then row.CreateCell(c).SetCellValue(text)
                    Next
                Next
            End If
            Dim dateStyle As SS.ICellStyle = Nothing
            For r As Integer = 0 To Math.Min(sv.RowCount, sv.RowAxis.StoredCount) - 1
                Dim it As AxisItem = sv.RowAxis.Item(r)
                If it Is Nothing Then Continue For
                Dim row As SS.IRow = Nothing
                If it.Size >= 0 OrElse Not it.Visible Then
                    row = ws.CreateRow(top + r)
                    row.HeightInPoints = CSng(If(it.Visible, sv.RowAxis.Size(r), 0) * 72 / 96)
                End If
                If it.Cells Is Nothing Then Continue For
                For Each kv As KeyValuePair(Of Integer, CellData) In it.Cells
                    Dim v As Object = kv.Value.Value
                    If kv.Key >= sv.ColumnCount OrElse v Is Nothing OrElse TypeOf v Is DBNull OrElse TypeOf v Is Image Then Continue For
                    If row Is Nothing Then row = If(ws.GetRow(top + r), ws.CreateRow(top + r))
                    Dim cell As SS.ICell = row.CreateCell(kv.Key)
                    Select Case Type.GetTypeCode(v.GetType())
                        Case TypeCode.Boolean
                            cell.SetCellValue(CBool(v))
                        Case TypeCode.DateTime
                            If dateStyle Is Nothing Then
                                dateStyle = wb.CreateCellStyle()
                                dateStyle.DataFormat = wb.CreateDataFormat().GetFormat("yyyy-mm-dd")
                            End If
                            cell.SetCellValue(CDate(v))
                            cell.CellStyle = dateStyle
                        Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                             TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                            cell.SetCellValue(Convert.ToDouble(v))
                        Case Else
                            cell.SetCellValue(CStr(v))
                    End Select
                Next
            Next
            For Each s As Model.CellRange In sv.Spans
                ws.AddMergedRegion(New CellRangeAddress(top + s.Row, top + s.Row + s.RowCount - 1, s.Column, s.Column + s.ColumnCount - 1))
            Next
            For c As Integer = 0 To sv.ColumnCount - 1
                ' Excel counts widths in 1/256 of a character of 7 pixels, plus 5 pixels of padding.
                ws.SetColumnWidth(c, CInt(Math.Max(0, Math.Min(255 * 256, (sv.ColAxis.Size(c) - 5) / 7 * 256))))
                If Not sv.ColAxis.Visible(c) Then ws.SetColumnHidden(c, True)
            Next
        End Sub

        ''' <summary>A header cell given a value, or the last header row of a column given a label.</summary>
        Private Function IsCaption(ByVal sv As SheetView, ByVal headerRow As Integer, ByVal column As Integer) As Boolean
            Dim d As CellData = sv.ColumnHeader.Area.GetCell(headerRow, column)
            If d IsNot Nothing AndAlso d.Value IsNot Nothing Then Return True
            Dim it As AxisItem = sv.ColAxis.Item(column)
            Return headerRow = sv.ColumnHeaderRowAxis.Count - 1 AndAlso it IsNot Nothing AndAlso it.Label IsNot Nothing
        End Function

        Private Function HasCaptions(ByVal sv As SheetView) As Boolean
            For hr As Integer = 0 To sv.ColumnHeaderRowAxis.Count - 1
                For c As Integer = 0 To sv.ColumnCount - 1
                    If IsCaption(sv, hr, c) Then Return True
                Next
            Next
            Return False
        End Function
    End Module

End Namespace
