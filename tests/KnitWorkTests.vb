''' <summary>
''' The knitting reports on FJFQ0304_MACH_WORK, on two machines of a section of their own (생산7과): production
''' against target, the same with adjustments, the daily targets and the shortfall reasons.
''' </summary>
Public Class KnitWorkTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test and disposes it afterwards, so each test sees only
    ''' these rows. Calling Dispose first clears anything a crashed run left behind.
    ''' </summary>
    Public Sub New()
        Dispose()
        Exec("INSERT INTO MK_TEXTILE_GROUP (TG_CODE, TG_NAME) VALUES ('KW1', '싱글'), ('KW2', '후라이스')")
        Exec("INSERT INTO MK_MACH (MACH_CODE, MACH_NAME, FT_CODE, FT_NAME, COM_NAME, MACH_FEEDER, CHIM_SU) VALUES " &
             "('KW1', '1호기', 'W7', '생산7과', 'MAYER', 96, 2640), ('KW2', '2호기', 'W7', '생산7과', 'FUKUHARA', 90, 2400)")
        ' Day 20261202: 1호기 450 planned (500 x 90%), 460 made; 2호기 300 planned, 280 made. 1호기 also worked on the 1st.
        Exec("INSERT INTO MK_MACH_WORK (WORK_DATE, MACH_CODE, AB, WORK_GUBN, EMP_KNAME, TG_CODE, STYLE_NO, RPM, STD_QTY, TARGET_RATE, MAKE_QTY, UNIT_PRICE, REMK) VALUES " &
             "('20261201', 'KW1', 'A', '1', '김철수', 'KW1', 'ST-1', 27, 500, 90, 400, 1000, ''), " &
             "('20261202', 'KW1', 'A', '1', '김철수', 'KW1', 'ST-1', 27, 500, 90, 460, 1000, ''), " &
             "('20261202', 'KW2', 'B', '1', '이영희', 'KW2', 'ST-2', 25, 300, 100, 280, 1500, '바늘교체')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Deletes work rows before machines and item groups, undoing the inserts in reverse.
        Exec("DELETE FROM MK_MACH_WORK WHERE MACH_CODE IN ('KW1', 'KW2')")
        Exec("DELETE FROM MK_MACH WHERE MACH_CODE IN ('KW1', 'KW2')")
        Exec("DELETE FROM MK_TEXTILE_GROUP WHERE TG_CODE IN ('KW1', 'KW2')")
    End Sub

    Private Function Cell(ByVal F As Form, ByVal Row As Integer, ByVal Col As Integer) As String
        Dim S As String = ""
        OnUi(Sub() S = CType(F.Controls.Find("vS1", True)(0), FarPoint.Win.Spread.FpSpread).ActiveSheet.Cells(Row, Col).Text)
        Return S.Trim()
    End Function

    ''' <summary>
    ''' Inside this class the name Color refers to this function, so the tests write Drawing.Color
    ''' for colour values. Back picks the background instead of the foreground.
    ''' </summary>
    Private Function Color(ByVal F As Form, ByVal Row As Integer, ByVal Col As Integer, Optional ByVal Back As Boolean = False) As Color
        Dim C As Color
        OnUi(Sub()
                 With CType(F.Controls.Find("vS1", True)(0), FarPoint.Win.Spread.FpSpread).ActiveSheet.Cells(Row, Col)
                     C = If(Back, .BackColor, .ForeColor)
                 End With
             End Sub)
        Return C
    End Function

    <Fact>
    Public Sub RunningProductionShowsDayAndMonthBySectionWithTotals()
        Dim F = Open("P_RPT_KNIT_EQUIMENT_RUNNING_PRODUCTION", "20261202^W7^^1^1^^^2^TESTER")
        Try
            Assert.Equal("본작업 자체 A조.B조 생산7과 가동 과별 일생산량.일생산금", Cell(F, 9, 4))
            ' 생산7과 | 싱글 | 1호기, 계, 후라이스 | 2호기, 계, 소계, 합계
            Assert.Equal({"생산7과", "싱글", "1호기", "MAYER"}, {Cell(F, 16, 0), Cell(F, 16, 1), Cell(F, 16, 2), Cell(F, 16, 3)})
            ' Machine 1: 460 − 450 = +10 and 10 × 1000 = +10,000 for the day. The month column
            ' adds the earlier day: 860 − 900 = −40.
            Assert.Equal({"+10", "+10,000", "-40"}, {Cell(F, 16, 11), Cell(F, 16, 14), Cell(F, 16, 20)})
            Assert.Equal(Drawing.Color.Blue, Color(F, 16, 11))
            Assert.Equal(Drawing.Color.Red, Color(F, 16, 20))
            ' The second item's 계 shows machine 2's 280 − 300 = −20.
            Assert.Equal({"계", "-20"}, {Cell(F, 19, 1), Cell(F, 19, 11)})
            Assert.Equal(cRPTETOT7, Color(F, 19, 1, True))
            ' Plan 450 + 300 = 750, made 460 + 280 = 740, amount 10 × 1000 − 20 × 1500 = −20,000.
            ' The month has plan 900 + 300 = 1,200 and made 860 + 280 = 1,140.
            Assert.Equal({"소계", "합계", "750", "740", "-10", "-20,000", "1,200", "1,140", "-60"},
                         {Cell(F, 20, 0), Cell(F, 21, 0), Cell(F, 21, 9), Cell(F, 21, 10), Cell(F, 21, 11), Cell(F, 21, 14), Cell(F, 21, 18), Cell(F, 21, 19), Cell(F, 21, 20)})
            Assert.Equal(cRPTETOT9, Color(F, 21, 5, True))

            ' Ctrl+S searches again: a third shift of 2호기 is found
            Exec("INSERT INTO MK_MACH_WORK (WORK_DATE, MACH_CODE, AB, WORK_GUBN, EMP_KNAME, TG_CODE, STD_QTY, TARGET_RATE, MAKE_QTY, UNIT_PRICE) VALUES ('20261202', 'KW2', 'A', '1', '박민수', 'KW2', 100, 100, 100, 1500)")
            Press(F, Keys.Control Or Keys.S)
            ' The extra shift adds a line, which pushes 합계 down to row 22 with 100 more planned
            ' and made.
            Assert.Equal({"합계", "850", "840"}, {Cell(F, 22, 0), Cell(F, 22, 9), Cell(F, 22, 10)})
        Finally
            Close(F)
        End Try

        ' No work rows exist for this day, so opening the report shows the no-data message.
        F = Open("P_RPT_KNIT_EQUIMENT_RUNNING_PRODUCTION", "20261203^W7^^1^1^^^2^TESTER")
        Close(F)
        Assert.Contains(Messages, Function(m) m.Contains("[조건]을 만족하는 [자료]가 없습니다."))
    End Sub

    <Fact>
    Public Sub JojungShowsQuantityAdjustmentByItem()
        ' This layout groups by item first, then by section and machine.
        Dim F = Open("P_RPT_KNIT_EQUIMENT_RUNNING_PRODUCTION_JOJUNG", "20261202^W7^^1^2^^1^4^TESTER")
        Try
            ' 싱글 | 생산7과 | 1호기, 계, 소계, 후라이스 | 생산7과 | 2호기, 계, 소계, 합계
            Assert.Equal({"싱글", "생산7과", "1호기", "1,000", "450", "90", "460", "102.2", "+10", "김철수"},
                         {Cell(F, 17, 0), Cell(F, 17, 1), Cell(F, 17, 2), Cell(F, 17, 7), Cell(F, 17, 8), Cell(F, 17, 9), Cell(F, 17, 10), Cell(F, 17, 11), Cell(F, 17, 12), Cell(F, 17, 15)})
            Assert.Equal(Drawing.Color.Blue, Color(F, 17, 12))
            ' Row 20 is machine 2's line at −20, and the total shows 750 planned with −10 overall.
            Assert.Equal({"계", "소계", "-20", "합계", "750", "-10"}, {Cell(F, 18, 1), Cell(F, 19, 0), Cell(F, 20, 12), Cell(F, 23, 0), Cell(F, 23, 8), Cell(F, 23, 12)})
            Assert.Equal(Drawing.Color.Red, Color(F, 20, 12))
            Assert.Equal(cRPTETOT11, Color(F, 23, 3, True))
        Finally
            Close(F)
        End Try
    End Sub

    <Fact>
    Public Sub RunningGoalShowsTargetsByPerson()
        Dim F = Open("P_RPT_KNIT_RUNNING_GOAL", "20261202^W7^^1^3^^^1^TESTER")
        Try
            Assert.Equal("본작업 자체 A조.B조 생산7과 가동 개인별호기 일목표량.일목표금", Cell(F, 9, 4))
            ' 김철수 | 싱글 | 1호기, 계, 소계, 이영희 | 후라이스 | 2호기, 계, 소계, 합계
            Assert.Equal({"김철수", "1호기", "96", "2640", "27", "450", "450,000"},
                         {Cell(F, 16, 0), Cell(F, 16, 2), Cell(F, 16, 7), Cell(F, 16, 9), Cell(F, 16, 11), Cell(F, 16, 16), Cell(F, 16, 17)})
            ' The total leaves feeders blank and adds targets 450 + 300 and amounts 450,000 + 300
            ' × 1500.
            Assert.Equal({"이영희", "300", "합계", "", "750", "900,000"}, {Cell(F, 19, 0), Cell(F, 19, 16), Cell(F, 22, 0), Cell(F, 22, 7), Cell(F, 22, 16), Cell(F, 22, 17)})
            Assert.Equal(cRPTETOT11, Color(F, 22, 1, True))
        Finally
            Close(F)
        End Try
    End Sub

    <Fact>
    Public Sub FallShortReasonShowsBothShiftsWithReasons()
        Dim F = Open("P_RPT_KNIT_RUNNING_PRODUCTION_FALL_SHORT_REASON", "20261202^W7^^1^1^^^5^TESTER")
        Try
            ' COVER layout: the shift in column 3; 생산7과 | 싱글 | 1호기, 계, 후라이스 | 2호기, 계, 소계, 합계
            Assert.Equal({"A", "본작업", "27", "450", "460", "+10"}, {Cell(F, 15, 3), Cell(F, 15, 8), Cell(F, 15, 9), Cell(F, 15, 10), Cell(F, 15, 11), Cell(F, 15, 12)})
            ' The reason column shows the work row's remark.
            Assert.Equal({"B", "-20", "바늘교체"}, {Cell(F, 17, 3), Cell(F, 17, 12), Cell(F, 17, 13)})
            Assert.Equal(Drawing.Color.Red, Color(F, 17, 12))
            Assert.Equal({"합계", "750", "740", "-10"}, {Cell(F, 20, 0), Cell(F, 20, 10), Cell(F, 20, 11), Cell(F, 20, 12)})
        Finally
            Close(F)
        End Try
    End Sub
End Class
