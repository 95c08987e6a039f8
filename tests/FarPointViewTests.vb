Imports System.Drawing.Printing
Imports FarPoint.Win.Spread
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

''' <summary>
''' The grid stand-in's Excel files and printing: a workbook read into sheets, a sheet written to .xls, and
''' a tall sheet printed on as many pages as its rows need, or on the active cell's page alone. (P_REPORT's
''' import, cell clicks and reopening are in ReportDesignerTests.)
''' </summary>
Public Class FarPointViewTests

    ''' <summary>
    ''' Each call gives a new path in the temp folder, made unique by a GUID in "N" form (hex digits
    ''' without dashes), so runs and tests do not share a file; Ext must include its leading dot.
    ''' </summary>
    Private Shared Function TempFile(ByVal Ext As String) As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), "peace-view-" & Guid.NewGuid().ToString("N") & Ext)
    End Function

    <Fact>
    Public Sub OpenExcelTakesValuesMergesWidthsAndSheetNames()
        Dim Path = TempFile(".xls")
        Dim Wb As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim Ws = Wb.CreateSheet("양식")
        Ws.CreateRow(0).CreateCell(0).SetCellValue("편직 일보")
        ' CellRangeAddress takes first row, last row, first column and last column, all inclusive,
        ' so this merge is rows 0-1 by columns 0-3, which the test expects back as a span at (0,0)
        ' of 2 rows by 4 columns.
        Ws.AddMergedRegion(New CellRangeAddress(0, 1, 0, 3))
        Dim Row = Ws.CreateRow(2)
        Row.CreateCell(0).SetCellValue("1호기")
        Row.CreateCell(3).SetCellValue(12.5)
        ' NPOI column widths are in 1/256 of a character, so this is twenty characters; the load
        ' is only expected to land between 140 and 150 pixels, not on an exact figure.
        Ws.SetColumnWidth(1, 20 * 256)
        Ws.SetColumnHidden(2, True)
        ' A second worksheet with one value at row 4, column 1 checks that each worksheet becomes
        ' its own SheetView and keeps its name.
        Wb.CreateSheet("둘째").CreateRow(4).CreateCell(1).SetCellValue("B5")
        Using Fs As New IO.FileStream(Path, IO.FileMode.Create)
            Wb.Write(Fs)
        End Using
        Try
            OnUi(Sub()
                     Using V As New FpSpread()
                         ' The spread starts with one empty sheet, and the test later reads
                         ' Sheets(1), so OpenExcel must add sheets as the workbook needs them.
                         V.Sheets.AddRange({New SheetView()})
                         Assert.True(V.OpenExcel(Path))
                         Dim S = V.Sheets(0)
                         Assert.Equal({"양식", "둘째"}, {S.SheetName, V.Sheets(1).SheetName})
                         Assert.Equal({"편직 일보", "1호기", "B5"}, {S.GetValue(0, 0), S.GetValue(2, 0), V.Sheets(1).GetValue(4, 1)})
                         Assert.Equal(12.5, S.GetValue(2, 3))
                         ' (1,2) is inside the merge rather than at its corner, so the span must
                         ' be found from any cell it covers.
                         Dim Span = S.GetSpanCell(1, 2)
                         Assert.Equal({0, 0, 2, 4}, {Span.Row, Span.Column, Span.RowCount, Span.ColumnCount})
                         Assert.InRange(S.Columns(1).Width, 140.0F, 150.0F)
                         Assert.False(S.Columns(2).Visible)
                         ' Row 2 is the last one written and column 3 the last one used, so the
                         ' sheet is sized to 3 rows by 4 columns.
                         Assert.Equal({3, 4}, {S.RowCount, S.ColumnCount})
                     End Using
                 End Sub)
        Finally
            ' The Finally removes the file even when an assertion fails, because OnUi rethrows the
            ' failure on this thread.
            IO.File.Delete(Path)
        End Try
    End Sub

    <Fact>
    Public Sub OpenExcelTakesAnXlsxWhoseFillNamesNoPattern()
        ' Common tools write <patternFill/> with no pattern type: such a fill is no fill. Some leave out
        ' <sheetFormatPr>: the rows keep a height.
        Dim Path = TempFile(".xlsx")
        Dim Wb As New NPOI.XSSF.UserModel.XSSFWorkbook()
        Dim Ws = Wb.CreateSheet("양식")
        Ws.CreateRow(0).CreateCell(0).SetCellValue("편직 일보")
        Ws.AddMergedRegion(New CellRangeAddress(0, 0, 0, 2))
        Ws.CreateRow(1).CreateCell(1).SetCellValue(12.5)
        ' With no pattern type on the style table's first fill, the file holds a bare
        ' <patternFill/>.
        Wb.GetStylesSource().GetFillAt(0).GetCTFill().GetPatternFill().patternType = Nothing
        ' Removing sheetFormatPr leaves the sheet XML with no default row height.
        DirectCast(Ws, NPOI.XSSF.UserModel.XSSFSheet).GetCTWorksheet().sheetFormatPr = Nothing
        Using Fs As New IO.FileStream(Path, IO.FileMode.Create)
            Wb.Write(Fs)
        End Using
        Try
            OnUi(Sub()
                     Using V As New FpSpread()
                         V.Sheets.AddRange({New SheetView()})
                         Assert.True(V.OpenExcel(Path))
                         Dim S = V.Sheets(0)
                         Assert.Equal({"편직 일보", 12.5}, {S.GetValue(0, 0), S.GetValue(1, 1)})
                         ' The merge covers columns 0-2 of row 0, so the cell at column 1 finds a
                         ' span 3 columns wide.
                         Assert.Equal(3, S.GetSpanCell(0, 1).ColumnCount)
                         Assert.Equal(20.0F, S.Rows(1).Height)
                     End Using
                 End Sub)
        Finally
            IO.File.Delete(Path)
        End Try
    End Sub

    <Fact>
    Public Sub SaveExcelWritesValuesSpansAndCustomHeaders()
        Dim Path = TempFile(".xls")
        Try
            OnUi(Sub()
                     Dim S As New SheetView With {.RowCount = 5, .ColumnCount = 3, .SheetName = "목록"}
                     S.Columns(0).Label = "품명"
                     S.SetValue(0, 0, "싱글")
                     S.SetValue(0, 2, 450.0)
                     S.SetValue(2, 1, "합계")
                     S.AddSpanCell(2, 1, 1, 2)
                     Using V As New FpSpread()
                         V.Sheets.AddRange({S})
                         ' Only column 0 has a custom Label, and with ColumnHeadersCustomOnly the
                         ' header goes into Excel row 0, so every sheet row lands one row lower:
                         ' sheet row 0 becomes Excel row 1, and the span at row 2 becomes row 3.
                         Assert.True(V.SaveExcel(Path, Model.IncludeHeaders.ColumnHeadersCustomOnly))
                     End Using
                 End Sub)
            ' The file is read back on the test thread after OnUi has returned, with
            ' WorkbookFactory choosing the reader from the file's contents.
            Using Fs As New IO.FileStream(Path, IO.FileMode.Open, IO.FileAccess.Read)
                Dim Ws = WorkbookFactory.Create(Fs).GetSheet("목록")
                Assert.Equal("품명", Ws.GetRow(0).GetCell(0).StringCellValue)
                Assert.Equal("싱글", Ws.GetRow(1).GetCell(0).StringCellValue)
                Assert.Equal(450.0, Ws.GetRow(1).GetCell(2).NumericCellValue)
                Assert.Equal("합계", Ws.GetRow(3).GetCell(1).StringCellValue)
                ' Row 3, columns 1-2 is B4:C4 in the A1 notation that FormatAsString gives.
                Assert.Equal("B4:C4", Ws.GetMergedRegion(0).FormatAsString())
            End Using
        Finally
            IO.File.Delete(Path)
        End Try
    End Sub

    <Fact>
    Public Sub TallSheetPrintsOnAsManyPagesAsItsRowsNeedWithRepeatedRows()
        ' 20-pixel rows on the default printer's paper, no margins: as many rows a page as fit its height.
        Dim Paper = New PrinterSettings().DefaultPageSettings.PaperSize
        ' PaperSize is in hundredths of an inch, and 0.96 turns that into pixels at 96 per inch;
        ' the longer side is the portrait height. For example, 1100 gives 1056 pixels, so 52 rows
        ' of 20 fit.
        Dim PerPage = CInt(Math.Max(Paper.Width, Paper.Height) * 0.96) \ 20
        ' Four full pages less one row: with no repeat this fills 4 pages. With rows 0-1 repeated,
        ' each page after the first holds PerPage-2 rows, so four pages hold only 4*PerPage-6 rows
        ' and a fifth is needed (52 a page gives 207 rows against 202).
        Dim Rows = PerPage * 4 - 1
        Dim Pages As Integer() = {0, 0}
        OnUi(Sub()
                 Dim S As New SheetView With {.RowCount = Rows, .ColumnCount = 2}
                 ' Row -1 here sets every row to 20 pixels, the height PerPage assumes.
                 S.SetRowHeight(-1, 20)
                 For R = 0 To Rows - 1
                     S.SetValue(R, 0, R)
                 Next
                 Using V As New FpSpread()
                     V.Sheets.AddRange({S})
                     For K = 0 To 1
                         ' The second time rows 0-1 repeat on every page after the first, leaving less room.
                         S.PrintInfo = New PrintInfo With {.Orientation = FarPoint.Win.Spread.PrintOrientation.Portrait, .RepeatRowEnd = If(K = 0, -1, 1)}
                         ' A new PreviewPrintController each pass draws the pages to images, so
                         ' GetPreviewPageInfo has one entry per page and its Length is that pass's
                         ' page count.
                         Dim Counter As New PreviewPrintController()
                         V.PagePrintController = Counter
                         V.PrintSheet(0)
                         Pages(K) = Counter.GetPreviewPageInfo().Length
                     Next
                 End Using
             End Sub)
        Assert.Equal({4, 5}, Pages)
    End Sub

    <Fact>
    Public Sub CurrentPagePrintsOnlyThePageOfTheActiveCell()
        ' 12 columns of 100 pixels make two pages across, rows 0-1 repeat, three pages down: the active
        ' cell on the second page down, second across, is the fourth page of the whole sheet.
        Dim Paper = New PrinterSettings().DefaultPageSettings.PaperSize
        Dim PerPage = CInt(Math.Max(Paper.Width, Paper.Height) * 0.96) \ 20
        Dim Printed As New List(Of PreviewPageInfo())
        OnUi(Sub()
                 ' Page 1 holds PerPage rows and each page after it holds PerPage-2, so three
                 ' pages down hold 3*PerPage-4 rows, which is enough for 3*PerPage-10 but two
                 ' pages are not.
                 Dim S As New SheetView With {.RowCount = PerPage * 3 - 10, .ColumnCount = 12}
                 S.SetRowHeight(-1, 20)
                 For C = 0 To 11
                     S.Columns(C).Width = 100
                     For R = 0 To S.RowCount - 1
                         S.SetValue(R, C, R * 100 + C)
                     Next
                 Next
                 ' Row PerPage+5 is past page 1's rows 0 to PerPage-1 and before the end of page 2
                 ' at 2*PerPage-3, and column 10 falls on the second page across.
                 S.SetActiveCell(PerPage + 5, 10)
                 Using V As New FpSpread()
                     V.Sheets.AddRange({S})
                     For Each Kind In {PrintType.All, PrintType.CurrentPage}
                         S.PrintInfo = New PrintInfo With {.Orientation = FarPoint.Win.Spread.PrintOrientation.Portrait, .RepeatRowEnd = 1, .PrintType = Kind}
                         Dim Counter As New PreviewPrintController()
                         V.PagePrintController = Counter
                         V.PrintSheet(0)
                         Printed.Add(Counter.GetPreviewPageInfo())
                     Next
                 End Using
             End Sub)
        ' Two pages across times three down gives 6 pages for PrintType.All; CurrentPage gives
        ' one.
        Assert.Equal({6, 1}, {Printed(0).Length, Printed(1).Length})
        ' Encoding a page image to PNG bytes lets Assert.Equal compare two pages byte for byte.
        Dim Png = Function(P As PreviewPageInfo)
                      Using Ms As New IO.MemoryStream()
                          P.Image.Save(Ms, System.Drawing.Imaging.ImageFormat.Png)
                          Return Ms.ToArray()
                      End Using
                  End Function
        ' Index 3 is the fourth page of the full print; matching it shows CurrentPage printed that
        ' same page, repeated rows included.
        Assert.Equal(Png(Printed(0)(3)), Png(Printed(1)(0)))
    End Sub
End Class
