Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

''' <summary>
''' The grid stand-in's model rules the screens rely on: spans and merges, growing a report from its
''' template row, selection and clip text, the used extent, number formatting and template files.
''' </summary>
Public Class FarPointModelTests

    Private Shared Function NewSheet(ByVal rows As Integer, ByVal cols As Integer) As SheetView
        Dim s As New SheetView()
        s.RowCount = rows
        s.ColumnCount = cols
        Return s
    End Function

    <Fact>
    Public Sub SpansMoveWithRowsAndColumnsMergeEqualCells()
        Dim s = NewSheet(10, 6)
        s.AddSpanCell(2, 1, 2, 3)
        s.AddRows(1, 2)                 ' above the span: it moves down
        Assert.Equal(4, s.GetSpanCell(5, 3).Row)
        s.AddRows(5, 1)                 ' inside the span: it grows
        Assert.Equal(3, s.GetSpanCell(4, 1).RowCount)
        s.RemoveRows(4, 2)              ' two of its three rows go
        Assert.Equal(1, s.GetSpanCell(4, 2).RowCount)
        s.AddSpanCell(4, 2, 1, 2)       ' a span inside it is refused, and so is one across its edge
        s.AddSpanCell(3, 3, 2, 2)
        Assert.Equal(3, s.GetSpanCell(4, 2).ColumnCount)
        Assert.Null(s.GetSpanCell(3, 3))
        s.AddSpanCell(4, 0, 2, 5)       ' one that covers it whole takes its place
        Assert.Equal(5, s.GetSpanCell(4, 3).ColumnCount)

        For Each r In {0, 1, 2, 3}
            s.SetValue(r, 0, If(r < 3, "A", "B"))
            s.SetValue(r, 1, "x")
        Next
        s.SetColumnMerge(0, MergePolicy.Always)
        s.SetColumnMerge(1, MergePolicy.Restricted)
        Assert.Equal(3, s.GetSpanAt(1, 0).RowCount)        ' A A A
        Assert.Equal(3, s.GetSpanAt(0, 1).RowCount)        ' x x x inside the A block only
        Assert.Null(s.GetSpanAt(3, 1))                      ' the x of row 3 stands alone under B
    End Sub

    <Fact>
    Public Sub ReportGrowsFromItsTemplateRow()
        ' Template: caption in row 0, formatted data row 2 (pROW) with a sample value, leftovers below.
        Dim pROW = 2
        Dim s = NewSheet(6, 4)
        s.SetValue(0, 0, "제목")
        s.Cells(pROW, 0, pROW, 3).BackColor = Color.Yellow
        s.Cells(pROW, 3).CellType = New NumberCellType With {.DecimalPlaces = 1}
        s.AddSpanCell(pROW, 1, 1, 2)
        s.SetValue(pROW, 0, "sample")
        s.SetValue(4, 0, "old")
        s.AddSpanCell(4, 0, 1, 3)

        ' As the report screens do: keep the template row's formatting, drop everything below it,
        ' then write the first record into it and copy it for each further record.
        s.ClearRange(pROW, 0, 1, s.ColumnCount, True)
        s.ClearRange(pROW + 1, 0, s.RowCount, s.ColumnCount, False)
        s.RowCount = pROW + 1
        Dim data = {New Object() {"a", 1.26}, New Object() {"b", 2.0}, New Object() {"c", 3.5}}
        Dim row = pROW
        For Each rec In data
            If row > pROW Then
                s.AddRows(row, 1)
                s.SetRowHeight(row, 30)
                s.CopyRange(pROW, 0, row, 0, 1, s.ColumnCount, False)
                s.ClearRange(row, 0, 1, s.ColumnCount, True)
            End If
            Assert.Null(s.GetValue(row, 0))
            s.SetValue(row, 0, rec(0))
            s.SetValue(row, 3, rec(1))
            row += 1
        Next

        Assert.Equal(5, s.RowCount)
        Assert.Equal(5, s.NonEmptyRowCount)
        Assert.Equal("제목", s.Cells(0, 0).Text)
        Assert.Equal("c", s.Cells(4, 0).Text)
        Assert.Equal("3.5", s.Cells(4, 3).Text)
        Assert.Equal("1.3", s.Cells(2, 3).Text)            ' 1.26 rounded to one decimal
        Assert.Equal(Color.Yellow, s.Cells(4, 2).BackColor)
        Assert.Equal(2, s.GetSpanCell(3, 2).ColumnCount)    ' the template row's span came along
        Assert.Null(s.GetSpanCell(4, 0))                    ' the leftover span was cleared
        Assert.Equal(30.0F, s.Rows(4).Height)
    End Sub

    <Fact>
    Public Sub SelectionAndClipCoverTheRange()
        Dim s = NewSheet(5, 5)
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() s.GetSelection(0))
        s.SetValue(1, 1, "a") : s.SetValue(1, 2, 2.5) : s.SetValue(2, 2, "c")
        s.Selection.SetSelection(2, 2, 1, 1)       ' dragged up-left from (2,2) to (1,1)
        Dim cr = s.GetSelection(0)
        Assert.Equal({1, 1, 2, 2}, {cr.Row, cr.Column, cr.RowCount, cr.ColumnCount})
        Assert.Equal(2, s.Models.Selection.AnchorRow)
        Assert.Equal(1, s.Models.Selection.LeadColumn)
        Assert.Equal("a" & vbTab & "2.5" & vbCrLf & vbTab & "c" & vbCrLf, s.GetClip(cr.Row, cr.Column, cr.RowCount, cr.ColumnCount))
    End Sub

    <Fact>
    Public Sub NonEmptyCountsFollowTheLastValue()
        Dim s = NewSheet(30, 20)
        Assert.Equal(0, s.NonEmptyRowCount)
        s.SetValue(24, 3, "x")
        s.SetValue(2, 9, 0)
        s.SetValue(28, 15, "")                      ' an empty text is no value
        s.Cells(29, 19).BackColor = Color.Red       ' nor is formatting
        Assert.Equal(25, s.NonEmptyRowCount)
        Assert.Equal(10, s.NonEmptyColumnCount)
    End Sub

    <Fact>
    Public Sub CellTypesFormatAndParseText()
        Dim s = NewSheet(3, 3)
        Dim n As New NumberCellType With {.DecimalPlaces = 2}
        s.Cells(0, 0).CellType = n
        s.SetValue(0, 0, 1234.5D)
        Assert.Equal("1234.50", s.Cells(0, 0).Text)
        n.ShowSeparator = True
        Assert.Equal("1,234.50", s.Cells(0, 0).Text)
        s.Cells(0, 0).Text = "-7.126"
        Assert.Equal(-7.126, s.GetValue(0, 0))
        Assert.Equal("-7.13", s.Cells(0, 0).Text)
        s.SetValue(0, 1, 12.5D)
        Assert.Equal("12.5", s.Cells(0, 1).Text)        ' general format

        ' A combo column keeps the item's code as the value and shows its text.
        Dim cb As New ComboBoxCellType With {.Items = {"One", "Two"}, .ItemData = {"10", "11"}, .EditorValue = EditorValue.ItemData}
        s.Columns(2).CellType = cb
        s.Cells(0, 2, 2, 2).Text = "Two"
        Assert.Equal("11", s.GetValue(2, 2))
        Assert.Equal("Two", s.Cells(1, 2).Text)
    End Sub

    <Fact>
    Public Sub SaveThenOpenGivesBackTheSheet()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "fpmodel" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim file = IO.Path.Combine(dir, "T.xml")
        Harness.OnUi(Sub()
                         Dim a As New FpSpread()
                         a.Reset()
                         Dim s = a.ActiveSheet
                         s.RowCount = 12 : s.ColumnCount = 5
                         s.SetValue(0, 0, "제목") : s.SetValue(1, 1, 3.25) : s.SetValue(1, 2, 7) : s.SetValue(1, 3, True)
                         s.Cells(0, 0).Font = New Font("굴림", 16, FontStyle.Bold Or FontStyle.Underline)
                         s.Cells(0, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                         s.Cells(1, 1).ForeColor = Color.Red
                         s.Cells(1, 1).CellType = New NumberCellType With {.DecimalPlaces = 3}
                         s.AddSpanCell(0, 0, 1, 5)
                         s.SetRowHeight(0, 40) : s.SetColumnWidth(4, 120)
                         Dim pi As New PrintInfo With {.Orientation = PrintOrientation.Landscape, .Centering = Centering.Horizontal, .RepeatRowEnd = 3, .ZoomFactor = 0.8F}
                         pi.Margin.Top = 75
                         s.PrintInfo = pi
                         Assert.True(a.Save(file, False))

                         Dim b As New FpSpread()
                         b.Reset()
                         Assert.True(b.Open(file))
                         Dim t = b.ActiveSheet
                         Assert.Equal({12, 5}, {t.RowCount, t.ColumnCount})
                         Assert.Equal("제목", t.GetValue(0, 0))
                         Assert.Equal(3.25, t.GetValue(1, 1))
                         Assert.Equal(7, t.GetValue(1, 2))
                         Assert.Equal(True, t.GetValue(1, 3))
                         Assert.Equal("3.250", t.Cells(1, 1).Text)
                         Assert.Equal(16.0F, t.Cells(0, 0).Font.Size)
                         Assert.Equal(FontStyle.Bold Or FontStyle.Underline, t.Cells(0, 0).Font.Style)
                         Assert.Equal(CellHorizontalAlignment.Center, t.Cells(0, 0).HorizontalAlignment)
                         Assert.Equal(Color.Red.ToArgb(), t.Cells(1, 1).ForeColor.ToArgb())
                         Assert.Equal(5, t.GetSpanCell(0, 3).ColumnCount)
                         Assert.Equal(40.0F, t.Rows(0).Height)
                         Assert.Equal(120.0F, t.Columns(4).Width)
                         Assert.Equal(PrintOrientation.Landscape, t.PrintInfo.Orientation)
                         Assert.Equal(Centering.Horizontal, t.PrintInfo.Centering)
                         Assert.Equal(3, t.PrintInfo.RepeatRowEnd)
                         Assert.Equal(75, t.PrintInfo.Margin.Top)
                         Assert.Equal(0.8F, t.PrintInfo.ZoomFactor)

                         ' A missing or broken file throws and leaves the sheet as it was.
                         Assert.Throws(Of IO.FileNotFoundException)(Function() b.Open(IO.Path.Combine(dir, "none.xml")))
                         IO.File.WriteAllText(IO.Path.Combine(dir, "bad.xml"), "<FpSpread><Sheet RowCount=""x""/></FpSpread>")
                         Assert.ThrowsAny(Of Exception)(Function() b.Open(IO.Path.Combine(dir, "bad.xml")))
                         Assert.Equal("제목", b.ActiveSheet.GetValue(0, 0))
                     End Sub)
        IO.Directory.Delete(dir, True)
    End Sub

End Class
