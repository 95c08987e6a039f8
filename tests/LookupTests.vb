Imports System.Reflection
Imports FarPoint.Win.Spread

''' <summary>
''' The lookups H_CUSTOMER, H_FABRIC and H_STYLE, started as the start starts them (a new C_Pipe): a search word
''' and a letter of the index narrow the list, and the choice comes back through the pipe.
''' </summary>
Public Class LookupTests
    Private Function Grid(ByVal F As Form, ByVal Name As String) As SpreadP1
        ' The grids on these lookups are SpreadP1, so the cast fails for any other control with
        ' that name.
        Return DirectCast(F.Controls.Find(Name, True)(0), SpreadP1)
    End Function

    Private Sub Mouse(ByVal G As FpSpread, ByVal Method As String, ByVal Row As Integer, ByVal Col As Integer)
        ' Aims 3 px inside the cell. A negative row takes row 0's bounds and moves 6 px up, into
        ' the column header.
        Dim R = G.CellBounds(Row, Col)
        If Row < 0 Then R = G.CellBounds(0, Col) : R.Y -= 6
        ' Calls the protected mouse handler by reflection, as if the user clicked. The click count
        ' is 2 on every call.
        GetType(Control).GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(G, {New MouseEventArgs(MouseButtons.Left, 2, R.X + 3, R.Y + 3, 0)})
    End Sub

    ''' <summary>Types a word into the search box and presses 검색.</summary>
    Private Sub Search(ByVal F As Form, ByVal Word As String)
        OnUi(Sub()
                 ' Setting Data and then clicking follows the same path as typing and pressing the
                 ' button.
                 DirectCast(F.Controls.Find("objSearch", True)(0), TextSelect).Data = Word
                 DirectCast(F.Controls.Find("btnSearch", True)(0), Button).PerformClick()
             End Sub)
    End Sub

    ''' <summary>Clicks a letter of the index (row 1 가 ... 14 하, 15 A ...).</summary>
    Private Sub Letter(ByVal F As Form, ByVal Row As Integer)
        OnUi(Sub()
                 ' A press followed by a release on the index grid's first column counts as one
                 ' letter click.
                 Mouse(Grid(F, "vS2"), "OnMouseDown", Row, 0)
                 Mouse(Grid(F, "vS2"), "OnMouseUp", Row, 0)
             End Sub)
    End Sub

    Private Function Column(ByVal F As Form, ByVal Col As Integer) As String()
        Dim V As String() = Nothing
        OnUi(Sub()
                 Dim S = Grid(F, "vS1").ActiveSheet
                 ' Reads every row of the result grid, so a comparison on the array also checks
                 ' the row count.
                 V = Enumerable.Range(0, S.RowCount).Select(Function(r) S.Cells(r, Col).Text).ToArray()
             End Sub)
        Return V
    End Function

    <Fact>
    Public Sub CustomerLookupNarrowsSortsByCodeAndReturnsCodeAndName()
        Exec("DELETE FROM PFK7101 WHERE K7101_GCODE IN ('970001', '970002', '970003')")
        Exec("INSERT INTO PFK7101 (K7101_GCODE, K7101_GNAME) VALUES ('970001', 'Zeta룩업'), ('970002', '나래룩업'), ('970003', '가람룩업')")
        Dim F = Open("H_CUSTOMER")
        Try
            ' The 선택/닫기 panel lies inside the dialog (the base form scales its sizes once).
            OnUi(Sub() Assert.InRange(F.Controls.Find("pnlBottom", True)(0).Bottom, 0, F.ClientSize.Height))
            Search(F, "룩업")
            ' Sorted by name, the Latin entry comes before the Hangul ones.
            Assert.Equal({"Zeta룩업", "가람룩업", "나래룩업"}, Column(F, 1))
            ' A double-click on the header of column 0 sorts the list by code.
            OnUi(Sub() Mouse(Grid(F, "vS1"), "OnMouseDoubleClick", -1, 0))
            Assert.Equal({"970001", "970002", "970003"}, Column(F, 0))
            ' Index row 2 is 나, which leaves only the name starting with it.
            Letter(F, 2)
            Assert.Equal({"나래룩업"}, Column(F, 1))
            Search(F, "없는룩업")
            Assert.Contains(Messages, Function(m) m.Contains("[조건]을 만족하는 [자료]가 없습니다."))
            Search(F, "룩업")
            ' After the new search, row 0 holds the 나 entry, so the letter chosen earlier still
            ' narrows the list. The double-click returns '[code] name'.
            OnUi(Sub() Mouse(Grid(F, "vS1"), "OnMouseDoubleClick", 0, 1))
            Assert.Equal("[970002] 나래룩업", Pipe.RetValue)
        Finally
            Close(F)
            Exec("DELETE FROM PFK7101 WHERE K7101_GCODE IN ('970001', '970002', '970003')")
        End Try
    End Sub

    <Fact>
    Public Sub FabricLookupNarrowsByLetterAndReturnsCodeAndName()
        Exec("DELETE FROM PFK7111 WHERE K7111_FCODE IN ('970011', '970012', '970013')")
        ' The row with a NULL weight is still listed.
        Exec("INSERT INTO PFK7111 (K7111_FCODE, K7111_FNAME, K7111_GRM) VALUES ('970011', 'Bird룩업', 180), ('970012', '면룩업', NULL), " &
             "('970013', '다이룩업', 220)")
        Dim F = Open("H_FABRIC")
        Try
            Search(F, "룩업")
            Assert.Equal({"Bird룩업", "다이룩업", "면룩업"}, Column(F, 1))
            Letter(F, 3)
            Assert.Equal({"다이룩업"}, Column(F, 1))
            ' btnBR1 returns the current row, which is the only one left after the letter.
            OnUi(Sub() DirectCast(F.Controls.Find("btnBR1", True)(0), Button).PerformClick())
            Assert.Equal("[970013] 다이룩업", Pipe.RetValue)
        Finally
            Close(F)
            Exec("DELETE FROM PFK7111 WHERE K7111_FCODE IN ('970011', '970012', '970013')")
        End Try
    End Sub

    ''' <summary>A lookup on the base B_HELP3 in single-select mode, counting its searches.</summary>
    Private Class SingleSelectLookup
        Inherits B_HELP3
        ''' <summary>
        ''' Counts calls to DATA_SEARCH01. The override returns True without reading any data.
        ''' </summary>
        Public Searches As Integer

        Public Overrides Function DATA_SEARCH01(ByVal Head_No As Integer) As Boolean
            Searches += 1
            Return True
        End Function
    End Class

    <Fact>
    Public Sub SingleSelectLookupSearchesOnTheSearchButton()
        Dim F As SingleSelectLookup = Nothing
        OnUi(Sub()
                 F = New SingleSelectLookup
                 F.Show()
                 F.btnSearch.PerformClick()
             End Sub)
        Try
            ' Showing the form plus one click gives exactly one search.
            Assert.Equal(1, F.Searches)
        Finally
            Close(F)
        End Try
    End Sub

    <Fact>
    Public Sub StyleLookupNarrowsByLetterAndReturnsTheStyleNumber()
        Exec("DELETE FROM MK_JSTYLE WHERE STYLE_NO IN ('CLK-1', 'CLK-2', 'DLK-3')")
        ' CLK-2 is inserted twice, yet the list shows it only once.
        Exec("INSERT INTO MK_JSTYLE (STYLE_NO) VALUES ('CLK-1'), ('CLK-2'), ('DLK-3'), ('CLK-2')")
        Dim F = Open("H_STYLE")
        Try
            Search(F, "LK-")
            Assert.Equal({"CLK-1", "CLK-2", "DLK-3"}, Column(F, 0))
            ' Index row 17 is C: rows 1 to 14 run 가 to 하, then 15 is A and 16 is B.
            Letter(F, 17)
            Assert.Equal({"CLK-1", "CLK-2"}, Column(F, 0))
            OnUi(Sub()
                     Grid(F, "vS1").ActiveSheet.SetActiveCell(1, 0)
                     ' Enter on the active cell returns the plain style number, without the
                     ' bracketed code the other lookups add.
                     GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Grid(F, "vS1"), {New KeyEventArgs(Keys.Enter)})
                 End Sub)
            Assert.Equal("CLK-2", Pipe.RetValue)
        Finally
            Close(F)
            Exec("DELETE FROM MK_JSTYLE WHERE STYLE_NO IN ('CLK-1', 'CLK-2', 'DLK-3')")
        End Try
    End Sub
End Class
