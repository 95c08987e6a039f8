' Builds a knitting, dyeing or printing test report in the vS1 spreadsheet and prints it. The
' start-up parameter string is split on '^' into Param_Arr. Its first entry picks the XML layout
' opened into vS1 and which search runs, and later entries feed the stored procedures and the
' header text. Each search reloads the layout and writes stored-procedure result tables into fixed
' cells. When data outruns the template it grows the sheet by copying whole page blocks, writes
' totals into the sheet's last rows, and then rewrites the title through HEADER_SETTING. Printing
' applies settings read from the report table for the same layout name, then prints sheet 0.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Math

Public Class P_TEST_REPORT
    ''' <summary>
    ''' Result row count plus one; compared with 10000 to decide whether PRG_SET is called.
    ''' </summary>
    Dim Dsu01 As Integer

    ''' <summary>
    ''' Print settings filled in form_print_setting_VS1 and assigned to sheet 0 before each print.
    ''' </summary>
    Dim pi As FarPoint.Win.Spread.PrintInfo = New FarPoint.Win.Spread.PrintInfo()
    ''' <summary>
    ''' xREPORT_NAME is both the layout file name (plus ".xml") and the REPORT_NAME key for print
    ''' settings; rHEIGHT is the data row height set by whichever search ran (42 or 9).
    ''' </summary>
    Dim xREPORT_NAME As String = "" : Dim rHEIGHT = 0
    ''' <summary>
    ''' Holds the BSEL of the last header row read by DATA_SEARCH; HEADER_SETTING uses it to pick
    ''' the title wording.
    ''' </summary>
    Dim xBSEL As String = ""  '여기서 시용하는 BSEL의 항목은 1:항목, 2:DATA
    ''' <summary>
    ''' First sheet row being filled. Each search resets it (5 and then 13 in DATA_SEARCH, 11 in
    ''' DATA_SEARCH_KNITTING), and later row positions are computed from it.
    ''' </summary>
    Dim srow As Integer = 5
    ''' <summary>
    ''' Offset so that spread column c reads result column c + FCOL.
    ''' </summary>
    Dim FCOL As Integer = 0
    ''' <summary>
    ''' Fields of the '^'-separated start-up string, in order; index 0 selects the report, and the
    ''' knitting path reads entries up to index 19.
    ''' </summary>
    Private Param_Arr As New List(Of String)
    Dim TOTAL() As Integer

    Private Sub P_TEST_REPORT_Load(sender As Object, e As EventArgs) Handles Me.Load

        '프로그램 파라메타에 따라서 작업을 진행한다.
        Parameter(Pub.RPARAMETER)
        ' Any other first parameter leaves xREPORT_NAME empty.
        Select Case Param_Arr(0)
            Case "1" : xREPORT_NAME = "F_RPT_KNIT_TEST_REPORT"
            Case "2" : xREPORT_NAME = "F_RPT_DYE_TEST_REPORT"
            Case "3" : xREPORT_NAME = "F_RPT_PRINT_TEST_REPORT"

        End Select

        Text &= " [" & Me.Name & "]"

        ' The layout must be open before DATA_INIT, because the searches write into the loaded
        ' template and copy its rows.
        Call FORM_INIT()      '폼 초기화
        Call DATA_INIT()      '데이타 초기화

    End Sub

    ''' <summary>
    ''' FORM LOAD 초기화 하는 단계
    ''' </summary>
    Private Sub FORM_INIT()

        TLS_SET(tlsMain, {True, True, True, True, True}, {True, False, False, False, True}, Nothing)

        '컨드롤을 감싸고 있는 그룹박스(수평선)을 Invisible
        Call grpCondHide(New Control() {vS1})
        grpCond.Visible = False

        '데이타 파일을 OPEN 한다.(결재 관련 컨트롤)
        Dim lsReportName As String = ""
        If System.IO.Directory.Exists(Application.StartupPath & "\") = False Then Exit Sub

        lsReportName = Application.StartupPath & "\" + xREPORT_NAME
        If lsReportName = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Exit Sub
        End If

        lsReportName = lsReportName & ".xml"
        Call OpenSpreadFile(lsReportName)
    End Sub

    ''' <summary>
    ''' LOAD후  데이타 초기순서
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DATA_INIT()
        ' Only "1" takes the knitting path; every other value, including "2" and "3", goes through
        ' DATA_SEARCH, which branches on the value for one cell.
        If (Param_Arr(0) = "1") Then

            Call DATA_SEARCH_KNITTING()   '그리드 DATA SEARCH

        Else

            Call DATA_SEARCH()   '그리드 DATA SEARCH

        End If
    End Sub

    ''' <summary>
    ''' 찾는 버튼을 클릭했을시 수행
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click


        '******데이타 파일을 OPEN 한다.(결재 관련 컨트롤)
        Dim lsReportName As String = ""
        If System.IO.Directory.Exists(Application.StartupPath & "\") = False Then Exit Sub

        lsReportName = Application.StartupPath & "\" + xREPORT_NAME
        If lsReportName = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Exit Sub
        End If

        lsReportName = lsReportName & ".xml"
        ' Reloading the layout discards the rows added and the values written by the previous
        ' search, so block copying starts again from the template.
        Call OpenSpreadFile(lsReportName)

        '*************************************************
        If (Param_Arr(0) = "1") Then
            Call DATA_SEARCH_KNITTING() '데이타 SEARCH
        Else
            Call DATA_SEARCH() '데이타 SEARCH
        End If


    End Sub

    Private Sub vS1_CellClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs)
        Dim iRow, iCol As Integer : iRow = e.Row : iCol = e.Column
        If sender.Equals(vS1) AndAlso e.Button = Windows.Forms.MouseButtons.Right Then
        End If
    End Sub

    Private Sub vS1_GotFocus(sender As Object, e As EventArgs)
        Dim lRow = vS1.ActiveSheet.ActiveRow.Index
        ' The third flag is turned on while the sheet has focus; LostFocus turns it back off.
        TLS_SET(tlsMain, Nothing, {True, False, True, False, True}, Nothing)
    End Sub

    Private Sub vS1_LostFocus(sender As Object, e As EventArgs)
        TLS_SET(tlsMain, Nothing, {True, False, False, False, True}, Nothing)
    End Sub

    ''' <summary>
    ''' 출고번호(기준)으로 품목을 Search
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DATA_SEARCH() As Boolean

        Try

            Dim rowData As DataRow = Nothing

            Dim rowData02 As DataRow = Nothing
            Dim rowData03 As DataRow = Nothing

            Dim erow As Integer = 0, trow As Integer = 0, lrow As Integer = 0

            'Spd 에 조회조건에 해당하는 DATA가 있는지 CHECK
            vS1.Enabled = False
            ProgressBar1.Visible = True : PanelP11.Visible = True

            'DS1에 데이타가 있는경우 
            DS01 = PrcDS("[USP_RPT_TESTREPORT_VER1]", cn, Param_Arr(0), Param_Arr(1))

            ' Three result tables are used: header fields (table 0), one row per measured line
            ' (table 1) and defect counts (table 2). Any empty table ends the search with False
            ' before HEADER_SETTING runs.
            If DS01.Tables(0).Rows.Count = 0 Then
                '프로그레스바 있는거 invesble
                ProgressBar1.Visible = False : PanelP11.Visible = False

                SPR_END(vS1)
                Return False
            Else
                Dsu01 = DS01.Tables(0).Rows.Count + 1
                vS1.Enabled = True
                If Dsu01 > 10000 Then PRG_SET(prg, Me, Dsu01)
            End If
            '프로그래스 바 max 값 세팅
            ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1

            'DS1 DATA DISPLAY
            srow = 5
            ' srow is not advanced in this loop, so every header row writes the same cells in rows
            ' 5 to 8 and the last row's values and BSEL remain.
            For Each rowData In DS01.Tables(0).Rows

                ' The order number is shown through a digit mask with dashes after the 8th and
                ' 11th digits.
                setData(vS1, 3, srow, Format(rowData("지시번호"), "########-###-##"))
                setData(vS1, 15, srow, rowData("거래처"))
                setData(vS1, 24, srow, rowData("스타일"))
                setData(vS1, 32, srow, rowData("원단"))

                setData(vS1, 3, srow + 1, rowData("색상명"))
                setData(vS1, 15, srow + 1, rowData("lotno"))
                setData(vS1, 24, srow + 1, rowData("가공조건"))
                ' Row 6, column 32 depends on the report kind: 편직처 for dyeing, screen for
                ' printing.
                If (Param_Arr(0) = "2") Then
                    setData(vS1, 32, srow + 1, rowData("편직처"))
                ElseIf (Param_Arr(0) = "3") Then
                    setData(vS1, 32, srow + 1, rowData("screen"))
                End If

                setData(vS1, 6, srow + 2, rowData("tenterwidth"))
                setData(vS1, 11, srow + 2, rowData("tentergyd"))
                setData(vS1, 17, srow + 2, rowData("tentersqm"))
                setData(vS1, 26, srow + 2, rowData("tenterlength"))
                setData(vS1, 32, srow + 2, rowData("tenterwidth2"))
                setData(vS1, 38, srow + 2, rowData("tentertwist"))

                setData(vS1, 6, srow + 3, rowData("washingwidth"))
                setData(vS1, 11, srow + 3, rowData("washinggyd"))
                setData(vS1, 17, srow + 3, rowData("washingsqm"))

                setData(vS1, 26, srow + 3, rowData("tumblelength"))
                setData(vS1, 32, srow + 3, rowData("tumblewidth"))
                setData(vS1, 38, srow + 3, rowData("tumbletwist"))

                xBSEL = rowData("BSEL")
            Next

            ''포인터 포커스
            erow = 13 : lrow = 13 : srow = 13 : Dim count = 0

            '지시내역의 DATA가 없는 경우
            If DS01.Tables(1).Rows.Count = 0 Then
                '프로그레스바 있는거 invesble
                ProgressBar1.Visible = False : PanelP11.Visible = False

                SPR_END(vS1)
                Return False
            Else
                Dsu01 = DS01.Tables(1).Rows.Count + 1
                vS1.Enabled = True
                If Dsu01 > 10000 Then PRG_SET(prg, Me, Dsu01)
            End If

            '프로그래스 바 max 값 세팅
            ProgressBar1.Maximum = DS01.Tables(1).Rows.Count + 1

            '지시내역 DATA DISPLAY
            Dim sum(3) As Double : rHEIGHT = 42
            ' Each table 1 row fills one sheet row: columns 1 to 4 and the last two columns. The
            ' four measures are summed for the total row, and count is the number of rows written.
            For Each rowData In DS01.Tables(1).Rows
                ' When erow reaches a block's total row (24 lines, total and defect rows make 26),
                ' a 26-row copy of the block starting at srow is inserted two rows below erow, its
                ' data cells are cleared, and writing resumes there. From srow 13, the first break
                ' is at erow 37 and the block goes to row 39.
                If erow > srow And (erow - srow + 2) Mod 26 = 0 Then
                    vS1.ActiveSheet.AddRows(erow + 2, 26)
                    '타이틀
                    vS1.ActiveSheet.CopyRange(srow, 0, erow + 2, 0, 26, vS1.ActiveSheet.ColumnCount, False)
                    '데이타
                    vS1.ActiveSheet.ClearRange(erow + 2, 0, 26, vS1.ActiveSheet.ColumnCount, True)
                    erow = erow + 2
                End If

                setData(vS1, 1, erow, rowData("가공폭")) : setData(vS1, 2, erow, rowData("가공중량"))
                setData(vS1, 3, erow, rowData("가공야드")) : setData(vS1, 4, erow, rowData("sq중량"))
                setData(vS1, vS1.ActiveSheet.ColumnCount - 2, erow, rowData("감량"))
                setData(vS1, vS1.ActiveSheet.ColumnCount - 1, erow, rowData("판정"))

                sum(0) += rowData("가공폭") : sum(1) += rowData("가공중량")
                sum(2) += rowData("가공야드") : sum(3) += rowData("sq중량")

                count += 1 : erow += 1
            Next

            '가로에 대한 카운터
            For lrow = srow To vS1.ActiveSheet.RowCount - 1
                ' Numbering runs in 26-row blocks from srow. When lrow - srow + 1 is a multiple of
                ' 26, lrow - 1 gets the total label and lrow the defect label, and trow counts
                ' those label rows so numbering continues. From 13, rows 13 to 36 get 1 to 24,
                ' rows 37 and 38 are labels, and row 39 gets 39 + 1 - 13 - 2 = 25.
                If lrow > srow And (lrow - srow + 1) Mod 26 = 0 Then
                    setData(vS1, 0, lrow - 1, "cong" & vbCrLf & "합계")
                    setData(vS1, 0, lrow, "Noi dung hu" & vbCrLf & "불량내용")
                    vS1.ActiveSheet.SetRowHeight(lrow - 1, rHEIGHT)
                    ' The defect row is made 33 taller than data rows (42 + 33 = 75).
                    vS1.ActiveSheet.SetRowHeight(lrow, rHEIGHT + 33)
                    trow += 2
                Else
                    setData(vS1, 0, lrow, lrow + 1 - srow - trow)
                    vS1.ActiveSheet.SetRowHeight(lrow, rHEIGHT)
                End If
            Next

            '합계란에 들어가는 수량
            setData(vS1, 1, vS1.ActiveSheet.RowCount - 2, Format(sum(0) / count, "###,##0"))
            ' Totals go on the second-to-last sheet row, the last block's total row. Columns 1 and
            ' 4 hold averages over count, and columns 2 and 3 hold plain sums. count is at least 1
            ' here, since an empty table 1 returned earlier.
            setData(vS1, 2, vS1.ActiveSheet.RowCount - 2, Format(sum(1), "###,###.#0"))
            setData(vS1, 3, vS1.ActiveSheet.RowCount - 2, Format(sum(2), "###,##0"))
            setData(vS1, 4, vS1.ActiveSheet.RowCount - 2, Format(sum(3) / count, "###,##0"))


            '불량내역의 DATA가 없는 경우
            If DS01.Tables(2).Rows.Count = 0 Then
                '프로그레스바 있는거 invesble
                ProgressBar1.Visible = False : PanelP11.Visible = False

                SPR_END(vS1)
                Return False
            Else
                Dsu01 = DS01.Tables(2).Rows.Count + 1
                vS1.Enabled = True
                If Dsu01 > 10000 Then PRG_SET(prg, Me, Dsu01)
            End If


            '프로그래스 바 max 값 세팅
            ProgressBar1.Maximum = DS01.Tables(2).Rows.Count + 1

            '불량내역 DATA DISPLAY
            Dim k = 0
            ' Per-column defect totals indexed c - 5; the 34 slots cover columns 5 to 38, so
            ' ColumnCount - 3 must not exceed 38.
            Dim cData(33) As Integer

            For Each rowData In DS01.Tables(2).Rows
                ' Every defect row is tested against every defect column. A column's code is a
                ' hundreds part from its category heading in row 9 (100 for 원사 in columns 5–17,
                ' 200 for 염색 or 나염 in 18–29, 300 for 가공 in 30–37) plus the number from its row-12
                ' heading.
                For c = 5 To vS1.ActiveSheet.ColumnCount - 3
                    If c > 4 And c < 18 And InStr(getData(vS1, 5, 9), "원사") > 0 Then
                        k = 100
                    ElseIf c > 17 And c < 30 And (InStr(getData(vS1, 18, 9), "염색") > 0 Or InStr(getData(vS1, 18, 9), "나염") > 0) Then
                        k = 200
                    ElseIf c > 29 And c < 38 And InStr(getData(vS1, 30, 9), "가공") > 0 Then
                        k = 300
                    End If

                    ' The heading's 2nd and 3rd characters with ']' removed give the number: "[3]"
                    ' yields 3 and "[12]" yields 12, so a 가공 column headed "[3]" gets code 303. A
                    ' non-numeric result makes CInt throw into the Catch.
                    If getData(vS1, c, 12) <> "" Then k += CInt(Replace(Mid(getData(vS1, c, 12), 2, 2), "]", ""))

                    ' Placement example: RLNO 1 goes to row 13, RLNO 24 to row 36, and RLNO 25 to
                    ' 13 + 24 + 2 * 1 = 39, the first data row of the second block, matching how
                    ' table 1 rows were laid out.
                    If CStr(k) = rowData("KCHK") Then
                        ' A defect row is placed only when its KCHK equals the column code. It
                        ' lands on line RLNO's row (srow is 13 here; each 24 lines are followed by
                        ' the block's total and defect rows), and its GCHK is also summed for the
                        ' total row.
                        setData(vS1, c, srow + CInt(rowData("RLNO")) - 1 + 2 * ((CInt(rowData("RLNO")) - 1) \ 24), rowData("GCHK"))
                        cData(c - 5) += rowData("GCHK")
                    End If
                    ' k is cleared so the next column starts fresh. A column outside the three
                    ' ranges, or whose category text is missing, gets only its row-12 number as
                    ' its code.
                    k = 0
                Next
                erow += 1
            Next


            ' Defect totals go on the same total row as the measure totals.
            For c = 5 To vS1.ActiveSheet.ColumnCount - 3
                setData(vS1, c, vS1.ActiveSheet.RowCount - 2, cData(c - 5))
            Next


            ' The title is rewritten only after the data is placed, because it reads the xBSEL set
            ' by the header loop.
            Call HEADER_SETTING()


            Return True

        Catch ex As Exception
            ' Any exception, including a failed conversion of a field value, is logged and the
            ' search returns False.
            MsgLogBox(ex)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' 출고번호(기준)으로 품목을 Search
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DATA_SEARCH_KNITTING() As Boolean
        Try

            Dim rowData As DataRow = Nothing

            Dim rowData02 As DataRow = Nothing
            Dim rowData03 As DataRow = Nothing

            Dim erow As Integer = 0

            'Spd 에 조회조건에 해당하는 DATA가 있는지 CHECK
            vS1.Enabled = False
            ProgressBar1.Visible = True : PanelP11.Visible = True

            'DS1에 데이타가 있는경우  
            DS01 = PrcDS("MELNEVAN_VIET.DBO.[FJFQ0510_NEW_1]", cn, Param_Arr(1), Param_Arr(2), Param_Arr(3), Param_Arr(4),
                         Param_Arr(5), Param_Arr(6), Param_Arr(7), Param_Arr(8), Param_Arr(9), Param_Arr(10),
                         Param_Arr(11), Param_Arr(12), Param_Arr(13), Param_Arr(14), Param_Arr(15))

            ' Fifteen parameters, Param_Arr(1) to Param_Arr(15), go to the procedure; only table 0
            ' is used, one sheet row per result row.
            If DS01.Tables(0).Rows.Count = 0 Then
                '프로그레스바 있는거 invesble
                ProgressBar1.Visible = False : PanelP11.Visible = False

                SPR_END(vS1)
                Return False
            Else
                Dsu01 = DS01.Tables(0).Rows.Count + 1
                vS1.Enabled = True
                If Dsu01 > 10000 Then PRG_SET(prg, Me, Dsu01)
            End If
            '프로그래스 바 max 값 세팅
            ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1

            'DS1 DATA DISPLAY
            '포인터 포커스
            srow = 11 : erow = srow : rHEIGHT = 9 : FCOL = DS01.Tables(0).Columns.IndexOf("ROLL_CNT") - 1
            ' With FCOL from the line above, spread column 1 reads ROLL_CNT and each following
            ' column reads the next result column. The result's column order after ROLL_CNT must
            ' therefore match the layout's columns.
            Dim c = 0
            ' Column sums indexed c - 1; the 30 slots cover columns 1 to 30, so the layout may
            ' have at most 31 columns.
            Dim sum(29) As Double

            ' Parameters 16 and 17 go as two lines into column 0 of row 7.
            M_SPREAD.setData(vS1, 0, 7, Param_Arr(16) & vbCrLf & Param_Arr(17))
            For Each rowData In DS01.Tables(0).Rows
                ' Pages are 57-row blocks from srow 11. When erow reaches 67 (67 - 11 + 1 = 57),
                ' 57 rows are inserted at 68 and the block is copied there. Only the copy's first
                ' 56 rows are cleared, so its 57th row keeps the template content. Row 67 gets
                ' rHEIGHT and writing resumes at 68.
                If erow > srow And (erow - srow + 1) Mod 57 = 0 Then
                    vS1.ActiveSheet.AddRows(erow + 1, 57)
                    vS1.ActiveSheet.SetRowHeight(erow, rHEIGHT)
                    '타이틀
                    vS1.ActiveSheet.CopyRange(srow, 0, erow + 1, 0, 57, vS1.ActiveSheet.ColumnCount, False)
                    '데이타
                    vS1.ActiveSheet.ClearRange(erow + 1, 0, 56, vS1.ActiveSheet.ColumnCount, True)
                    erow = erow + 1
                End If
                setData(vS1, 0, erow, rowData("TITLE1"))
                For c = 1 To vS1.ActiveSheet.ColumnCount - 1
                    ' A blank field is written as a single space rather than a number and adds
                    ' nothing to the sum.
                    If Trim(rowData(c + FCOL)) = "" Then
                        M_SPREAD.setData(vS1, c, erow, " ")
                    Else
                        ' Column 1 and columns 18 onward are whole numbers (CInt rounds any
                        ' fraction); the other columns show two decimals.
                        If c = 1 Or c >= 18 And c <= vS1.ActiveSheet.ColumnCount - 1 Then
                            setData(vS1, c, erow, Format(CInt(Trim(rowData(c + FCOL))), "###,##0"))
                        Else
                            setData(vS1, c, erow, Format(CDbl(Trim(rowData(c + FCOL))), "###,##0.#0"))
                        End If
                    End If
                    vS1.ActiveSheet.Cells(erow, c).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                    ' The trimmed text is converted to Double by the addition.
                    If Trim(rowData(c + FCOL)) <> "" Then sum(c - 1) = sum(c - 1) + CStr(Trim(rowData(c + FCOL)))
                Next
                erow += 1
            Next

            '합계란에 들어가는 수량
            For c = 1 To vS1.ActiveSheet.ColumnCount - 1
                ' Column 4's total is a ratio, not a sum: column 3's total over column 2's total,
                ' times 100. For example, 45 over 50 gives 90.00. The cell stays empty when column
                ' 2 sums to zero.
                If c = 4 Then
                    If sum(c - 3) <> 0 Then
                        setData(vS1, c, vS1.ActiveSheet.RowCount - 1, Format(sum(c - 2) / sum(c - 3) * 100, "###,##0.#0"))
                    End If
                ElseIf c = 1 Or c >= 18 And c <= vS1.ActiveSheet.ColumnCount - 1 Then
                    ' Totals go on the sheet's last row.
                    setData(vS1, c, vS1.ActiveSheet.RowCount - 1, Format(sum(c - 1), "###,##0"))
                Else
                    setData(vS1, c, vS1.ActiveSheet.RowCount - 1, Format(sum(c - 1), "###,##0.#0"))
                End If
                vS1.ActiveSheet.Cells(vS1.ActiveSheet.RowCount - 1, c).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            Next

            '가로에 대한 카운터
            For erow = 0 To vS1.ActiveSheet.RowCount - 1
                If erow >= srow Then
                    If InStr(getData(vS1, 0, erow), "cong") > 0 Then
                        vS1.ActiveSheet.SetRowHeight(erow, rHEIGHT + 1)
                    Else
                        vS1.ActiveSheet.SetRowHeight(erow, rHEIGHT)
                    End If
                End If
            Next

            Call HEADER_SETTING()

            Return True

        Catch ex As Exception
            MsgLogBox(ex)
            Return False
        End Try
    End Function


    Private Function HEADER_SETTING()
        Dim str = ""
        ' The knitting title comes from column 3 of row 1 and is switched by Param_Arr(3); other
        ' reports read column 6 of row 1 and use xBSEL. In both cases the value "2" swaps the
        ' normal-goods wording for sample wording.
        If (Param_Arr(0) = "1") Then
            str = getData(vS1, 3, 1)

            If Param_Arr(3) = "1" Then
                str = Replace(str, "HANG THUONG", "HÀNG THƯỜNG")
            ElseIf Param_Arr(3) = "2" Then
                str = Replace(str, "HANG THUONG", "HÀNG MAU")
                str = Replace(str, "본작업", "샘플")
            End If
            ' Placeholder words in the layout title are replaced with Param_Arr(16) in upper case
            ' and with Param_Arr(17), the same values written into row 7.
            str = Replace(str, "VAI", Param_Arr(16).ToUpper())
            str = Replace(str, "조 직", Param_Arr(17))
        Else
            str = getData(vS1, 6, 1)

            If Trim(xBSEL) = "1" Then
                str = Replace(str, "HANG THUONG", "HANG THUONG")
            ElseIf Trim(xBSEL) = "2" Then
                str = Replace(str, "HANG THUONG", "HANG MAU")
                str = Replace(str, "본작업", "샘플")
            End If
        End If

        ' Only the knitting report writes column 0 of rows 1 to 5: site, Param_Arr(18), print
        ' date, reporter and Param_Arr(19).
        If Param_Arr(0) = "1" Then
            setData(vS1, 0, 1, "사업장 : 롱탄 ㈜ 한빛텍스")
            setData(vS1, 0, 2, Param_Arr(18))
            setData(vS1, 0, 3, "출력일 : " & STR2DATE_KOR_weekday(Pub.DAT))
            setData(vS1, 0, 4, "보고자 : " & Pub.NAM)
            setData(vS1, 0, 5, Param_Arr(19))
            setData(vS1, 3, 1, str)
        Else
            setData(vS1, 6, 1, str)
        End If
    End Function

    ''' <summary>
    ''' Turns a date string into Korean year/month/day text followed by a three-character weekday,
    ''' optionally reformatted by Mask.
    ''' </summary>
    Function STR2DATE_KOR_weekday(ByVal Text As String, Optional ByVal Mask As String = "") As String
        Dim xStr As String = ""
        ' Slashes, dashes and spaces are removed first. Only a remainder of exactly 8 characters
        ' is converted, split 4/2/2; any other length returns an empty string.
        Text = Text.Replace("/", "") : Text = Text.Replace("-", "") : Text = Text.Replace(" ", "")
        If Text.Length = 8 Then
            xStr = Mid(Text, 1, 4) + "년 "
            xStr = xStr + Mid(Text, 5, 2) + "월 "
            xStr = xStr + Mid(Text, 7, 2) + "일 "
            ' The parts are rejoined with dashes and converted to a date for Weekday, so 8
            ' characters that don't form a valid date make the conversion throw. Only the first
            ' three characters of the weekday name are kept.
            xStr += Mid(WeekdayName(Weekday(Mid(Text, 1, 4) & "-" & Mid(Text, 5, 2) & "-" & Mid(Text, 7, 2), vbSunday)), 1, 3)
        End If
        '마스크 적용
        If xStr <> "" And Mask <> "" Then
            xStr = Format(xStr, Mask)
        End If
        STR2DATE_KOR_weekday = xStr
    End Function

    Private Function Parameter(ByVal tmpStr As String) As List(Of String)  'tmpSTr이 파라메타 정보가지고 있음
        ' Split yields one entry per '^'-separated field, empty fields included. Entries are
        ' appended to Param_Arr, which is never cleared, so a second call would add entries after
        ' the first set and leave index 0 unchanged.
        Dim strSplit As String() = Split(tmpStr, "^")
        For i As Integer = 0 To UBound(strSplit)
            Param_Arr.Add(strSplit(i))
        Next
        Return Param_Arr
    End Function

    ''' <summary>
    ''' TOOLSTRIP 버튼 수행 
    ''' </summary>
    ''' <param name="btn"></param>
    ''' <remarks></remarks>
    Public Overrides Sub tlbMain_Click(btn As ToolStripSplitButton)
        Dim iRow = vS1.ActiveSheet.ActiveRow.Index

        If btn.Equals(tsbMain1) Then
            Try

            Catch ex As Exception
                MsgLogBox(ex)
            End Try
        End If
        If btn.Equals(tsbMain2) Then
            Try


            Catch ex As Exception
                MsgLogBox(ex)
            End Try
        End If
        If btn.Equals(tsbMain3) Then
            Try


            Catch ex As Exception
                MsgLogBox(ex)
            End Try
        End If
        ' The print settings are applied just before printing. If no report row is found they are
        ' not reassigned, and the sheet prints with the PrintInfo it already has.
        If btn.Equals(tsbMain5) Then  '인쇄
            Call form_print_setting_VS1()
            vS1.PrintSheet(0)
        End If

    End Sub

    Public Overrides Sub cmsMenu_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' 결재에 디자인에 대한 레이아웃 XML 파일을 오픈한다.
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <remarks></remarks>
    Private Sub OpenSpreadFile(ByVal filename As String)

        Dim FN As String = filename

        Try
            ' Open replaces the sheet with the XML layout. A failure only shows its message, and
            ' the search then runs against whatever the sheet still holds.
            Dim res As Boolean = vS1.Open(FN)

        Catch f1 As Exception

            MsgBoxEx(f1.Message).ToString()

        End Try

    End Sub

    Private Sub form_print_setting_VS1()

        Try
            ' Settings come from the report table row whose REPORT_NAME equals xREPORT_NAME;
            ' without such a row this method changes nothing.
            If T_REPORT.SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") = False Then Exit Sub

            ' Smart print rules: scale from 1.0 down to 0.1 in steps of 0.01, best-fit columns,
            ' then landscape. They only take effect while UseSmartPrint is on.
            Dim sptRules As FarPoint.Win.Spread.SmartPrintRulesCollection = New FarPoint.Win.Spread.SmartPrintRulesCollection()
            sptRules.Add(New FarPoint.Win.Spread.ScaleRule(FarPoint.Win.Spread.ResetOption.None, 1.0F, 0.1F, 0.01F))
            sptRules.Add(New FarPoint.Win.Spread.BestFitColumnRule(FarPoint.Win.Spread.ResetOption.None))
            sptRules.Add(New FarPoint.Win.Spread.LandscapeRule(FarPoint.Win.Spread.ResetOption.None))
            pi.SmartPrintRules = sptRules

            With pi
                ''그 출력영역의 사이즈 조절 0 이면 원사이즈 비율 유지
                .ZoomFactor = 1

                ''첫페이지 번호 조절 
                .FirstPageNumber = 1

                ''지정된 셀이나 범위로 인쇄영역 조절
                .PrintType = FarPoint.Win.Spread.PrintType.CellRange

                ''페이지 출력순서
                .PageOrder = FarPoint.Win.Spread.PrintPageOrder.OverThenDown

                ''출력할 열을 가로방향 화면에 맞게 확대/축소
                .BestFitCols = False

                ''출력할 행을 세로방향 화면에 맞게 확대/축소
                .BestFitRows = False

                ''페이지 범위 출력내용 지정할때만 사용
                .PageStart = -1
                .PageEnd = -1

                ''출력할 페이지 미리보기 사용
                .Preview = True

                ''표 윤곽선 출력
                .ShowBorder = False

                ''표 그리드라인 출력
                .ShowGrid = False

                ''표 색깔 출력
                .ShowColor = True

                ''표 그림자 출력
                .ShowShadows = True

                ''열, 행 머리 출력
                .ShowColumnHeader = FarPoint.Win.Spread.PrintHeader.Hide
                .ShowRowHeader = FarPoint.Win.Spread.PrintHeader.Hide

                ''바닥 머리 출력
                .ShowColumnFooter = FarPoint.Win.Spread.PrintHeader.Inherit
                .ShowColumnFooterEachPage = True

                ''타이틀, 서브타이틀 출력
                .ShowTitle = FarPoint.Win.Spread.PrintTitle.Hide
                .ShowSubtitle = FarPoint.Win.Spread.PrintTitle.Hide
                ' This is overridden at the end of the block, where ShowPrintDialog is set True,
                ' so the dialog is shown.
                .ShowPrintDialog = False


                .UseMax = True
                ' The knitting report prints without the smart rules; the other reports use them.
                If Param_Arr(0) = "1" Then
                    .UseSmartPrint = False
                Else
                    .UseSmartPrint = True
                End If


                ''투명도
                .Opacity = 255

                ''셀노트 출력
                .PrintNotes = FarPoint.Win.Spread.PrintNotes.None

                ''셀그림 출력
                .PrintShapes = True

                ''반복출력
                .RepeatColStart = -1
                .RepeatColEnd = -1

                ''반복출력
                .RepeatRowStart = 0

                ''몇페이지로 출력물 확대(컬럼) 확대축소가 제대로 되지 않을 때 사용
                ''몇페이지로 출력물 확대(행) 확대축소가 제대로 되지 않을 때 사용
                .SmartPrintPagesTall = 500
                ' Smart print is held to one page wide and up to 500 pages tall.
                .SmartPrintPagesWide = 1

                ''여백조절
                .HeaderHeight = -1
                .FooterHeight = 10

                ''PDF 로 출력
                .PrintToPdf = False
                .PdfWriteMode = FarPoint.Win.Spread.PdfWriteMode.New
                .PdfWriteTo = FarPoint.Win.Spread.PdfWriteTo.File

                ''여백
                .Margin.Left = 0
                .Margin.Right = 0
                ' Top and bottom margins, repeated rows, orientation and centering all come from
                ' the report table row loaded above.
                .Margin.Top = T_REPORT.D_REPORT.MARGIN_TOP
                .Margin.Bottom = T_REPORT.D_REPORT.MARGIN_BOTTON


                ' Rows 0 through this stored value repeat at the top of each printed page.
                .RepeatRowEnd = T_REPORT.D_REPORT.REPEATROWEND

                ''방향
                .Orientation = T_REPORT.D_REPORT.ORIENTATION

                ''가운대 정렬
                .Centering = T_REPORT.D_REPORT.CENTERING

                ''인쇄창 표시 유무
                .ShowPrintDialog = True
            End With


            ' Assigning pi to sheet 0 is what makes these settings apply to the next PrintSheet
            ' call.
            vS1.Sheets(0).PrintInfo = pi


        Catch ex As Exception
            MsgLogBox(ex)

        End Try


    End Sub

End Class
