Imports System.Drawing.Imaging

''' <summary>
''' The print screens: drafting order (P_PRINT_JEDO_JISI and its twin P_PACKING_LIST), the mixing record
''' (P_PRINT_BULK_MIX_COLOR_DATA_BON_NEW), the shipping instruction (P_OUTPUT_DIRECTION) and the test reports
''' (P_TEST_REPORT 1 knitting, 2 dyeing, 3 printing), started as the menu program starts them, on rows the tests
''' insert; the design pictures come from a local folder that the setting NET_IMAGE_PATH points at.
''' </summary>
Public Class PrintScreensTests
    ''' <summary>
    ''' Finds "vS1" anywhere in the form's control tree and returns the sheet it currently shows.
    ''' </summary>
    Private Function Sheet(ByVal F As Form) As FarPoint.Win.Spread.SheetView
        Return DirectCast(F.Controls.Find("vS1", True)(0), FarPoint.Win.Spread.FpSpread).ActiveSheet
    End Function

    ''' <summary>
    ''' Trimmed displayed text of one cell, read inside OnUi.
    ''' </summary>
    Private Function Text(ByVal F As Form, ByVal R As Integer, ByVal C As Integer) As String
        Dim S = ""
        OnUi(Sub() S = Sheet(F).Cells(R, C).Text)
        Return S.Trim()
    End Function

    ''' <summary>
    ''' N cells of column C, starting at row R0.
    ''' </summary>
    Private Function Texts(ByVal F As Form, ByVal C As Integer, ByVal R0 As Integer, ByVal N As Integer) As String()
        Return Enumerable.Range(R0, N).Select(Function(r) Text(F, r, C)).ToArray()
    End Function

    ''' <summary>
    ''' Reads the cell's Value as an Image. A cell that holds no picture makes the cast or the Size
    ''' read throw, which fails the calling test.
    ''' </summary>
    Private Function Picture(ByVal F As Form, ByVal R As Integer, ByVal C As Integer) As Size
        Dim S As Size
        OnUi(Sub() S = DirectCast(Sheet(F).Cells(R, C).Value, Image).Size)
        Return S
    End Function

    ''' <summary>The only picture, of the given size, at NET_IMAGE_PATH\Folder\Name; the setting points at a local folder.</summary>
    Private Sub DesignPicture(ByVal Folder As String, ByVal Name As String, ByVal W As Integer, ByVal H As Integer)
        ' A fixed folder, emptied first, so that the named file is the only picture in it. The
        ' .jpeg test relies on this, since no .jpg may be left over.
        Dim Root = IO.Path.Combine(IO.Path.GetTempPath(), "peace-print-design")
        If IO.Directory.Exists(Root) Then IO.Directory.Delete(Root, True)
        IO.Directory.CreateDirectory(IO.Path.Combine(Root, Folder))
        Using B As New Bitmap(W, H)
            B.Save(IO.Path.Combine(Root, Folder, Name), ImageFormat.Jpeg)
        End Using
        ' The separator is appended so that folder and file names can follow the setting directly.
        Global.Peace.My.MySettings.Default("NET_IMAGE_PATH") = Root & IO.Path.DirectorySeparatorChar
    End Sub

    Private Sub DeleteRequest()
        Exec("DELETE FROM PFK5711 WHERE K5711_SAMPNO = '20301201-T01'")
        Exec("DELETE FROM PFK7164 WHERE K7164_SAMPNO = '20301201-T01'")
    End Sub

    Private Sub InsertRequest()
        ' Deleting first keeps a row left by an interrupted run from clashing with this insert.
        DeleteRequest()
        ' The sample number starts with the date that the screen shows as the receipt date.
        Exec("INSERT INTO PFK5711 (K5711_SAMPNO, K5711_GNAME, K5711_BUYER, K5711_SCRNO, K5711_JEDO_FINISHDATE, K5711_SP_YD, " &
             "K5711_SP_CUT, K5711_REMK, K5711_GJNAME) VALUES ('20301201-T01', '면', 'BUYER-T', 'SC-T1', '20301205', '1200', '5', " &
             "'견본 참조', '나염')")
        ' Three colour lines for one screen and image. The image name matches the picture files
        ' that the tests write.
        Exec("INSERT INTO PFK7164 VALUES ('20301201-T01', 1, 'RED', 12.5, 2, 'SC-T1', 'IMG-T'), " &
             "('20301201-T01', 2, 'BLUE', 8, 1, 'SC-T1', 'IMG-T'), ('20301201-T01', 3, 'GREEN', 3.25, 3, 'SC-T1', 'IMG-T')")
    End Sub

    ''' <summary>
    ''' Shared by the drafting order and the packing list, which must lay out the same request
    ''' identically.
    ''' </summary>
    Private Sub CheckRequest(ByVal F As Form)
        ' "20301201", taken from the sample number, is shown as 2030/12/01.
        Assert.Equal("영업접수일 :2030/12/01", Text(F, 2, 0))
        Assert.Equal("면", Text(F, 5, 2))
        Assert.Equal("BUYER-T", Text(F, 7, 2))
        ' K5711_JEDO_FINISHDATE 20301205 is shown with dots.
        Assert.Equal("2030.12.05", Text(F, 7, 7))
        ' K5711_SP_YD and K5711_SP_CUT are joined with fixed spacing and their units.
        Assert.Equal("1200  YDS                        5   CUT", Text(F, 10, 7))
        Assert.Equal("* 특이사항" & vbCrLf & vbCrLf & "견본 참조", Text(F, 27, 6))
        Assert.Equal("나염", Text(F, 33, 3))
        ' The fourth row is empty because only three lines exist.
        Assert.Equal({"RED", "BLUE", "GREEN", ""}, Texts(F, 1, 13, 4))
        ' Quantities are shown with two decimals: 12.5 becomes "12.50" and 8 becomes "8.00".
        Assert.Equal({"12.50", "8.00", "3.25"}, Texts(F, 3, 13, 3))
        Assert.Equal({"2", "1", "3"}, Texts(F, 4, 13, 3))
        ' The 37×23 picture written by DesignPicture appears at row 12, column 6.
        Assert.Equal(New Size(37, 23), Picture(F, 12, 6))
    End Sub

    <Fact>
    Public Sub DraftingOrderShowsHeaderColoursAndDesignPicture()
        InsertRequest()
        DesignPicture("SC-T1", "IMG-T.jpg", 37, 23)
        ' Date, sample number and screen number are given as three "^" fields.
        Dim F = Open("P_PRINT_JEDO_JISI", "20301201^20301201-T01^SC-T1")
        Try
            CheckRequest(F)
        Finally
            Close(F)
            ' Removes the request even when an assertion failed.
            DeleteRequest()
        End Try
    End Sub

    <Fact>
    Public Sub PackingListTakesTheJpegPictureWhenNoJpgExists()
        InsertRequest()
        DesignPicture("SC-T1", "IMG-T.jpeg", 37, 23)
        ' Only the sample number is filled. The first and third fields are empty.
        Dim F = Open("P_PACKING_LIST", "^20301201-T01^")
        Try
            CheckRequest(F)
        Finally
            Close(F)
            DeleteRequest()
        End Try
    End Sub

    <Fact>
    Public Sub MixingRecordListsColourLinesWithTotalsPerColour()
        ' Clearing first removes rows from an interrupted run.
        Exec("DELETE FROM PRT_MIX_HEAD WHERE MIX_ODNO = 'T301'")
        Exec("DELETE FROM PRT_MIX_LINE WHERE MIX_ODNO = 'T301'")
        Exec("INSERT INTO PRT_MIX_HEAD (MIX_ODNO, MIX_SEQ, MIX_CHASU, OBSEL, MIX_DATE, CONFIRM, GNAME, SALES_PERSON, STNO, " &
             "FNAME, DESIGN_NO) VALUES ('T301', '01', '3', '2', '2030-12-03', '2', 'BUYER-T', '박영업', 'ST-T', 'JERSEY', 'D-T1')")
        ' RED has two lines on screen 1 and BLUE one line on screen 2. Their RQTY1 differs from
        ' KG_1ST by +0.2, -0.5 and 0.
        Exec("INSERT INTO PRT_MIX_LINE (MIX_ODNO, MIX_SEQ, MIX_CHASU, CNAME, LINE_NO, SCREEN_NO, BKCL, JSNAME, QTY, PER_1ST, " &
             "KG_1ST, RQTY1) VALUES ('T301', '01', '3', 'RED', 1, 1, 255, 'RED PASTE', 2.5, 1.5, 3, 3.2), " &
             "('T301', '01', '3', 'RED', 2, 1, 255, 'BINDER', 10, 6, 12, 11.5), ('T301', '01', '3', 'BLUE', 1, 2, 16711680, 'BLUE PASTE', 0, 0.7, 1.4, 1.4)")
        ' The folder and the file name both follow DESIGN_NO.
        DesignPicture("D-T1", "D-T1.JPG", 41, 29)
        Dim F = Open("P_PRINT_BULK_MIX_COLOR_DATA_BON_NEW", "T301^01^3")
        Try
            ' MIX_ODNO, MIX_SEQ and MIX_CHASU concatenated: "T301" & "01" & "3".
            Assert.Equal("T301013", Text(F, 2, 0))
            Assert.Equal("나염 메인 샘플 (2차수정) 염.조제 투입 내역서", Text(F, 4, 5))
            Assert.Equal({"X", "O"}, {Text(F, 5, 1), Text(F, 5, 2)})
            ' GNAME and SALES_PERSON are joined by one space.
            Assert.Equal("BUYER-T 박영업", Text(F, 8, 0))
            Assert.Equal("D-T1", Text(F, 10, 5))
            Assert.Equal(New Size(41, 29), Picture(F, 7, 15))
            ' BLUE (one line, its total), RED (two lines, its total), then the screen order
            Assert.Equal({"BLUE PASTE", "합 계", "RED PASTE", "BINDER", "합 계"}, Texts(F, 5, 13, 5))
            ' QTY is shown as a percentage with three decimals: 2.5 becomes "2.500%". BLUE's QTY
            ' of 0 and both total rows stay empty.
            Assert.Equal({"", "", "2.500%", "10.000%", ""}, Texts(F, 7, 13, 5))
            ' KG_1ST values. RED's total is 3 + 12 = 15.000, and BLUE's one line is repeated as
            ' its total.
            Assert.Equal({"1.400", "1.400", "3.000", "12.000", "15.000"}, Texts(F, 9, 13, 5))
            ' RQTY1 − KG_1ST: 1.4 − 1.4 = 0, 3.2 − 3 = 0.2, 11.5 − 12 = −0.5, and RED's total is
            ' −0.3.
            Assert.Equal({"0.000", "0.000", "0.200", "-0.500", "-0.300"}, Texts(F, 13, 13, 5))
            ' 7.5 is RED's PER_1ST summed, 1.5 + 6. Row 18 lists the colours in SCREEN_NO order.
            Assert.Equal({"7.5", "1.RED  2.BLUE"}, {Text(F, 17, 8), Text(F, 18, 1)})
            ' The negative −0.300 total is drawn in red.
            OnUi(Sub() Assert.Equal(Color.Red, Sheet(F).Cells(17, 13).ForeColor))
        Finally
            Close(F)
            Exec("DELETE FROM PRT_MIX_HEAD WHERE MIX_ODNO = 'T301'")
            Exec("DELETE FROM PRT_MIX_LINE WHERE MIX_ODNO = 'T301'")
        End Try
    End Sub

    <Fact>
    Public Sub ShippingInstructionListsLinesAndTotalsOfDepartmentAndTeam()
        ' Removes lines of this date left by an earlier run.
        Exec("DELETE FROM DYE_OUT_DIRECTION WHERE OUT_DATE = '20301201'")
        ' The BLACK line has another BSEL and team, so the 001/001 sheet must leave it out.
        Exec("INSERT INTO DYE_OUT_DIRECTION (OUT_DATE, BSEL, PART, TEAM, BUYER, STNO, CNAME, USELNAME, ROLL_QTY, YDS, KG, UNIT_PRICE) " &
             "VALUES ('20301201', '1', '001', '001', 'BUYER-T', 'ST-T', 'RED', 'BODY', 10, 500.5, 120.25, 2.5), " &
             "('20301201', '1', '001', '001', 'BUYER-T', 'ST-T', 'BLUE', 'TRIM', 5, 250, -20.5, 2.5), " &
             "('20301201', '2', '001', '002', 'BUYER-T', 'ST-T', 'BLACK', 'BODY', 3, 100, 20, 3)")
        Dim F = Open("P_OUTPUT_DIRECTION", "20301201^^^^^^001^001^")
        Try
            ' The title follows the BSEL and the part and team arguments.
            Assert.Equal("본작업 영업 1부 1팀 출고(선적) 지시서", Text(F, 0, 4))
            Assert.Equal({"기준일 : 2030년 12월 01일", "보고자 : TESTER"}, {Text(F, 1, 0), Text(F, 3, 0)})
            ' The USELNAME values of the listed lines, joined by " / ".
            Assert.Equal("BODY / TRIM", Text(F, 6, 14))
            ' BLUE comes before RED even though it was inserted second. The total row has no
            ' colour.
            Assert.Equal({"BLUE", "RED", ""}, Texts(F, 4, 7, 3))
            Assert.Equal({"5", "10", "15"}, Texts(F, 13, 7, 3))
            ' Yards are shown without decimals: 500.5 appears as "501" and 750.5 as "751".
            Assert.Equal({"250", "501", "751"}, Texts(F, 14, 7, 3))
            ' Weights are summed with their sign: −20.5 + 120.25 = 99.75.
            Assert.Equal({"-20.50", "120.25", "99.75"}, Texts(F, 15, 7, 3))
            ' Amounts use the unrounded yards: 250 × 2.5 = 625, 500.5 × 2.5 = 1,251.25, total
            ' 1,876.25.
            Assert.Equal({"625.00", "1,251.25", "1,876.25"}, Texts(F, 17, 7, 3))
            ' BLUE's negative weight is drawn in red.
            OnUi(Sub() Assert.Equal(Color.Red, Sheet(F).Cells(7, 15).ForeColor))
        Finally
            Close(F)
            Exec("DELETE FROM DYE_OUT_DIRECTION WHERE OUT_DATE = '20301201'")
        End Try
    End Sub

    <Fact>
    Public Sub ShippingInstructionBreaksMergesAtEach43RowBlockAndSearchesAgain()
        Exec("DELETE FROM DYE_OUT_DIRECTION WHERE OUT_DATE = '20301201'")
        Exec("INSERT INTO DYE_OUT_DIRECTION (OUT_DATE, BSEL, PART, TEAM, BUYER, STNO, CNAME, USELNAME, ROLL_QTY, YDS, KG, UNIT_PRICE) " &
             "SELECT '20301201', '1', '001', '001', 'BUYER-T', 'ST-T', 'C' || G, 'BODY', 1, 10, 1, 1 FROM generate_series(1, 50) G")
        Dim F = DirectCast(Open("P_OUTPUT_DIRECTION", "20301201^^^^^^001^001^"), P_OUTPUT_DIRECTION)
        Try
            ' Rows 7-49 close the first block: its buyers differ from the next block's, so no merge runs across.
            Dim Block = Function() {Sheet(F).GetValue(49, 0), Sheet(F).GetValue(50, 0)}
            OnUi(Sub() Assert.Equal({"BUYER-T ", "BUYER-T"}, Block()))
            ' A second search must rebuild the same block boundary.
            OnUi(Sub() F.btnSearch.PerformClick())
            OnUi(Sub() Assert.Equal({"BUYER-T ", "BUYER-T"}, Block()))
        Finally
            Close(F)
            Exec("DELETE FROM DYE_OUT_DIRECTION WHERE OUT_DATE = '20301201'")
        End Try
    End Sub

    Private Sub DeleteTest()
        Exec("DELETE FROM TEST_REPORT_HEAD WHERE CHULNO = 'T-C1'")
        Exec("DELETE FROM TEST_REPORT_LINE WHERE CHULNO = 'T-C1'")
        Exec("DELETE FROM TEST_REPORT_DEFECT WHERE CHULNO = 'T-C1'")
    End Sub

    Private Sub InsertTest(ByVal Prccd As String, ByVal Lines As Integer)
        ' Clearing first lets each test insert its own line count.
        DeleteTest()
        ' The same JISINO is shown as "12345678-901-23". KNITTER and SCREEN are inserted so the
        ' screen can show the one that the process code selects.
        Exec("INSERT INTO TEST_REPORT_HEAD (CHULNO, PRCCD, JISINO, BSEL, CUSTNAME, KNITTER, SCREEN, TENTERWIDTH) " &
             "VALUES ('T-C1', @P0, 1234567890123, '2', 'BUYER-T', '한빛편직', 'SC-T1', 58)", Prccd)
        Exec("INSERT INTO TEST_REPORT_LINE SELECT 'T-C1', @P0, G, 57 + G % 3, 20 + G % 2, 50, 180, '2%', 'OK' " &
             "FROM GENERATE_SERIES(1, " & Lines & ") G", Prccd)
        Exec("INSERT INTO TEST_REPORT_DEFECT VALUES ('T-C1', @P0, 1, '101', 2), ('T-C1', @P0, 1, '101', 1), " &
             "('T-C1', @P0, 3, '203', 4), ('T-C1', @P0, 2, '302', 1)", Prccd)
    End Sub

    <Fact>
    Public Sub DyeTestReportFillsHeaderLinesTotalsAndDefectMatrix()
        InsertTest("2", 3)
        Dim F = Open("P_TEST_REPORT", "2^T-C1")
        Try
            Assert.Equal("BÁO CÁO KIỂM TRA VẢI NHUỘM HANG MAU / 염색 샘플 검사 성적서", Text(F, 1, 6))
            ' Process 2 puts the knitter into row 6, column 32.
            Assert.Equal({"12345678-901-23", "BUYER-T", "한빛편직"}, {Text(F, 5, 3), Text(F, 5, 15), Text(F, 6, 32)})
            Assert.Equal({"1", "2", "3", "4"}, Texts(F, 0, 13, 4))
            ' Widths are shown with one decimal.
            Assert.Equal({"58.0", "59.0", "57.0"}, Texts(F, 1, 13, 3))
            ' total row: average width, summed weight and yards; defect counts by code 101, 203 (dyeing), 302
            Assert.Equal({"58", "62.00", "150"}, {Text(F, 37, 1), Text(F, 37, 2), Text(F, 37, 3)})
            ' Each defect code has its own column (101 in column 5, 203 in column 20, 302 in
            ' column 31), on the row of its line.
            Assert.Equal({"3", "4", "1"}, {Text(F, 13, 5), Text(F, 15, 20), Text(F, 14, 31)})
            ' The total row sums each code's column. Column 6 has no defects and shows 0.
            Assert.Equal({"3", "4", "1", "0"}, {Text(F, 37, 5), Text(F, 37, 20), Text(F, 37, 31), Text(F, 37, 6)})
        Finally
            Close(F)
            DeleteTest()
        End Try
    End Sub

    <Fact>
    Public Sub PrintTestReportStartsA26RowBlockPerPageAndSearchesAgain()
        InsertTest("3", 50)
        Exec("INSERT INTO TEST_REPORT_DEFECT VALUES ('T-C1', '3', 48, '101', 5)")
        Dim F = Open("P_TEST_REPORT", "3^T-C1")
        Try
            ' Process 3 puts the screen number into row 6, column 32.
            Assert.Equal("SC-T1", Text(F, 6, 32))
            ' lines 1-24, 25-48, 49-50: each block of 26 rows ends with its total and defect rows
            Assert.Equal({"47", "48", "cong" & vbCrLf & "합계", "Noi dung hu" & vbCrLf & "불량내용", "49"}, Texts(F, 0, 61, 5))
            Assert.Equal({"21.0", "20.0", "", "", "21.0"}, Texts(F, 2, 61, 5))
            Assert.Equal({"", "5", "", "", ""}, Texts(F, 5, 61, 5))
            ' 13 heading rows + 3 blocks × 26 rows = 91.
            OnUi(Sub() Assert.Equal(91, Sheet(F).RowCount))
            ' The last total covers all 50 lines. Widths 17 × 58 + 17 × 59 + 16 × 57 = 2,901, and
            ' 2,901 / 50 = 58.02, shown as 58. Weight 25 × 21 + 25 × 20 = 1,025. Yards 50 × 50 =
            ' 2,500. Code 101: 2 + 1 + 5 = 8.
            Assert.Equal({"58", "1,025.00", "2,500", "8"}, {Text(F, 89, 1), Text(F, 89, 2), Text(F, 89, 3), Text(F, 89, 5)})
            Press(F, Keys.Control Or Keys.S)
            Assert.Equal({"BUYER-T", ""}, {Text(F, 5, 15), Text(F, 13, 15)})
            Assert.Equal("49", Text(F, 65, 0))
        Finally
            Close(F)
            DeleteTest()
        End Try
    End Sub

    <Fact>
    Public Sub KnitTestReportSumsRollsPerDayAndPassRate()
        Exec("DELETE FROM KNIT_TEST_ROLL WHERE CUSTNAME = 'BUYER-T'")
        Exec("INSERT INTO KNIT_TEST_ROLL (INSP_DATE, BSEL, CUSTNAME, ROLL_KG, GRADE, DEFECT) VALUES " &
             "('20301201', '1', 'BUYER-T', 20, 'A', ''), ('20301201', '1', 'BUYER-T', 18, 'B', 'HOLE'), " &
             "('20301202', '1', 'BUYER-T', 22, 'A', ''), ('20301202', '2', 'BUYER-T', 15, 'C', 'OIL')")
        ' Twenty "^" fields: process, date range, BSEL, customer, eleven empty fields, then the
        ' fabric, type, customer and remark texts used by the heading.
        Dim P = String.Join("^", {"1", "20301201", "20301231", "1", "BUYER-T"}.Concat(Enumerable.Repeat("", 11)).Concat({"cotton jersey", "싱글", "거래처 : BUYER-T", "비고"}))
        Dim F = Open("P_TEST_REPORT", P)
        Try
            ' The fabric text is shown upper-cased in the title.
            Assert.Equal("KIỂM TRA COTTON JERSEY HÀNG THƯỜNG - 싱글 / 편직 본작업 검사서", Text(F, 1, 3))
            Assert.Equal({"거래처 : BUYER-T", "보고자 : TESTER", "비고"}, {Text(F, 2, 0), Text(F, 4, 0), Text(F, 5, 0)})
            Assert.Equal({"2030-12-01", "2030-12-02", ""}, Texts(F, 0, 11, 3))
            ' On 2030-12-01: 2 rolls, 20 + 18 = 38 kg, 20 kg of grade A, 20 / 38 × 100 = 52.63,
            ' and 18 kg with a defect.
            Assert.Equal({"2", "38.00", "20.00", "52.63", "18.00"}, Enumerable.Range(1, 5).Select(Function(c) Text(F, 11, c)).ToArray())
            ' The BSEL 2 roll is left out, giving 3 rolls and 60 kg, of which 42 kg is grade A. 42
            ' / 60 × 100 = 70.00.
            Assert.Equal({"3", "60.00", "42.00", "70.00", "18.00"}, Enumerable.Range(1, 5).Select(Function(c) Text(F, 67, c)).ToArray())
        Finally
            Close(F)
            Exec("DELETE FROM KNIT_TEST_ROLL WHERE CUSTNAME = 'BUYER-T'")
        End Try
    End Sub
End Class
