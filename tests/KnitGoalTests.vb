''' <summary>
''' The machines' daily targets with the floor plan, their stop reasons, and the knitting schedule against
''' dyeing, started as the menu program starts them, on two machines of a section of their own (생산8과) and
''' on schedule days of January 2031 that the tests insert.
''' </summary>
Public Class KnitGoalTests
    Private Sub InsertMachines()
        ' Work rows go before machines and item groups, and the cleanup runs before the inserts,
        ' so a rerun starts from the same two machines.
        Exec("DELETE FROM MK_MACH_WORK WHERE MACH_CODE IN ('KG1', 'KG2')")
        Exec("DELETE FROM MK_MACH WHERE MACH_CODE IN ('KG1', 'KG2')")
        Exec("DELETE FROM MK_TEXTILE_GROUP WHERE TG_CODE IN ('KG1', 'KG2')")
        Exec("INSERT INTO MK_TEXTILE_GROUP (TG_CODE, TG_NAME) VALUES ('KG1', '싱글'), ('KG2', '후라이스')")
        Exec("INSERT INTO MK_MACH (MACH_CODE, MACH_NAME, FT_CODE, FT_NAME, INCH, MACH_FEEDER) VALUES " &
             "('KG1', '1호기', 'G8', '생산8과', 30, 96), ('KG2', '2호기', 'G8', '생산8과', 34, 90)")
        ' 1호기: 500 x 90% = 450 at 1000, stopped 1.5 h; 2호기: no target (0%), stopped 2 h.
        Exec("INSERT INTO MK_MACH_WORK (WORK_DATE, MACH_CODE, AB, WORK_GUBN, EMP_KNAME, TG_CODE, STD_QTY, TARGET_RATE, UNIT_PRICE, STOP_TIME, STOP1, STOP_NOTE) VALUES " &
             "('20310103', 'KG1', 'A', '1', '김철수', 'KG1', 500, 90, 1000, 1.5, '바늘 파손', '교체'), " &
             "('20310103', 'KG2', 'B', '1', '이영희', 'KG2', 300, 0, 1500, 2, '원사 끊김', '')")
    End Sub

    Private Function Sheet(ByVal F As Form) As FarPoint.Win.Spread.SheetView
        Return DirectCast(F.Controls.Find("vS1", True)(0), FarPoint.Win.Spread.FpSpread).ActiveSheet
    End Function

    Private Function Texts(ByVal F As Form, ByVal R As Integer, ParamArray Cols() As Integer) As String()
        Dim S As String() = Nothing
        ' Reads all the requested columns of one row in a single UI-thread call and trims each
        ' value.
        OnUi(Sub() S = Cols.Select(Function(c) Sheet(F).Cells(R, c).Text.Trim()).ToArray())
        Return S
    End Function

    Private Function Back(ByVal F As Form, ByVal R As Integer, ByVal C As Integer) As Color
        Dim X As Color
        OnUi(Sub() X = Sheet(F).Cells(R, C).BackColor)
        Return X
    End Function

    <Fact>
    Public Sub EquimentGoalShowsTargetsBySectionBesideTheFloorPlan()
        InsertMachines()
        ' Caret-separated start fields as the menu program passes them. G8 keeps the report to the
        ' section of the two inserted machines.
        Dim F = Open("P_RPT_KNIT_EQUIMENT_GOAL", "20310103^G8^^1^1^^^TESTER")
        Try
            Assert.Equal({"본작업 자체 A조.B조 생산8과 설비 과별 일목표량.일목표금"}, Texts(F, 9, 4))
            Dim Picture As Object = Nothing
            ' Cell (15, 0) holds the floor plan image. The figures start beside it at column 19.
            OnUi(Sub() Picture = Sheet(F).Cells(15, 0).Value)
            Assert.IsAssignableFrom(Of Image)(Picture)
            ' 생산8과 | 싱글 | 1호기, 계, 후라이스 | 2호기, 계, 소계, 합계; a zero target is blank on a machine, 0 on a total
            Assert.Equal({"생산8과", "싱글", "1호기", "30", "96", "90", "450", "450,000"}, Texts(F, 15, 19, 20, 21, 22, 23, 24, 25, 26))
            Assert.Equal({"계", "450"}, Texts(F, 16, 20, 25))
            Assert.Equal({"후라이스", "2호기", "", ""}, Texts(F, 17, 20, 21, 25, 26))
            Assert.Equal({"계", "0", "0"}, Texts(F, 18, 20, 25, 26))
            Assert.Equal(cRPTETOT7, Back(F, 18, 20))
            ' The subtotal rate agrees with 450 targeted out of 500 + 300 standard, which is 56.25
            ' % shown to one decimal place.
            Assert.Equal({"소계", "56.3", "450"}, Texts(F, 19, 19, 24, 25))
            Assert.Equal({"합계", "450", "450,000"}, Texts(F, 20, 19, 25, 26))
            Assert.Equal(cRPTETOT9, Back(F, 20, 22))
        Finally
            Close(F)
        End Try
    End Sub

    <Fact>
    Public Sub EquimentStopReasonShowsStopsBySectionWithTotals()
        InsertMachines()
        Dim F = Open("P_RPT_KNIT_EQUIMENT_STOP_REASON", "20310103^G8^^1^1^^^TESTER")
        Try
            Assert.Equal({"본작업 자체 A조.B조 생산8과 설비 과별 일생산 정지사유"}, Texts(F, 9, 6))
            ' Stop hours, reason and note come straight from machine 1's work row.
            Assert.Equal({"생산8과", "싱글", "1호기", "A", "1.5", "바늘 파손", "교체"}, Texts(F, 15, 0, 1, 2, 3, 4, 7, 18))
            Assert.Equal({"계", "1.5"}, Texts(F, 16, 1, 4))
            Assert.Equal(cRPTETOT7, Back(F, 16, 1))
            Assert.Equal({"2호기", "B", "2", "원사 끊김"}, Texts(F, 17, 2, 3, 4, 7))
            ' The subtotal and the total add both machines' stop hours: 1.5 + 2 = 3.5.
            Assert.Equal({"소계", "3.5"}, Texts(F, 19, 0, 4))
            Assert.Equal(cRPTETOT8, Back(F, 19, 0))
            Assert.Equal({"합계", "3.5"}, Texts(F, 20, 0, 4))
            Assert.Equal(cRPTETOT9, Back(F, 20, 18))
        Finally
            Close(F)
        End Try
    End Sub

    <Fact>
    Public Sub AfterPrccdScheduleShowsDaysWeeksAndSignedShortfalls()
        ' Clears the month so that only the three inserted days are listed.
        Exec("DELETE FROM MK_KNIT_WORK WHERE JOB_DATE LIKE '203101%'")
        Exec("INSERT INTO MK_KNIT_WORK (JOB_DATE, DYE_TGT, KNIT_TGT, DAY_NEED, KNIT1_PLAN, KNIT1_MAKE, KNIT2_PLAN, KNIT2_MAKE, DYE_PLAN, DYE_MAKE) VALUES " &
             "('20310102', 1000, 900, 100, 500, 520, 400, 350, 800, 800), ('20310103', 1000, 1100, 0, 600, 600, 500, 480, 900, 950), " &
             "('20310108', 1200, 1000, 50, 500, 450, 500, 500, 1000, 1000)")
        Dim F = Open("P_RPT_KNIT_AFTER_PRCCD_PREPARE_SCHEDULE_MANAGEMENT", "20310101^20310131^TESTER")
        Try
            ' 1월 1주: 2, 3, 주계; 1월 2주: 8, 주계; 누계
            Assert.Equal({"1월 1주", "2031-01-02", "1,000", "900", "-100", "100", "+20", "-50", "-30", "-"}, Texts(F, 17, 0, 1, 2, 3, 4, 5, 8, 11, 14, 17))
            Dim Fore As Color() = Nothing
            OnUi(Sub() Fore = {Sheet(F).Cells(17, 8).ForeColor, Sheet(F).Cells(17, 11).ForeColor, Sheet(F).Cells(17, 17).ForeColor})
            ' Gains are blue, shortfalls red and a zero black.
            Assert.Equal({Color.Blue, Color.Red, Color.Black}, Fore)
            ' The week total adds the first two days: knit targets 900 + 1100, first knitting plan
            ' 500 + 600 and made 520 + 600, dyeing made minus planned 1750 − 1700 = +50.
            Assert.Equal({"주계", "2,000", "1,100", "1,120", "+20", "+50"}, Texts(F, 19, 1, 3, 6, 7, 8, 17))
            Assert.Equal(cRPTETOT7, Back(F, 19, 1))
            ' The week label sits on the week's first row. The second knitting's 500 − 500 again
            ' prints as a dash.
            Assert.Equal({"1월 2주", "2031-01-08", "-"}, Texts(F, 20, 0, 1, 11))
            ' 누계 covers the whole range: dye targets 1000 + 1000 + 1200 = 3,200, and knitting made
            ' minus planned (1570 + 1330) − (1600 + 1400) = −100.
            Assert.Equal({"", "누계", "3,200", "3,000", "-200", "-100", "+50"}, Texts(F, 22, 0, 1, 2, 3, 4, 14, 17))
            Assert.Equal(cRPTETOT9, Back(F, 22, 0))
        Finally
            Close(F)
        End Try
    End Sub
End Class
