Imports NPOI.HSSF.UserModel

''' <summary>
''' The 변환 export of the B_PFP1 screens (modExcel.ExportExcel): the searched sheet goes to an .xls file under the
''' screen's title, numbers as numbers, texts as shown, spans as merged cells.
''' </summary>
Public Class OwnClassesTests
    <Fact>
    Public Sub ConvertWritesTheSheetUnderItsTitleToAnExcelFile()
        Dim F = DirectCast(Open("P_TEST_REPORT", "1^OWN-NONE"), Peace.B_PFP1)
        Dim S As FarPoint.Win.Spread.SheetView = Nothing
        Dim Rows, Cols As Integer
        Try
            OnUi(Sub()
                     S = DirectCast(F.objPRT, FarPoint.Win.Spread.FpSpread).ActiveSheet
                     Rows = S.NonEmptyRowCount
                     S.RowCount = Rows + 1
                     S.Cells(Rows, 0).Value = 1234.5
                     S.Cells(Rows, 1).Value = "끝"
                     S.AddSpanCell(Rows, 1, 1, 2)
                     Rows += 1
                     Cols = S.NonEmptyColumnCount
                     Messages.Clear()
                     F.tsbSub1.PerformButtonClick()
                 End Sub)
            Dim Saved = Messages.Last(Function(m) m.StartsWith("E_MSG: 저장되었습니다."))
            Dim File = Saved.Substring(Saved.IndexOf(vbLf) + 1).Trim()
            Dim W As HSSFWorkbook
            Using FS As New IO.FileStream(File, IO.FileMode.Open)
                W = New HSSFWorkbook(FS)
            End Using
            IO.File.Delete(File)
            Dim X = W.GetSheetAt(0)
            Dim Title = F.Text.Replace("[", " ").Replace("]", "").Replace("/", " ").Replace("_", "").Trim()
            Assert.Equal(Title, X.GetRow(0).GetCell(0).StringCellValue)
            Dim Merged = Enumerable.Range(0, X.NumMergedRegions).Select(Function(i) X.GetMergedRegion(i).FormatAsString()).ToList()
            Assert.Contains("A1:" & Chr(64 + Cols) & "1", Merged)
            Assert.Equal(1234.5, X.GetRow(Rows + 1).GetCell(0).NumericCellValue)
            Assert.Equal("끝", X.GetRow(Rows + 1).GetCell(1).StringCellValue)
            Assert.Contains("B" & (Rows + 2) & ":C" & (Rows + 2), Merged)
            ' every other cell as the grid shows it
            OnUi(Sub()
                     For R = 0 To Rows - 2
                         For C = 0 To Cols - 1
                             Dim Cell = X.GetRow(R + 2)?.GetCell(C)
                             If Cell IsNot Nothing AndAlso Cell.CellType = NPOI.SS.UserModel.CellType.Numeric Then
                                 Assert.Equal(CDbl(S.GetValue(R, C)), Cell.NumericCellValue)
                             Else
                                 Assert.Equal(S.Cells(R, C).Text.Trim(), If(Cell Is Nothing, "", Cell.StringCellValue.Trim()))
                             End If
                         Next
                     Next
                 End Sub)
        Finally
            Close(F)
        End Try
    End Sub
End Class
