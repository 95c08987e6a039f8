Imports System.Drawing.Imaging

''' <summary>
''' The order sheets: the printing-division order sheet (P_PRINT_ORDER_SHEET_PART) for a representative process and
''' for "[999] SHIPMENT", the knitting order sheet of one part and the yarn order sheet, started as the menu program
''' starts them, on rows the tests insert (file T9001, O/S T9K01).
''' </summary>
Public Class OrderSheetTests
    Implements IDisposable

    ''' <summary>
    ''' Calling Dispose here as well as after the test removes rows left by an earlier run that
    ''' stopped before cleanup, so each INSERT below starts from an empty key set.
    ''' </summary>
    Public Sub New()
        Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Each entry ends in a key column, so appending " IN (...)" gives statements such as
        ' "DELETE FROM PFK5111 WHERE K5111_FILENO IN ('T9001', 'T91', 'T92')". T91 is among the
        ' file numbers because SearchAfterAnEmptySearch moves the PFK5112 lines to file T91 for a
        ' moment, and a failure between its two updates would leave them there.
        For Each T In {"PFK5111 WHERE K5111_FILENO", "PFK5091 WHERE K5091_FILENO", "PFK5112 WHERE K5112_FILENO",
                       "PFK7101 WHERE K7101_GCODE", "PFK7171 WHERE K7171_KSEL = '015' AND K7171_KCODE"}
            Exec("DELETE FROM " & T & " IN ('T9001', 'T91', 'T92')")
        Next
        ' The O/S tables share the PO_NO column, so one statement shape clears every row that
        ' InsertOs writes.
        For Each T In {"MK_OS_HEAD", "MK_OS_PART", "MK_OS_KNIT", "MK_OS_YARN", "MK_JSTYLE"}
            Exec("DELETE FROM " & T & " WHERE PO_NO = 'T9K01'")
        Next
    End Sub

    ''' <summary>
    ''' Reads the displayed text of one cell of the form's "vS1" grid. Find searches child controls
    ''' too, and the text is trimmed so that padding in the layout does not affect the comparisons.
    ''' </summary>
    Private Function Text(ByVal F As Form, ByVal R As Integer, ByVal C As Integer) As String
        Dim S = ""
        OnUi(Sub() S = DirectCast(F.Controls.Find("vS1", True)(0), FarPoint.Win.Spread.FpSpread).ActiveSheet.Cells(R, C).Text)
        Return S.Trim()
    End Function

    ''' <summary>
    ''' Returns N cells of column C, from row R0 downward, in row order.
    ''' </summary>
    Private Function Texts(ByVal F As Form, ByVal C As Integer, ByVal R0 As Integer, ByVal N As Integer) As String()
        Return Enumerable.Range(R0, N).Select(Function(r) Text(F, r, C)).ToArray()
    End Function

    <Fact>
    Public Sub OrderSheetListsDesignGroupsOfTheProcessThenTheShipment()
        Exec("INSERT INTO PFK7101 (K7101_GCODE, K7101_GNAME) VALUES ('T9001', '한빛상사')")
        Exec("INSERT INTO PFK7171 VALUES ('015', 'T91', '나염'), ('015', 'T92', '기모')")
        Exec("INSERT INTO PFK5111 (K5111_FILENO, K5111_STNO, K5111_OBSEL, K5111_GCODE, K5111_WDCD_NAME, K5111_NDATE, K5111_REMK, " &
             "K5111_GREMK) VALUES ('T9001', 'ST-9', '1', 'T9001', '겉감', '20301220', '색상 주의', '그룹 비고')")
        Exec("INSERT INTO PFK5091 VALUES ('T9001', 'T91', 'T92', '', '', '')")
        Exec("INSERT INTO PFK5112 (K5112_FILENO, K5112_SEQ, K5112_RGCD, K5112_GJNAME, K5112_JBGU, K5112_SCRNO, K5112_IMG_NO, " &
             "K5112_CNAME, K5112_OYDS, K5112_PRI, K5112_NDATE, K5112_REMK) VALUES " &
             "('T9001', 1, 'T91', '나염', '1', 'SC-1', 'IMG-1', 'RED', 130, 2.5, '20301215', '급함'), " &
             "('T9001', 2, 'T91', '나염', '1', 'SC-1', 'IMG-1', 'BLUE', 65, 2.5, '', ''), " &
             "('T9001', 3, 'T91', '나염', '5', 'SC-2', 'IMG-2', 'GREEN', 45, 3, '', ''), " &
             "('T9001', 4, 'T92', '기모', '1', 'SC-3', 'IMG-3', 'BLACK', 27, 1, '', '')")
        ' the design picture of SC-1 in a local folder that the setting points at
        Dim Root = IO.Path.Combine(IO.Path.GetTempPath(), "peace-design-" & Guid.NewGuid().ToString("N"))
        ' The picture is looked up as NET_IMAGE_PATH\<K5112_SCRNO>\<K5112_IMG_NO>.JPG. The GUID
        ' gives each run its own folder.
        IO.Directory.CreateDirectory(IO.Path.Combine(Root, "SC-1"))
        Using B As New Bitmap(31, 17)
            B.Save(IO.Path.Combine(Root, "SC-1", "IMG-1.JPG"), ImageFormat.Jpeg)
        End Using
        ' The trailing separator lets the path be completed by appending the folder and file
        ' names.
        Global.Peace.My.MySettings.Default("NET_IMAGE_PATH") = Root & IO.Path.DirectorySeparatorChar

        ' Arguments are joined with "^", in the same form the menu program passes them.
        Dim F = Open("P_PRINT_ORDER_SHEET_PART", "T9001^3")
        ' Items read "[code] name", using the process code and name inserted into PFK7171.
        Dim Pick = Sub(Item As String) OnUi(Sub() DirectCast(F.Controls.Find("cboRGCD", True)(0), ComboSelect).cboText.SelectedItem = Item)
        Dim RowCount = Function()
                           Dim N = 0
                           OnUi(Sub() N = DirectCast(F.Controls.Find("vS1", True)(0), FarPoint.Win.Spread.FpSpread).ActiveSheet.RowCount)
                           Return N
                       End Function
        ' 검색 once with the lines moved to another file (none found), then again with them back: the sheet keeps its rows.
        Dim SearchAfterAnEmptySearch = Sub()
                                           ' An empty search must not leave a changed layout
                                           ' behind: after the lines come back, a second search
                                           ' has to produce the same number of rows.
                                           Dim Rows = RowCount()
                                           Exec("UPDATE PFK5112 SET K5112_FILENO = 'T91' WHERE K5112_FILENO = 'T9001'")
                                           OnUi(Sub() DirectCast(F, P_PRINT_ORDER_SHEET_PART).btnSearch.PerformClick())
                                           Exec("UPDATE PFK5112 SET K5112_FILENO = 'T9001' WHERE K5112_FILENO = 'T91'")
                                           OnUi(Sub() DirectCast(F, P_PRINT_ORDER_SHEET_PART).btnSearch.PerformClick())
                                           Assert.Equal(Rows, RowCount())
                                       End Sub
        Try
            Pick("[T91] 나염")
            ' Picking a process must raise no message box.
            Assert.Empty(Messages)
            Assert.Equal({"*T9001*", "나염 ORDER SHEET", "Style No : ST-9", "한빛상사", "2030/12/20", "본작업"},
                         {Text(F, 0, 0), Text(F, 0, 4), Text(F, 2, 4), Text(F, 4, 3), Text(F, 8, 6), Text(F, 7, 11)})
            ' group SC-1 (two lines, padded to seven rows), its subtotal, group SC-2, its subtotal, the total
            Assert.Equal({"RED", "BLUE", "", "", "", "", "", "", "GREEN"}, Texts(F, 4, 15, 9))
            ' Each design group gets seven line rows, then a subtotal. SC-1 fills rows 15-21 with
            ' its subtotal at 22, SC-2 fills rows 23-29 with its subtotal at 30, the total is at
            ' 31 and the remarks at 32.
            Assert.Equal({"소계", "소계", "합계"}, {Text(F, 22, 1), Text(F, 30, 1), Text(F, 31, 0)})
            ' Column 11 is K5112_OYDS × K5112_PRI. That gives 130 × 2.5 = 325.00, 65 × 2.5 =
            ' 162.50 (group sum 487.50), 45 × 3 = 135.00, and a total of 325 + 162.5 + 135 =
            ' 622.50.
            Assert.Equal({"325.00", "162.50", "487.50", "135.00", "622.50"},
                         {Text(F, 15, 11), Text(F, 16, 11), Text(F, 22, 11), Text(F, 23, 11), Text(F, 31, 11)})
            ' The first line row of SC-1 holds the 31×17 bitmap saved above, read back as an
            ' Image.
            OnUi(Sub() Assert.Equal(New Size(31, 17), DirectCast(DirectCast(F.Controls.Find("vS1", True)(0), FarPoint.Win.Spread.FpSpread).ActiveSheet.Cells(15, 12).Value, Image).Size))
            Assert.StartsWith("비  고", Text(F, 32, 0))
            ' The remarks cell carries K5111_REMK after its label.
            Assert.Contains("색상 주의", Text(F, 32, 0))
            SearchAfterAnEmptySearch()
            ' After the second search, the subtotal, total and remarks rows are at the same
            ' positions as before.
            Assert.Equal({"소계", "소계", "합계"}, {Text(F, 22, 1), Text(F, 30, 1), Text(F, 31, 0)})
            Assert.StartsWith("비  고", Text(F, 32, 0))

            Pick("[999] SHIPMENT")
            ' Row 9 shows K5111_WDCD_NAME.
            Assert.Equal({"SHIPMENT ORDER SHEET", "겉감"}, {Text(F, 0, 4), Text(F, 9, 2)})
            ' every process of the file: 기모 (one line), 나염 (three lines), each with its subtotal, then the total
            Assert.Equal({"기모", "기모", "나염", "나염", "나염", "나염", "합계"}, Texts(F, 0, 13, 7))
            ' Subtotal and total rows leave the colour column empty.
            Assert.Equal({"BLACK", "", "RED", "BLUE", "GREEN", "", ""}, Texts(F, 3, 13, 7))
            ' 기모 is 27 × 1 = 27.00 with the same subtotal. 나염 repeats the figures of the process
            ' sheet, 622.50. The total is 27 + 622.5 = 649.50.
            Assert.Equal({"27.00", "27.00", "325.00", "162.50", "135.00", "622.50", "649.50"}, Texts(F, 7, 13, 7))
            ' The line date 20301215 is shown with slashes. The line remark and K5111_GREMK are
            ' joined by " / ".
            Assert.Equal({"2030/12/15", "급함 / 그룹 비고"}, {Text(F, 15, 8), Text(F, 15, 11)})
            SearchAfterAnEmptySearch()
            Assert.Equal({"기모", "기모", "나염", "나염", "나염", "나염", "합계"}, Texts(F, 0, 13, 7))
        Finally
            ' Closing in Finally means a failed assertion does not leave the form open for the
            ' next test.
            Close(F)
        End Try
    End Sub

    ''' <summary>O/S T9K01 of a bulk style with parts BODY and RIB: knitting lines of BODY (bulk and sample work)
    ''' and yarn lines of both parts in two processes.</summary>
    Private Sub InsertOs()
        ' One O/S header. The style number and SUJU_GUBUN reach the sheet titles.
        Exec("INSERT INTO MK_OS_HEAD (PO_NO, STYLE_NO, ORDER_NO, CUST_NAME, SUJU_GUBUN) VALUES ('T9K01', 'T9S-1', 'ORD-1', 'JW VINA', '수출')")
        ' BODY carries a remark and RIB does not, which lets the remarks cell show which part was
        ' picked.
        Exec("INSERT INTO MK_OS_PART VALUES ('T9K01', 'BODY', 'WS-101', '몸판', '몸판 주의'), ('T9K01', 'RIB', 'WS-102', '시보리', '')")
        Exec("INSERT INTO MK_JSTYLE VALUES ('T9K01', 'T9S-1', '0015')")
        ' RIB's knitting line has to stay off BODY's sheet. The sample line has a different
        ' COM_CODE and its own work value.
        Exec("INSERT INTO MK_OS_KNIT (PO_NO, PART_NAME, SEQ, WORK, COMBO, ORDER_QTY, UNIT_PRICE, COM_CODE) VALUES " &
             "('T9K01', 'BODY', 1, '본작업', 'NAVY', 1000, 1.5, '0015'), ('T9K01', 'BODY', 2, '본작업', 'GREY', 500, 1.5, '0015'), " &
             "('T9K01', 'BODY', 3, '샘플', 'NAVY', 20, 2, '0099'), ('T9K01', 'RIB', 1, '본작업', 'NAVY', 100, 1.2, '0015')")
        ' In each yarn row, the fifth and sixth numbers are summed into the yarn sheet's column
        ' 13, for example 800 + 40 = 840.
        Exec("INSERT INTO MK_OS_YARN VALUES ('T9K01', 'BODY', 1, '편직', '원착', '샘플', 800, 40, 1000, 100, '0015'), " &
             "('T9K01', 'BODY', 2, '편직', '사염', '샘플', 300, 15, 400, 0, '0015'), " &
             "('T9K01', 'RIB', 1, '나염', '원착', '샘플', 50, 2, 60, 10, '0015')")
    End Sub

    <Fact>
    Public Sub KnittingOrderSheetOfAPartSubtotalsEachWork()
        InsertOs()
        ' The part is the sixth "^" field. Splitting "T9K01^^3^^^BODY" gives six fields, the last
        ' being BODY.
        Dim F = Open("P_KNITTING_ORDER_SHEET_PART", "T9K01^^3^^^BODY")
        Try
            ' Row 10 lists the codes of both parts, while row 11 shows only the picked part's
            ' WS-101.
            Assert.Equal({"*T9K01*", "BULK KNITTING ORDER SHEET(BODY)", "JW VINA", "수출 - 자체.외주", "WS-101, WS-102", "WS-101"},
                         {Text(F, 0, 0), Text(F, 0, 3), Text(F, 4, 2), Text(F, 4, 16), Text(F, 10, 2), Text(F, 11, 2)})
            ' BODY's bulk lines NAVY and GREY, a subtotal, the sample NAVY, its subtotal, then the
            ' grand total. The RIB line does not appear.
            Assert.Equal({"NAVY", "GREY", "", "NAVY", "", ""}, Texts(F, 3, 15, 6))
            Assert.Equal({"소 계", "소계", "전체 합계"}, {Text(F, 17, 1), Text(F, 19, 1), Text(F, 20, 0)})
            ' The first subtotal label spans six columns, starting at column 1.
            OnUi(Sub() Assert.Equal(6, DirectCast(F.Controls.Find("vS1", True)(0), FarPoint.Win.Spread.FpSpread).ActiveSheet.GetSpanCell(17, 1).ColumnCount))
            ' Quantities: 1000 + 500 = 1,500 for the bulk work, 20 for the sample, 1,520 overall.
            Assert.Equal({"1,000.00", "500.00", "1,500.00", "20.00", "20.00", "1,520.00"}, Texts(F, 13, 15, 6))
            ' Amounts are quantity × unit price: 1000 × 1.5 = 1,500, 500 × 1.5 = 750, sum 2,250.
            ' The sample is 20 × 2 = 40. Overall 2,290.
            Assert.Equal({"1,500.00", "750.00", "2,250.00", "40.00", "40.00", "2,290.00"}, Texts(F, 16, 15, 6))
            ' The label is padded, followed by CRLF and then the picked part's remark.
            Assert.Equal("비  고    " & vbCrLf & "몸판 주의", Text(F, 21, 0))
        Finally
            Close(F)
        End Try
    End Sub

    <Fact>
    Public Sub YarnOrderSheetSubtotalsDyeingTypesAndProcesses()
        InsertOs()
        ' The sixth field is empty here, so both parts are listed, on rows 9 and 10.
        Dim F = Open("P_YARN_ORDER_SHEET_MAIN", "T9K01^^3^^^")
        Try
            Assert.Equal({"SAMPLE YARN ORDER SHEET(MAIN)", "STYLE NO : T9S-1", "BODY", "RIB", "WS-102", "시보리"},
                         {Text(F, 0, 4), Text(F, 2, 3), Text(F, 9, 2), Text(F, 10, 2), Text(F, 10, 6), Text(F, 10, 16)})
            ' 나염: 원착 and its totals; 편직: 사염, 원착, each with its total, the process total, then the total
            Assert.Equal({"원착", "원착계", "나염원사계", "사염", "사염계", "원착", "원착계", "편직원사계", "전체 합계"},
                         Enumerable.Range(14, 9).Select(Function(r) If(Text(F, r, 0) = "원사", Text(F, r, 1), Text(F, r, 0))).ToArray())
            ' 나염 is 50 + 2 = 52. 편직 has 사염 300 + 15 = 315 and 원착 800 + 40 = 840, giving a process
            ' total of 1,155. Overall 1,155 + 52 = 1,207.
            Assert.Equal({"52.00", "52.00", "52.00", "315.00", "315.00", "840.00", "840.00", "1,155.00", "1,207.00"}, Texts(F, 13, 14, 9))
            ' Column 16 gives 1000 + 400 = 1,400 for the 편직 lines, and 1,400 + 60 = 1,460 overall.
            Assert.Equal({"1,400.00", "1,460.00"}, {Text(F, 21, 16), Text(F, 22, 16)})
            ' RIB's remark is empty, so only BODY's remark appears.
            Assert.Equal("몸판 주의", Text(F, 24, 0))
        Finally
            Close(F)
        End Try
    End Sub
End Class
