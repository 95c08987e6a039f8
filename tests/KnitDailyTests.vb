''' <summary>
''' The knitting reports on FJFQ0107_6_JAN (daily remaining quantity, daily schedule in both layouts), started as
''' the menu program starts them, on allocation rows of company KDT1 / item group KDTG that the tests insert.
''' </summary>
Public Class KnitDailyTests
    ''' <summary>
    ''' The report day. Production on this day fills the day column, while rows of earlier days only
    ''' lower the remaining quantity.
    ''' </summary>
    Private Const Day As String = "20301210"

    Private Sub Insert()
        ' Deletes first, so rows left by an aborted run cannot double the totals asserted below.
        Delete()
        Exec("INSERT INTO TSL15 (CODE, KNAME, SNAME) VALUES ('KDT1', 'KDT편직 주식회사', 'KDT편직')")
        Exec("INSERT INTO MK_TEXTILE_GROUP (TG_CODE, TG_NAME) VALUES ('KDTG', 'KDT저지')")
        ' The first allocation (1000 kg) is under-produced and the second (300 kg) over-produced,
        ' which gives one positive and one negative remaining quantity.
        Exec("INSERT INTO MK_KNIT_ALLOC (ALLOC_DATE, COM_CODE, SOP_GUBN, TG_CODE, BUYER, STYLE_NO, BODY_GUBN, TF_NAME, YARN_GUBUN, CHIM_CNT, " &
             "BW, AW, LOT_NO, DELI_DATE, ALLOC_KG, FT_NAME, HOKI, MACH_CNT, MACH_DAY_KG) VALUES " &
             "('20301201', 'KDT1', '1', 'KDTG', 'BUY', 'S1', 'BODY', '싱글', '면', '28G', 72, 68.5, 'L1', '20301220', 1000, '생산1과', 'A-01', 2, 50), " &
             "('20301201', 'KDT1', '1', 'KDTG', 'BUY', 'S2', 'RIB', '싱글', '면', '24G', 40, 38, 'L2', '20301225', 300, '생산1과', 'A-02', 1, 40)")
        ' Production rows get the allocation's AUTOKEY by joining an inline VALUES list on the
        ' style number. The bad quantities do not enter the remaining quantity asserted later:
        ' 1000 − 300 − 120.5 = 579.5 ignores the 5.
        Exec("INSERT INTO MK_KNIT_DAILY (ALLOC_KEY, MAKE_DATE, MAKE_KG, BAD_KG) SELECT AUTOKEY, D, KG, BAD FROM MK_KNIT_ALLOC, " &
             "(VALUES ('S1', '20301209', 300, 5), ('S1', '20301210', 120.5, 0), ('S2', '20301209', 350, 2)) AS V(S, D, KG, BAD) " &
             "WHERE COM_CODE = 'KDT1' AND STYLE_NO = S")
    End Sub

    Private Sub Delete()
        ' Daily rows go first because their filter looks up the allocation keys. Once the
        ' allocations are gone it would match nothing and leave those rows behind.
        Exec("DELETE FROM MK_KNIT_DAILY WHERE ALLOC_KEY IN (SELECT AUTOKEY FROM MK_KNIT_ALLOC WHERE COM_CODE = 'KDT1')")
        Exec("DELETE FROM MK_KNIT_ALLOC WHERE COM_CODE = 'KDT1'")
        Exec("DELETE FROM TSL15 WHERE CODE = 'KDT1'")
        Exec("DELETE FROM MK_TEXTILE_GROUP WHERE TG_CODE = 'KDTG'")
    End Sub

    ''' <summary>P0 date, P1 company, P2 item group, P8 in-house, P14 report/layout, P15 reporter.</summary>
    Private Function Param(ByVal Layout As String) As String
        Return Day & "^KDT1^KDTG^^^^^^1^^^^^^" & Layout & "^홍길동"
    End Function

    Private Function Sheet(ByVal F As Form) As FarPoint.Win.Spread.SheetView
        ' Find also searches nested controls. Indexing (0) throws when the form has no control
        ' named vS1.
        Return DirectCast(F.Controls.Find("vS1", True)(0), FarPoint.Win.Spread.FpSpread).ActiveSheet
    End Function

    Private Function Text(ByVal F As Form, ByVal R As Integer, ByVal C As Integer) As String
        Dim S = ""
        ' The grid belongs to the form's UI thread, so the read runs through OnUi and passes the
        ' text back through the captured local.
        OnUi(Sub() S = Sheet(F).Cells(R, C).Text)
        Return S.Trim()
    End Function

    Private Function Fore(ByVal F As Form, ByVal R As Integer, ByVal C As Integer) As Color
        Dim X As Color
        OnUi(Sub() X = Sheet(F).Cells(R, C).ForeColor)
        Return X
    End Function

    <Fact>
    Public Sub RemainingAmountListsLinesTotalsAndSignsAndSearchesAgain()
        Insert()
        Dim F = Open("P_RPT_KNIT_DAILY_REMAININGAMOUNT_MANAGEMENT", Param(""))
        Try
            Assert.Equal("본작업 자체 A조.B조 편직부 KDT편직 KDT저지 일잔량관리", Text(F, 9, 4))
            Assert.Equal("보고자 : 홍길동", Text(F, 12, 0))
            ' rows 15-16 the styles, then 계 / 소계 / 합계 / 업체계 / 총계
            Assert.Equal({"S1", "S2", "계", "", "", "", ""}, Enumerable.Range(15, 7).Select(Function(r) Text(F, r, 4)).ToArray())
            ' Only S1 produced on the report day, so S2's day cell stays blank.
            Assert.Equal("120.5", Text(F, 15, 13))
            Assert.Equal("", Text(F, 16, 13))
            ' S1: 1000 allocated less 300 + 120.5 made is +579.5, in blue. S2: 300 less 350 is
            ' −50, in red.
            Assert.Equal("+579.5", Text(F, 15, 26))
            Assert.Equal(Color.Blue, Fore(F, 15, 26))
            Assert.Equal("-50", Text(F, 16, 26))
            Assert.Equal(Color.Red, Fore(F, 16, 26))
            Assert.Equal("업체계", Text(F, 20, 1))
            Assert.Equal("총계", Text(F, 21, 0))
            ' The grand total adds both allocations, 1000 + 300, and its remaining is 579.5 − 50 =
            ' 529.5.
            Assert.Equal("1300", Text(F, 21, 9))
            Assert.Equal("+529.5", Text(F, 21, 26))
            Dim Tot As Color
            OnUi(Sub() Tot = Sheet(F).Cells(17, 4).BackColor)
            Assert.Equal(cRPTETOT7, Tot)

            ' This row is inserted while the form is open, so the new figures can only appear if
            ' Ctrl+S queries the database again.
            Exec("INSERT INTO MK_KNIT_DAILY (ALLOC_KEY, MAKE_DATE, MAKE_KG) SELECT AUTOKEY, '20301210', 10 FROM MK_KNIT_ALLOC WHERE COM_CODE = 'KDT1' AND STYLE_NO = 'S2'")
            Press(F, Keys.Control Or Keys.S)
            ' S2 now has 10 on the report day and 360 in all, which lowers the total remaining to
            ' 519.5. 총계 stays on row 21, so the new search replaces the rows rather than adding to
            ' them.
            Assert.Equal("10", Text(F, 16, 13))
            Assert.Equal("+519.5", Text(F, 21, 26))
            Assert.Equal("총계", Text(F, 21, 0))
        Finally
            Close(F)
            Delete()
        End Try
    End Sub

    <Fact>
    Public Sub ScheduleGroupsByStructureOrByNeedleCount()
        Insert()
        Dim F = Open("P_RPT_KNIT_DAILY_SCHEDULE_MANAGEMENT", Param("1"))
        Try
            Assert.Equal("본작업 자체 A조.B조 편직부 조직 KDT저지 일스케줄관리", Text(F, 9, 3))
            ' 조직 > 원사 > 침수: 24G line, 계, 28G line, 계, 소계, 합계, 총계
            Assert.Equal({"24G", "24G", "28G", "28G", "", "", ""}, Enumerable.Range(16, 7).Select(Function(r) Text(F, r, 3)).ToArray())
            Assert.Equal("계", Text(F, 17, 4))
            Assert.Equal("+579.5", Text(F, 18, 25))
            Assert.Equal(Color.Blue, Fore(F, 18, 25))
            Assert.Equal("10", Text(F, 18, 24))
            Assert.Equal("58", Text(F, 18, 26))
            Assert.Equal("소계", Text(F, 20, 2))
            Assert.Equal("총계", Text(F, 22, 1))
            Assert.Equal("+529.5", Text(F, 22, 25))
            Assert.Equal("3", Text(F, 22, 54))
        Finally
            ' Only closes here: the rows stay for the second layout and are deleted after it.
            Close(F)
        End Try
        F = Open("P_RPT_KNIT_DAILY_SCHEDULE_MANAGEMENT", Param("2"))
        Try
            Assert.Equal("본작업 자체 A조.B조 편직부 침수 KDT저지 일스케줄관리", Text(F, 9, 4))
            ' 침수 > 조직 > 원사: 24G line, 계, 소계, 28G line, 계, 소계, 합계, 총계
            Assert.Equal({"24G", "24G", "24G", "28G", "28G", "28G", "합계", "총계"}, Enumerable.Range(16, 8).Select(Function(r) Text(F, r, 1)).ToArray())
            Assert.Equal("-50", Text(F, 16, 25))
            Assert.Equal(Color.Red, Fore(F, 16, 25))
            Assert.Equal("+579.5", Text(F, 19, 25))
            Assert.Equal(Color.Blue, Fore(F, 19, 25))
        Finally
            Close(F)
            Delete()
        End Try
    End Sub
End Class
