''' <summary>
''' The knitting reports RUNNING_RANK_MANAGEMENT (FJFQ0304_RANK) and RUNNING_WEIGHT_MANAGEMENT (FJFQ0305_NET_STYLE),
''' started as the menu program starts them, on work and roll rows of 2030-12-10 that the tests insert.
''' </summary>
Public Class KnitRankWeightTests
    Private Function Sheet(ByVal F As Form) As FarPoint.Win.Spread.SheetView
        Return DirectCast(F.Controls.Find("vS1", True)(0), FarPoint.Win.Spread.FpSpread).ActiveSheet
    End Function

    Private Function Text(ByVal F As Form, ByVal R As Integer, ByVal C As Integer) As String
        Dim S = ""
        OnUi(Sub() S = Sheet(F).Cells(R, C).Text)
        Return S.Trim()
    End Function

    <Fact>
    Public Sub RankListsPeopleByShortfallWithTotalsAndSaysWhenNothingMatches()
        ' Clears the day in case an earlier run stopped before its cleanup.
        Exec("DELETE FROM MK_EMP_WORK WHERE WORK_DATE = '20301210'")
        Exec("INSERT INTO MK_EMP_WORK (WORK_DATE, DEPT, FT_NAME, AB, GUBN, UPMU, SEQ1, SEQ2, EMP_KNAME, GRADE, TARGET_QTY, MAKE_QTY, TARGET_AMT, MAKE_AMT) VALUES " &
             "('20301210', 'X1', '생산1과', 'A', '편직', '운전', 'E001', '1', '김철수', 'A', 100, 120, 100000, 120000), " &
             "('20301210', 'X1', '생산1과', 'A', '편직', '운전', 'E002', '2', '이영희', 'B', 100, 80, 100000, 80000), " &
             "('20301210', 'X2', '생산2과', 'A', '편직', '운전', 'E004', '7', '최지훈', 'C', 200, 150, 150000, 110000)")
        Dim F = Open("P_RPT_KNIT_RUNNING_RANK_MANAGEMENT", "20301210^^2^^^^홍길동")
        Try
            Assert.Equal("본작업 자체 A조.B조 편직부 가동 개인별호기 일미달량.일미달금 순위관리", Text(F, 9, 3))
            Assert.Equal("미달량", Text(F, 15, 10))
            ' 생산1과: 이영희 (-20, 1st in the section, 2nd overall), 김철수 (+20), 계; 생산2과: 최지훈, 계; 소계 A; 합계
            Assert.Equal({"이영희", "김철수", "", "최지훈", "", "", ""}, Enumerable.Range(16, 7).Select(Function(r) Text(F, r, 6)).ToArray())
            ' Column 16 ranks within the section and column 17 across everyone. The other
            ' section's 150 − 200 = −50 ranks first overall.
            Assert.Equal({"-20", "1", "2"}, {Text(F, 16, 10), Text(F, 16, 16), Text(F, 16, 17)})
            ' 20 above a target of 100 is +20.0 %, and 120000 − 100000 = +20000.
            Assert.Equal({"+20", "+20.0", "+20000"}, {Text(F, 17, 10), Text(F, 17, 11), Text(F, 17, 14)})
            Dim Colors As Color() = Nothing
            OnUi(Sub() Colors = {Sheet(F).Cells(16, 10).ForeColor, Sheet(F).Cells(17, 10).ForeColor, Sheet(F).Cells(22, 0).BackColor})
            Assert.Equal({Color.Red, Color.Blue, cRPTETOT11}, Colors)
            Assert.Equal("계", Text(F, 18, 1))
            Assert.Equal({"소계", "A"}, {Text(F, 21, 0), Text(F, 21, 1)})
            ' Targets 400, made 350; −50 of 400 is −12.5 %; amounts 310000 − 350000 = −40000.
            Assert.Equal({"합계", "400", "350", "-50", "-12.5", "-40000"}, {Text(F, 22, 0), Text(F, 22, 8), Text(F, 22, 9), Text(F, 22, 10), Text(F, 22, 11), Text(F, 22, 14)})
        Finally
            Close(F)
            Exec("DELETE FROM MK_EMP_WORK WHERE WORK_DATE = '20301210'")
        End Try
        ' The day's rows were deleted above, so this search finds nothing and the no-data message
        ' appears while the form opens.
        F = Open("P_RPT_KNIT_RUNNING_RANK_MANAGEMENT", "20301210^^2^^1^^홍길동")
        Close(F)
        Assert.Contains(Messages, Function(m) m.Contains("[조건]을 만족하는 [자료]가 없습니다."))
    End Sub

    <Fact>
    Public Sub WeightShowsRollsOfAStyleOrMachineSettingsWithTheTotal()
        Exec("DELETE FROM MK_KNIT_ROLL WHERE ROLL_DATE = '20301210'")
        Exec("DELETE FROM MK_TEXTILE_GROUP WHERE TG_CODE = 'KDTW'")
        ' The item group name appears in the report title, so the test group is created before the
        ' rolls.
        Exec("INSERT INTO MK_TEXTILE_GROUP (TG_CODE, TG_NAME) VALUES ('KDTW', 'KDT후리스')")
        Exec("INSERT INTO MK_KNIT_ROLL (ROLL_DATE, AB, DEPT, FT_NAME2, MACH_NAME, TG_CODE, TF_NAME, TFS_NAME, YARN_GUBUN, COMBO_NAME, LOT_NO, " &
             "COM_NAME, STYLE_NO, LL_F, LL_T, ROLL_KG, WEIGHT) VALUES " &
             "('20301210', 'A', 'X1', '1과', 'M-01', 'KDTW', '싱글', '저지', '면', '면30/1', 'L1', 'NIKE', 'KDS-1', '295/300', '/', 25, 24.5), " &
             "('20301210', 'A', 'X1', '1과', 'M-01', 'KDTW', '싱글', '저지', '면', '면30/1', 'L1', 'NIKE', 'KDS-1', '295/300', '/', 25, 25.5), " &
             "('20301210', 'B', 'X1', '1과', 'M-02', 'KDTW', '싱글', '저지', '면', '면30/1', 'L1', 'NIKE', 'KDS-1', '290/300', '/', 25, 26)")
        ' With a style number given, lines group by machine and show a roll count, a summed weight
        ' and an average weight.
        Dim F = Open("P_RPT_KNIT_RUNNING_WEIGHT_MANAGEMENT", "20301210^KDS-1^^^KDTW^^1^홍길동")
        Try
            Assert.Equal("본작업 자체 A조.B조 가동 KDT후리스 S/#.KDS-1 일절중량관리", Text(F, 9, 2))
            ' M-01 has two rolls, 24.5 and 25.5: sum 50, average 25.
            Assert.Equal({"M-01", "2", "50", "25"}, {Text(F, 16, 5), Text(F, 16, 7), Text(F, 16, 8), Text(F, 16, 9)})
            ' The total averages all three rolls: 76 / 3 = 25.33, shown as 25.3.
            Assert.Equal({"계", "3", "76", "25.3"}, {Text(F, 18, 0), Text(F, 18, 7), Text(F, 18, 8), Text(F, 18, 9)})
        Finally
            Close(F)
        End Try
        ' With no style but shift A, only the two A-shift rolls remain, and each line also carries
        ' the style and the machine.
        F = Open("P_RPT_KNIT_RUNNING_WEIGHT_MANAGEMENT", "20301210^^^X1^KDTW^A^^홍길동")
        Try
            Assert.Equal("본작업 자체 A조 생산1과 가동 KDT후리스 일절중량관리", Text(F, 9, 2))
            Assert.Equal({"NIKE", "KDS-1", "M-01", "295/300", "2", "50"}, {Text(F, 16, 5), Text(F, 16, 7), Text(F, 16, 9), Text(F, 16, 10), Text(F, 16, 16), Text(F, 16, 17)})
            Dim Align As FarPoint.Win.Spread.CellHorizontalAlignment
            ' Text such as 295/300 in this column is left-aligned.
            OnUi(Sub() Align = Sheet(F).Cells(16, 10).HorizontalAlignment)
            Assert.Equal(FarPoint.Win.Spread.CellHorizontalAlignment.Left, Align)
            Assert.Equal({"계", "2", "50"}, {Text(F, 17, 0), Text(F, 17, 16), Text(F, 17, 17)})
        Finally
            Close(F)
            Exec("DELETE FROM MK_KNIT_ROLL WHERE ROLL_DATE = '20301210'")
            Exec("DELETE FROM MK_TEXTILE_GROUP WHERE TG_CODE = 'KDTW'")
        End Try
    End Sub
End Class
