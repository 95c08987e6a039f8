''' <summary>
''' Fills a FarPoint spread template with a work-order print sheet for one file number and prints
''' it. Loading opens a template XML from the startup folder, splits Pub.RPARAMETER into Param_Arr,
''' and fills cboRGCD with the file's process codes plus a [999] SHIPMENT entry, keeping the codes
''' in the parallel array codRGCD. Choosing a code or pressing search runs DATA_SEARCH01
''' (DATA_SEARCH01_SHIP for 999), which writes the header block and then calls DATA_SEARCH02 (or
''' DATA_SEARCH02_SHIP) for the detail rows below it; that call ends in SET_MERGE or SET_MERGE_SHIP
''' to span cells. xPROCEDURE must name the stored procedure before each search call, and DS01 is
''' overwritten by every query, so the header loop finishes before the detail query replaces it. The
''' print button applies the PrintInfo settings and prints the active sheet.
''' </summary>
Public Class P_PRINT_ORDER_SHEET_PART
    Inherits B_PFP1
    ''' <summary>
    ''' Row count of the latest query, plus one after a search; a value above 10000 makes the
    ''' searches call PRG_SET before filling rows.
    ''' </summary>
    Dim Dsu01 As Integer
    ''' <summary>
    ''' Print settings built by form_print_setting_VS1 and assigned to the active sheet just before
    ''' PrintSheet runs.
    ''' </summary>
    Dim pi As New FarPoint.Win.Spread.PrintInfo
    ''' <summary>
    ''' Base name of the template opened from the startup folder (with .xml added) and the
    ''' REPORT_NAME passed to SEARCH_REPORT; the combo handler switches it between the process and
    ''' shipment templates.
    ''' </summary>
    Dim xREPORT_NAME As String = ""
    ''' <summary>
    ''' Template row where FORM_INIT and the combo handler start clearing: its data is cleared, and
    ''' every row below it is cleared as well.
    ''' </summary>
    Dim pROW = 17
    ''' <summary>
    ''' Height given to each header and detail row the searches write.
    ''' </summary>
    Dim rHEIGHT = 16
    Dim DATSRC01_DATCNT1 As Integer
    Dim DATSRC01_DATCNT2 As Integer
    Dim GAP_NOMALETC(10) As Double
    ''' <summary>
    ''' Rows added by the last detail run, kept so the next run can remove them: index 0 for
    ''' DATA_SEARCH02, index 1 for DATA_SEARCH02_SHIP. Reopening a template sets them back to 0,
    ''' since a fresh template has none of those rows.
    ''' </summary>
    Dim DROWS(10) As Integer

    ''' <summary>
    ''' Element 0 is set to 1 by each search once its query has returned; the array is also handed
    ''' to HEADER_SETTING when the active sheet changes.
    ''' </summary>
    Dim H_FLAG(9) As Integer
    ''' <summary>
    ''' Values split from Pub.RPARAMETER on '^'. Element 0 is the file number used in the
    ''' process-code query and in every procedure call. Element 1 goes to the procedures as a later
    ''' argument. RPARAMETER therefore needs at least one caret before any search runs.
    ''' </summary>
    Dim Param_Arr As New List(Of String)
    ''' <summary>
    ''' Process codes in the same order as the cboRGCD items, so codRGCD(SelectedIndex) gives the
    ''' selected code; FORM_INIT sizes it to the query row count plus one and puts 999 in the last
    ''' slot.
    ''' </summary>
    Dim codRGCD() As String = {""}
    Dim RGCD_VALUE(13) As Integer

    ''' <summary>
    ''' Remarks collected from the header query and printed in the 비고 block under the detail rows.
    ''' </summary>
    Dim STR_REMK As String = ""
    Dim STR_GREMK As String = ""
    ''' <summary>
    ''' Stored procedure name that the next search passes to M_G_DB.PrcDS; each header search reads
    ''' it, then sets the detail procedure name before calling the detail search.
    ''' </summary>
    Dim xPROCEDURE As String = ""
    ''' <summary>
    ''' Style number from the first header row, passed to SEARCH_STNO_ALL by HEADER_SETTING; it
    ''' stays empty until a header search has run.
    ''' </summary>
    Dim xSTNO As String = ""


    ''' <summary>
    ''' The process template name is set before FORM_INIT, which opens that file; DATA_INIT then
    ''' formats the title cell.
    ''' </summary>
    Private Sub P_PRINT_ORDER_SHEET_PART_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        xREPORT_NAME = "F_PRINT_ORDER_SHEET_PART"
        Text = Text & " [" & Name & "]"   '화면 제목에 프로그램 ID 추가

        FORM_INIT()
        DATA_INIT()


    End Sub


    ''' <summary>
    ''' Builds the toolbar, opens the template, reads the run parameters and fills cboRGCD. It must
    ''' run before any search, because every search indexes codRGCD and Param_Arr.
    ''' </summary>
    Private Sub FORM_INIT()
        '############################################################################################
        '## - TOOLBUTTON 지정 (저장/수정/삭제/인쇄/닫기) - [T]RUE,[F]ALSE                           ##
        '##  + 저장,수정,삭제, 인쇄, 닫기                                                        ##
        '##  + 화면 지정에 따라 T/F 조정 합니다.                                                    ##
        '##  + TOOLBUTTON 지정에 따라 화면하단 버튼 지정대로 따라 오게 했습니다.                   ##
        '############################################################################################

        Dim bTOOL(4) As Boolean : Dim bCtl(4) As Boolean
        '[변경][추가][삭제][인쇄][닫기]
        bTOOL(0) = True : bTOOL(1) = True : bTOOL(2) = True
        bTOOL(3) = True : bTOOL(4) = True
        '[변경][추가][삭제][인쇄][닫기]
        bCtl(0) = False : bCtl(1) = False : bCtl(2) = False
        bCtl(3) = False : bCtl(4) = True
        M_L_CTRL.TLS_SET(tlsMain, bTOOL, bCtl, Nothing)

        Dim HT_CTRL(0) As Control
        HT_CTRL(0) = vS1
        Me.grpCondHide(HT_CTRL)    '조건 모두 컨트롤 숨기기
        grpCond.Visible = False

        Dim xPRINT_PATH As String = ""
        xPRINT_PATH = ""

        ' Leaves with no template loaded and the combo unfilled when the startup folder can't be
        ' found.
        If System.IO.Directory.Exists(Application.StartupPath & "\") = False Then
            Exit Sub
        End If

        xPRINT_PATH = Application.StartupPath & "\" & xREPORT_NAME

        If xPRINT_PATH = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Exit Sub
        End If

        xPRINT_PATH = xPRINT_PATH & ".xml"
        OpenSpreadFile(xPRINT_PATH)

        '기존 행 삭제
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        ' Row pROW keeps its formatting, because the last argument True clears data only. Every
        ' row below loses both data and formatting (False). The sheet is then cut so that it ends
        ' at row pROW.
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
        '기존 행 삭제
        vS1.ActiveSheet.RowCount = pROW + 1

        ' Param_Arr has to be filled before the query below, which reads element 0.
        Parameter(Pub.RPARAMETER)        '보고서 출력조건 추가 및 조건 체크

        Dim k = 0

        Dim xRGCD_NAME As String = ""
        ' Lists the distinct non-blank process codes held in columns RGCD01 to RGCD05 of PFK5091
        ' for this file number. UNPIVOT turns C_1..C_5 into one row per code, and the left join
        ' adds a name from PFK7171 where KSEL is '015', leaving RGCD_NAME null when none matches.
        ' Single quotes in the file number are doubled before it goes into the text.
        SQL = "  SELECT NAME_COL,RGCD,A.K7171_KNAME AS RGCD_NAME  "
        SQL += "   FROM "
        SQL += " (SELECT ISNULL(K5091_RGCD01,'') AS C_1 "
        SQL += "  ,ISNULL(K5091_RGCD02,'') AS C_2 "
        SQL += "   ,ISNULL(K5091_RGCD03,'') AS C_3 "
        SQL += "   ,ISNULL(K5091_RGCD04,'') AS C_4 "
        SQL += "   ,ISNULL(K5091_RGCD05,'') AS C_5 "
        SQL += "   FROM PFK5091 A"
        SQL += "  WHERE K5091_FILENO IN (SELECT K5111_FILENO "
        SQL += "  FROM PFK5111 "
        SQL += "                      WHERE K5111_FILENO = '" & Replace(Param_Arr(0), "'", "''") & "' ) "     '2015.09.16 요청
        SQL += "AND (K5091_RGCD01 <> '' OR K5091_RGCD02 <> '' OR K5091_RGCD03 <> '' OR K5091_RGCD04 <> '' OR K5091_RGCD05 <> '' )"
        SQL += " AND (K5091_RGCD01 IS NOT NULL OR K5091_RGCD02 IS NOT NULL OR K5091_RGCD03 IS NOT NULL OR K5091_RGCD04 IS NOT NULL OR K5091_RGCD05 IS NOT NULL )"
        SQL += "  GROUP BY K5091_RGCD01,K5091_RGCD02,K5091_RGCD03,K5091_RGCD04,K5091_RGCD05) p "
        SQL += " UNPIVOT "
        SQL += " (RGCD FOR NAME_COL IN "
        SQL += " (C_1,C_2,C_3,C_4,C_5) "
        SQL += " )AS unpvt "
        SQL += " LEFT JOIN PFK7171 A ON RGCD = A.K7171_KCODE AND A.K7171_KSEL = '015' "
        SQL += " WHERE RGCD <> '' "
        SQL += " GROUP BY NAME_COL, RGCD, A.K7171_KNAME"
        DS01 = M_G_DB.SqlDS(SQL, cn)
        ' ReDim with the row count as upper bound gives one slot more than there are rows, and
        ' that slot takes the 999 code; three rows give indexes 0 to 3.
        ReDim codRGCD(DS01.Tables(0).Rows.Count)
        Dim EEE = 0
        ' With no process codes the message is shown and Application.Exit is called before
        ' anything else is filled.
        If DS01.Tables(0).Rows.Count = 0 Then
            vS1.Visible = False
            MsgBox("대표공정이 없습니다. 대표공정을 입력해 주세요.")
            Application.Exit()
            Exit Sub
        End If

        Dsu01 = DS01.Tables(0).Rows.Count     '//Detail DataSet Row 수
        Dim row01 As DataRow
        k = 0
        For Each row01 In DS01.Tables(0).Rows
            ' Entries are built as '[code] name;' in query order, the same order codRGCD is filled
            ' in, so combo index and array index stay aligned.
            xRGCD_NAME = xRGCD_NAME & "[" & row01.Item("RGCD") & "] " & row01.Item("RGCD_NAME") & ";"
            codRGCD(EEE) = row01.Item("RGCD")
            EEE += 1
        Next

        ' The text ends with ';', so Split leaves an empty last element: '[A] X;[B] Y;' splits
        ' into three parts, and the loop up to UBound - 1 adds only the first two.
        Dim results() As String = Split(xRGCD_NAME, ";")
        cboRGCD.cboText.Items.Clear()

        For k = 0 To UBound(results) - 1
            cboRGCD.cboText.Items.Add(results(k))
        Next
        ' The shipment entry goes last in both the combo and codRGCD. The searches test the code
        ' for 999 to pick the shipment procedures, while the combo handler tests for this exact
        ' item text to pick the shipment template.
        cboRGCD.cboText.Items.Add("[999] SHIPMENT")
        codRGCD(EEE) = "999"
        cboRGCD.cboText.SelectedIndex = 0

        ' When the template has a shape named rectangle1, SIGN.PNG from the startup folder becomes
        ' its centered background; the combo handler repeats this after every template reload.
        If IsNothing(vS1.ActiveSheet.GetShape("rectangle1")) = True Then
        Else
            CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage = New FarPoint.Win.Picture(Image.FromFile(IO.Path.Combine(Application.StartupPath, "SIGN.PNG")))
            CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage.Style = FarPoint.Win.RenderStyle.Centered
        End If

    End Sub


    ''' <summary>
    ''' Walks rows STARTROW..LASTROW written by DATA_SEARCH02 and reads the SEL value kept in column
    ''' 0 through getCell. 1 is a detail row, 2 a subtotal, and 3 a row spanned over columns 0 to 4;
    ''' anything else is counted like a detail row. xRowCnt marks where the current span of columns
    ''' 1-2 starts, and vRowCnt(0) counts the rows since the last subtotal.
    ''' </summary>
    Private Sub SET_MERGE(ByVal STARTROW As Long, ByVal LASTROW As Long)
        Dim x = 0
        Dim vRowCnt(9) As Integer
        Dim xRowCnt As Integer = 0
        Dim xGUBUN As String = ""
        vRowCnt(0) = 0
        vRowCnt(1) = 0
        vRowCnt(2) = 0
        vRowCnt(3) = 0
        vRowCnt(4) = 0
        vRowCnt(5) = 0
        vRowCnt(6) = 0
        vRowCnt(7) = 0
        vRowCnt(8) = 0
        vRowCnt(9) = 0

        '소계 MERGE
        xRowCnt = STARTROW
        ' The STARTROW row itself fails every x > STARTROW test, so it always lands in the Else
        ' branch and is counted.
        For x = STARTROW To LASTROW
            xGUBUN = getCell(vS1, 0, x)
            If x > STARTROW And xGUBUN = "1" Then
                '소계 COUNT
                vRowCnt(0) += 1
                vRowCnt(1) += 1
                ' Spans in columns 1-2 are cut at print-block ends: (x - 4 + 1) Mod 40 = 0 holds
                ' for x = 43, 83, 123..., so a run reaching row 43 is spanned through 43 and the
                ' next run starts at 44.
                If x > 4 And (x - 4 + 1) Mod 40 = 0 Then
                    If x - xRowCnt <> 0 Then
                        vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(xRowCnt, 1, x - xRowCnt + 1, 2)
                    End If
                    xRowCnt = x + 1
                End If
            ElseIf x > STARTROW And xGUBUN = "2" Then
                ' At a subtotal the pending run is spanned up to the row above it (x - xRowCnt
                ' rows), whether or not this is a block end. The next run then starts after the
                ' subtotal.
                If x > 4 And (x - 4 + 1) Mod 40 = 0 Then
                    If x - xRowCnt <> 0 Then
                        vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(xRowCnt, 1, x - xRowCnt, 2)
                    End If
                    xRowCnt = x + 1
                Else
                    If x - xRowCnt <> 0 Then
                        vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(xRowCnt, 1, x - xRowCnt, 2)
                    End If
                    xRowCnt = x + 1
                End If

                ' Subtotal rows get cRPTETOT4 from column 1 to the last column, the text 소계 and a
                ' span over columns 1 to 4.
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(x, 1, x, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT4
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(x, 1, x, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                setData(vS1, 1, x, "소계", "", False)
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(x, 1, 1, 4)
                ' x - vRowCnt(0) is the group's first row, because vRowCnt(0) counts the rows
                ' since the previous subtotal. There, column 12, where DATA_SEARCH02 puts the
                ' picture, is spanned 8 rows by 2 columns. Example: detail rows 20 to 26 with the
                ' subtotal at 27 give vRowCnt(0) = 7, so the span starts at row 20.
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(x - vRowCnt(0), 12, 8, 2)
                With vS1.Sheets(vS1.ActiveSheetIndex).Cells(x - vRowCnt(0), 0, x - vRowCnt(0), 1)
                    .HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    .VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
                End With
                ' Spans columns 1-2 over the seven rows above the subtotal, which is the group
                ' size DATA_SEARCH02 pads short groups to.
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(x - 7, 1, 7, 2)
                vRowCnt(0) = 0
            ElseIf x > STARTROW And xGUBUN = "3" Then
                ' Rows tagged 3 are colored cRPTETOT3 across the whole row, with columns 0-1
                ' centered.
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(x, 0, x, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT3
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(x, 0, x, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(x, 0, 1, 5)
            Else
                '소계 COUNT
                vRowCnt(0) += 1
                vRowCnt(1) += 1
                If x > 4 And (x - 4 + 1) Mod 40 = 0 Then
                    If x - xRowCnt <> 0 Then
                        vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(xRowCnt, 1, x - xRowCnt + 1, 2)
                    End If
                    xRowCnt = x + 1
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shipment counterpart of SET_MERGE for rows written by DATA_SEARCH02_SHIP. Subtotal rows (SEL
    ''' 2) are colored and labelled. Within the rows scanned at each subtotal, consecutive equal
    ''' values in column 1 are spanned over columns 1-2. Rows tagged 3 are colored and spanned over
    ''' columns 0 to 3.
    ''' </summary>
    Private Sub SET_MERGE_SHIP(ByVal STARTROW As Long, ByVal LASTROW As Long)
        Dim x = 0
        Dim xCD = 0
        Dim vRowCnt(9) As Integer
        Dim xRowCnt As Integer = 0
        Dim xGUBUN As String = ""
        vRowCnt(0) = 0
        vRowCnt(1) = 0
        vRowCnt(2) = 0
        vRowCnt(3) = 0
        vRowCnt(4) = 0
        vRowCnt(5) = 0
        vRowCnt(6) = 0
        vRowCnt(7) = 0
        vRowCnt(8) = 0
        vRowCnt(9) = 0

        ' Column 1 value of the previous scanned row; it carries over from one subtotal's scan
        ' into the next.
        Dim CHK_GJCD As String = ""
        '소계 MERGE
        xRowCnt = STARTROW
        For x = STARTROW To LASTROW
            xGUBUN = getCell(vS1, 0, x)
            If x > STARTROW And xGUBUN = "1" Then
                '소계 COUNT
                vRowCnt(0) += 1
            ElseIf x > STARTROW And xGUBUN = "2" Then

                vS1.Sheets(vS1.ActiveSheetIndex).Cells(x, 1, x, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT4
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(x, 1, x, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                setData(vS1, 1, x, "소계", "", False)

                ' Scans from xRowCnt to the subtotal row. A value that differs from CHK_GJCD, with
                ' a nonzero run length, spans the finished run of vRowCnt(1) rows ending just
                ' above xCD and starts a new run of 1. Trace from the start with column 1 values
                ' A, A, B, then the subtotal: the first A only counts because the length is 0, and
                ' the second A makes 2. B spans the two A rows and restarts the count at 1, and 소계
                ' spans the single B row.
                For xCD = xRowCnt To x
                    If x > STARTROW And getData(vS1, 1, xCD) <> CHK_GJCD And vRowCnt(1) <> 0 Then
                        ' Moves the next scan's start past this subtotal; the For bounds were
                        ' fixed on entry, so the current scan still runs to x.
                        xRowCnt = x + 1
                        vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(xCD - vRowCnt(1), 1, vRowCnt(1), 2)
                        vRowCnt(1) = 1
                    Else
                        '소계 COUNT
                        vRowCnt(1) += 1
                    End If
                    CHK_GJCD = getData(vS1, 1, xCD)
                Next
                vRowCnt(0) = 0

                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(x, 1, 1, 3)
            ElseIf x > STARTROW And xGUBUN = "3" Then
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(x, 0, x, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT3
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(x, 0, x, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(x, 0, 1, 4)

            Else
                '소계 COUNT
                vRowCnt(0) += 1
            End If
        Next

        ' Runs after all run spans exist, so every row reading 소계 in column 1 ends with the
        ' three-column span.
        For xCD = STARTROW To LASTROW
            If getData(vS1, 1, xCD) = "소계" Then
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(xCD, 1, 1, 3)
            End If

        Next
    End Sub


    ''' <summary>
    ''' Splits on '^' and appends each part to Param_Arr, returning that same list; 'A^1' adds 'A'
    ''' and '1'. A second call appends after the first call's values, so indexes 0 and 1 keep the
    ''' first values.
    ''' </summary>
    Private Function Parameter(tmpStr As String) As List(Of String)
        Dim tmpParam() As String = Split(tmpStr, "^")

        Dim iX As Integer
        For iX = 0 To UBound(tmpParam)
            Param_Arr.Add(tmpParam(iX))
        Next

        Return Param_Arr
    End Function

    ''' <summary>
    ''' Formats the title cell once at load, before any search has filled it.
    ''' </summary>
    Private Sub DATA_INIT()
        Call HEADER_SETTING()

    End Sub

    ''' <summary>
    ''' Uses the same routing as the combo handler. Code 999 at the selected index picks the
    ''' shipment procedures and any other code the process ones. xPROCEDURE is set first because the
    ''' search reads it.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        If DATA_CHECK() = False Then
            Exit Sub
        End If

        If codRGCD(cboRGCD.cboText.SelectedIndex) = "999" Then
            xPROCEDURE = "USP_REPORT_SHIPMENT_ORDER_SHEET_VER2"
            DATA_SEARCH01_SHIP()
        Else
            xPROCEDURE = "USP_PRINT_REPORT_ORDER_SHEET_VER2"
            DATA_SEARCH01()
        End If

    End Sub

    Private Sub vS1_CellClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs)
        Dim iRow As Integer
        Dim iCol As Integer
        iRow = e.Row

        iCol = e.Column
        If sender.Equals(vS1) Then
            If e.Button = Windows.Forms.MouseButtons.Right Then

            End If
        End If
    End Sub

    Private Sub vS1_GotFocus(sender As Object, e As EventArgs)
        Dim xNROW = vS1.ActiveSheet.ActiveRow.Index
        Dim bTOOL(4) As Boolean
        '[변경][추가][삭제][인쇄][닫기]
        bTOOL(0) = False : bTOOL(1) = False : bTOOL(2) = True
        bTOOL(3) = False : bTOOL(4) = True
        M_L_CTRL.TLS_SET(tlsMain, Nothing, bTOOL, Nothing)
    End Sub

    Private Sub vS1_LostFocus(sender As Object, e As EventArgs)
        Dim bTOOL(4) As Boolean
        '[변경][추가][삭제][인쇄][닫기]
        bTOOL(0) = False : bTOOL(1) = False : bTOOL(2) = False
        bTOOL(3) = False : bTOOL(4) = True
        M_L_CTRL.TLS_SET(tlsMain, Nothing, bTOOL, Nothing)
    End Sub

    Private Sub vS1_ActiveSheetChanged(sender As Object, e As EventArgs) Handles vS1.ActiveSheetChanged
        '탭이 변경되었을 때 조건들 모두 삭제 및 재설정
        CTR_CLEAR(pnlTop)
        CTR_CLEAR(grpCond)
        ' Reformats the title cell for the newly active sheet after the condition controls are
        ' cleared.
        Call HEADER_SETTING("", 1, H_FLAG)
    End Sub


    ''' <summary>
    ''' Reloads the template that matches the selection, then searches at once when the item text
    ''' carries a code. The spread is reset and reopened on every change, which is why DROWS is
    ''' zeroed: the fresh template has none of the rows an earlier run added.
    ''' </summary>
    Private Sub cboRGCD_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRGCD.cboTextSelectedIndexChanged
        If cboRGCD.cboText.SelectedItem = "[999] SHIPMENT" Then
            xREPORT_NAME = "F_SHIPMENT_ORDER_SHEET_PART"
        Else
            xREPORT_NAME = "F_PRINT_ORDER_SHEET_PART"
        End If


        If xREPORT_NAME <> "" Then
            vS1.Reset()
            Dim xPRINT_PATH As String = ""
            xPRINT_PATH = ""

            If System.IO.Directory.Exists(Application.StartupPath & "\") = False Then
                Exit Sub
            End If

            xPRINT_PATH = Application.StartupPath & "\" & xREPORT_NAME

            If xPRINT_PATH = "" Then
                MsgBox("레포트가 없습니다.  확인 바랍니다.")
                Exit Sub
            End If

            xPRINT_PATH = xPRINT_PATH & ".xml"
            DROWS(0) = 0
            DROWS(1) = 0
            DROWS(2) = 0
            DROWS(3) = 0
            OpenSpreadFile(xPRINT_PATH)

            '기존 행 삭제
            vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            ' Unlike FORM_INIT, rows below pROW are cleared of data only here (last argument
            ' True), keeping their formatting. Four rows are added after the last row instead of
            ' cutting the sheet.
            vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, True)
            '기존 행 삭제
            vS1.ActiveSheet.RowCount = vS1.ActiveSheet.RowCount + 4

            If IsNothing(vS1.ActiveSheet.GetShape("rectangle1")) = True Then
            Else
                CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage = New FarPoint.Win.Picture(Image.FromFile(IO.Path.Combine(Application.StartupPath, "SIGN.PNG")))
                CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage.Style = FarPoint.Win.RenderStyle.Centered
            End If
        End If

        ' Mid(text, 2, 3) takes the three characters after '[', so '[999] SHIPMENT' gives '999'.
        ' When they are blank, no search runs.
        If Trim(Mid(cboRGCD.cboText.Text, 2, 3)) = "" Then
        Else
            If DATA_CHECK() = False Then
                Exit Sub
            End If

            If codRGCD(cboRGCD.cboText.SelectedIndex) = "999" Then
                xPROCEDURE = "USP_REPORT_SHIPMENT_ORDER_SHEET_VER2"
                DATA_SEARCH01_SHIP()
            Else
                xPROCEDURE = "USP_PRINT_REPORT_ORDER_SHEET_VER2"
                DATA_SEARCH01()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Fills the process sheet's header from the first row of xPROCEDURE's result, then calls the
    ''' detail search with a start row below the header. Rows 0 and 2 take the title, file number,
    ''' O/S, style and order numbers. Rows 4 to 11 take the labelled fields in columns 3, 6 and 11.
    ''' Returns False when no code is chosen, the result is empty, or an exception is logged.
    ''' </summary>
    Private Function DATA_SEARCH01() As Boolean

        Try
            '해당 조건에 맞는 데이터만 삭제

            Dim CellType2 As New FarPoint.Win.Spread.CellType.TextCellType
            '입력할 수 있는 문자열 속성 지정
            CellType2.ShrinkToFit = True
            Dim row01 As System.Data.DataRow = Nothing
            Dim xrow01 As System.Data.DataRow = Nothing
            Dim DETL_ROW As Integer = 0
            Dim i As Integer = 0
            Dim k As Integer



            Dim xARR_TOTAL(16) As Double
            Dim xARR_TOTAL2(16) As Double
            Dim ARR_TOTAL_GRP(16) As Double


            k = 4
            Dim TITLES1 As String = ""
            Dim TITLES2 As String = ""
            Dim TITLES3 As String = ""


            Dim xRGCD As String = "0"
            STR_REMK = ""
            STR_GREMK = ""
            vS1.Enabled = False '디비리드시 작업불능
            ProgressBar1.Visible = True
            PanelP11.Visible = True

            Dim NGCOUNT As Long = 0

            ' The dashed text stands for no selection and sends an empty code to the procedure;
            ' otherwise the code comes from codRGCD at the selected index.
            If cboRGCD.cboText.Text <> "---------------" Then       '2015.06.03 대표공정코드받아오기~
                xRGCD = codRGCD(cboRGCD.cboText.SelectedIndex)
            Else
                xRGCD = ""
            End If


            If cboRGCD.cboText.SelectedValue >= 0 Then       '2015.05.12 요청사항 (데이터 정합성 맞추기)
                ' Arguments are the file number, Param_Arr(1) and the process code.
                DS01 = M_G_DB.PrcDS(xPROCEDURE, cn, Param_Arr(0), Param_Arr(1), xRGCD)
            Else
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                Call SPR_END(vS1)

                MsgBoxEx("대표공정을 선택해 주세요", _MSG_STYLE.MB_OK, Nothing, Nothing, Nothing, "", "", "")

                Return False
            End If


            '데이타 조회....
            If DS01.Tables(0).Rows.Count = 0 Then
                ' With no rows, H_FLAG(0) is still set, the progress display is hidden and the
                ' title cell is reformatted before returning False.
                H_FLAG(0) = 1
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                Call SPR_END(vS1)

                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", _MSG_STYLE.MB_OK, Nothing, Nothing, Nothing, "", "", "")
                '2013.10.10 수정
                Call HEADER_SETTING()

                Return False
            End If
            H_FLAG(0) = 1

            ' The row count plus one; more than 10000 rows sets up the prg progress display.
            Dsu01 = DS01.Tables(0).Rows.Count + 1      '//Detail DataSet Row 수
            vS1.Enabled = True '디비리드시 작업가능
            ' The spread stays hidden with layout suspended while rows are written; it is shown
            ' again only after the detail search returns.
            vS1.Visible = False

            vS1.SuspendLayout()
            '//Progress Bar 초기설정
            If Dsu01 > 10000 Then PRG_SET(prg, Me, Dsu01)
            ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1
            DETL_ROW = k
            If Param_Arr(1) = "1" Then
                '국내 (="1")
                TITLES2 = "자체"
            ElseIf Param_Arr(1) = "2" Then
                '외주 (="2")
                TITLES2 = "외주"
            Else
                '전체 (="3")
                TITLES2 = "자체.외주"
            End If

            For Each row01 In DS01.Tables(0).Rows
                PRG_VALUE(prg, DETL_ROW + 1)
                ' ProgressBar1 follows the sheet row (DETL_ROW + 1) rather than the result index,
                ' and is updated only while that stays within Maximum. With three result rows,
                ' Maximum is 4 and DETL_ROW starts at 4, so the bar never moves.
                If ProgressBar1.Maximum > DETL_ROW Then ProgressBar1.Value = DETL_ROW + 1
                ' Only the first result row, while DETL_ROW still equals k (4), fills the header.
                ' Later rows only set shrink-to-fit cells and advance DETL_ROW, which fixes where
                ' the detail block starts.
                If DETL_ROW = k Then


                    ' Cell (0,0) shows barFILENO framed by asterisks, left aligned with shrink to
                    ' fit.
                    setData(vS1, 0, 0, "*" + row01.Item("barFILENO") + "*", "", False)
                    vS1.ActiveSheet.Cells(0, 0).CellType = CellType2
                    vS1.ActiveSheet.Cells(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left


                    setData(vS1, 4, 0, row01.Item("TITLE"), "", False)
                    setData(vS1, 0, 2, "O/S No : " & row01.Item("OS_NO"), "", False)
                    setData(vS1, 4, 2, "Style No : " & row01.Item("STNO"), "", False)
                    xSTNO = row01.Item("STNO")
                    setData(vS1, 7, 2, "Order No : " & row01.Item("ODNO"), "", False)

                    setData(vS1, 3, DETL_ROW, row01.Item("GNAME"), "", False)

                    setData(vS1, 3, DETL_ROW + 1, row01.Item("DEPT_NAME"), "", False)

                    setData(vS1, 3, DETL_ROW + 2, row01.Item("GNAME2"), "", False)
                    setData(vS1, 3, DETL_ROW + 3, row01.Item("PART_NAME"), "", False)

                    setData(vS1, 3, DETL_ROW + 4, row01.Item("TEAM"), "", False)
                    setData(vS1, 0, DETL_ROW + 5, "원단용도", "", False)
                    setData(vS1, 3, DETL_ROW + 5, row01.Item("WDCD_NAME"), "", False)

                    setData(vS1, 6, DETL_ROW, row01.Item("BUYER"), "", False)
                    setData(vS1, 6, DETL_ROW + 1, row01.Item("SMP_ODNO"), "", False)

                    setData(vS1, 6, DETL_ROW + 2, row01.Item("PGNAME"), "", False)
                    setData(vS1, 6, DETL_ROW + 3, row01.Item("NGNAME"), "", False)

                    ' NDATE is read as yyyymmdd: characters 1-4, 5-6 and 7-8 are joined with
                    ' slashes into yyyy/mm/dd.
                    setData(vS1, 6, DETL_ROW + 4, Mid(row01.Item("NDATE"), 1, 4) & "/" & Mid(row01.Item("NDATE"), 5, 2) & "/" & Mid(row01.Item("NDATE"), 7, 2), "", False)

                    setData(vS1, 6, DETL_ROW + 5, row01.Item("FNAME"), "", False)

                    setData(vS1, 11, DETL_ROW, row01.Item("JBGU_NAME"), "", False)
                    setData(vS1, 9, DETL_ROW + 1, "관리담당", "", False)
                    setData(vS1, 11, DETL_ROW + 1, row01.Item("SANO_NAME"), "", False)
                    setData(vS1, 9, DETL_ROW + 2, "나염구분", "", False)
                    setData(vS1, 11, DETL_ROW + 2, row01.Item("NEGU_KNAME"), "", False)

                    setData(vS1, 11, DETL_ROW + 3, row01.Item("BSEL_NAME"), "", False)
                    setData(vS1, 11, DETL_ROW + 4, row01.Item("strWDCD"), "", False)
                    setData(vS1, 11, DETL_ROW + 5, row01.Item("GACD_NAME"), "", False)


                    setData(vS1, 3, DETL_ROW + 6, row01.Item("GJNAME"), "", False)
                    vS1.ActiveSheet.Cells(DETL_ROW + 6, 3).CellType = CellType2
                    setData(vS1, 3, DETL_ROW + 7, row01.Item("GJNAME_RGCD"), "", False)

                    ' Remarks come from the first row only here; REMK and GREMK are both appended
                    ' to STR_REMK, each followed by a space.
                    STR_REMK += row01.Item("REMK") + " "
                    '2016.03.15 그룹 비고 추가
                    STR_REMK += row01.Item("GREMK") + " "

                End If
                vS1.ActiveSheet.Cells(DETL_ROW + 4, vS1.ActiveSheet.ColumnCount - 1).CellType = CellType2
                vS1.ActiveSheet.Cells(DETL_ROW + 5, vS1.ActiveSheet.ColumnCount - 1).CellType = CellType2
                DETL_ROW += 1
            Next

            ' Sets the height of rows 4 through DETL_ROW, one row past the last header row.
            For i = k To DETL_ROW
                vS1.ActiveSheet.SetRowHeight(i, rHEIGHT)
            Next

            ' DETL_ROW is now 4 plus the row count, so the process detail starts at 14 plus the
            ' row count; one header row gives row 15. DS01 is replaced by the detail query, so
            ' this call must come after the header loop.
            If xRGCD = "999" Then
                xPROCEDURE = "USP_REPORT_SHIPMENT_ORDER_SHEET_SUB_VER3"
                DATA_SEARCH02_SHIP(DETL_ROW + 5 + 3)    '상세검색
            Else
                xPROCEDURE = "USP_PRINT_REPORT_ORDER_SHEET_SUB_VER2"
                DATA_SEARCH02(DETL_ROW + 7 + 3)    '상세검색
            End If

            vS1.ResumeLayout(True)

            vS1.Enabled = True  '디비리드종료시 작업가능
            vS1.Visible = True '안보이게한거 다시보여줌
            Call SPR_END(vS1)


            Return True

        Catch ex As Exception
            MsgLogBox(ex)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Shipment header. The first result row fills rows 0 and 2 and rows 4 to 8, using columns 2/3,
    ''' 7 and 12. Every row adds a line from row 9 down with WDCD_NAME, FNAME and an empty column
    ''' 12, and appends its REMK and GREMK to STR_REMK. The detail search then starts below that
    ''' list.
    ''' </summary>
    Private Function DATA_SEARCH01_SHIP() As Boolean

        Try
            '해당 조건에 맞는 데이터만 삭제

            Dim CellType2 As New FarPoint.Win.Spread.CellType.TextCellType
            '입력할 수 있는 문자열 속성 지정
            CellType2.ShrinkToFit = True
            Dim row01 As System.Data.DataRow = Nothing
            Dim xrow01 As System.Data.DataRow = Nothing
            Dim DETL_ROW As Integer = 0
            Dim i As Integer = 0
            Dim k As Integer



            Dim xARR_TOTAL(16) As Double
            Dim xARR_TOTAL2(16) As Double
            Dim ARR_TOTAL_GRP(16) As Double


            k = 4
            Dim TITLES1 As String = ""
            Dim TITLES2 As String = ""
            Dim TITLES3 As String = ""


            Dim xRGCD As String = "0"
            STR_REMK = ""
            vS1.Enabled = False '디비리드시 작업불능
            ProgressBar1.Visible = True
            PanelP11.Visible = True

            Dim NGCOUNT As Long = 0

            If cboRGCD.cboText.Text <> "---------------" Then       '2015.06.03 대표공정코드받아오기~
                xRGCD = codRGCD(cboRGCD.cboText.SelectedIndex)
            Else
                xRGCD = ""
            End If


            If cboRGCD.cboText.SelectedValue >= 0 Then       '2015.05.12 요청사항 (데이터 정합성 맞추기)
                ' The shipment procedure takes an empty string between the file number and
                ' Param_Arr(1).
                DS01 = M_G_DB.PrcDS(xPROCEDURE, cn, Param_Arr(0), "", Param_Arr(1), xRGCD)
            Else
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                Call SPR_END(vS1)

                MsgBoxEx("대표공정을 선택해 주세요", _MSG_STYLE.MB_OK, Nothing, Nothing, Nothing, "", "", "")

                Return False
            End If


            '데이타 조회....
            If DS01.Tables(0).Rows.Count = 0 Then
                H_FLAG(0) = 1
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                Call SPR_END(vS1)

                MsgBoxEx("[선적] 데이터가 없습니다.", _MSG_STYLE.MB_OK, Nothing, Nothing, Nothing, "", "", "")
                '2013.10.10 수정
                Call HEADER_SETTING()

                Return False
            End If
            H_FLAG(0) = 1

            Dsu01 = DS01.Tables(0).Rows.Count + 1      '//Detail DataSet Row 수
            vS1.Enabled = True '디비리드시 작업가능
            vS1.Visible = False

            vS1.SuspendLayout()
            '//Progress Bar 초기설정
            If Dsu01 > 10000 Then PRG_SET(prg, Me, Dsu01)
            ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1
            DETL_ROW = k
            If Param_Arr(1) = "1" Then
                '국내 (="1")
                TITLES2 = "자체"
            ElseIf Param_Arr(1) = "2" Then
                '외주 (="2")
                TITLES2 = "외주"
            Else
                '전체 (="3")
                TITLES2 = "자체.외주"
            End If

            For Each row01 In DS01.Tables(0).Rows
                PRG_VALUE(prg, DETL_ROW + 1)
                If ProgressBar1.Maximum > DETL_ROW Then ProgressBar1.Value = DETL_ROW + 1
                If DETL_ROW = k Then


                    setData(vS1, 0, 0, "*" + row01.Item("barFILENO") + "*", "", False)
                    vS1.ActiveSheet.Cells(0, 0).CellType = CellType2
                    vS1.ActiveSheet.Cells(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left


                    setData(vS1, 4, 0, row01.Item("TITLE"), "", False)
                    setData(vS1, 0, 2, "O/S No : " & row01.Item("OS_NO"), "", False)
                    setData(vS1, 4, 2, "Style No : " & row01.Item("STNO"), "", False)
                    setData(vS1, 8, 2, "Order No : " & row01.Item("ODNO"), "", False)
                    xSTNO = row01.Item("STNO")
                    setData(vS1, 2, DETL_ROW, row01.Item("GNAME"), "", False)

                    setData(vS1, 3, DETL_ROW + 1, row01.Item("DEPT_NAME"), "", False)

                    setData(vS1, 3, DETL_ROW + 2, row01.Item("GNAME2"), "", False)
                    setData(vS1, 3, DETL_ROW + 3, row01.Item("PART_NAME"), "", False)

                    setData(vS1, 2, DETL_ROW + 4, row01.Item("TEAM"), "", False)

                    setData(vS1, 7, DETL_ROW, row01.Item("BUYER"), "", False)
                    setData(vS1, 7, DETL_ROW + 1, row01.Item("SMP_ODNO"), "", False)

                    setData(vS1, 7, DETL_ROW + 2, row01.Item("PGNAME"), "", False)
                    setData(vS1, 7, DETL_ROW + 3, row01.Item("NGNAME"), "", False)
                    ' An empty NDATE prints as empty; otherwise yyyymmdd becomes yyyy/mm/dd. JDATE
                    ' below is handled the same way.
                    setData(vS1, 7, DETL_ROW + 4, IIf(row01.Item("NDATE") <> "", Mid(row01.Item("NDATE"), 1, 4) & "/" & Mid(row01.Item("NDATE"), 5, 2) & "/" & Mid(row01.Item("NDATE"), 7, 2), ""), "", False)


                    setData(vS1, 12, DETL_ROW, row01.Item("JBGU_NAME"), "", False)
                    setData(vS1, 10, DETL_ROW + 1, "관리담당", "", False)
                    setData(vS1, 12, DETL_ROW + 1, row01.Item("SANO_NAME"), "", False)

                    setData(vS1, 10, DETL_ROW + 2, "ORDER SECTION", "", False)

                    setData(vS1, 12, DETL_ROW + 2, row01.Item("OSEL_NAME"), "", False)

                    setData(vS1, 12, DETL_ROW + 3, row01.Item("BSEL_NAME"), "", False)

                    setData(vS1, 12, DETL_ROW + 4, IIf(row01.Item("JDATE") <> "", Mid(row01.Item("JDATE"), 1, 4) & "/" & Mid(row01.Item("JDATE"), 5, 2) & "/" & Mid(row01.Item("JDATE"), 7, 2), ""), "", False)

                End If
                ' Written for every result row, one row lower each time, starting at row 9 for the
                ' first.
                setData(vS1, 2, DETL_ROW + 5, row01.Item("WDCD_NAME"), "", False)

                setData(vS1, 7, DETL_ROW + 5, row01.Item("FNAME"), "", False)

                setData(vS1, 12, DETL_ROW + 5, "", "", False)


                '2016.03.15 RMK 추가
                STR_REMK += row01.Item("REMK") + " "

                '2016.03.15 그룹 비고 추가
                STR_REMK += row01.Item("GREMK") + " "
                vS1.ActiveSheet.Cells(DETL_ROW + 4, vS1.ActiveSheet.ColumnCount - 1).CellType = CellType2

                vS1.ActiveSheet.Cells(DETL_ROW + 5, vS1.ActiveSheet.ColumnCount - 1).CellType = CellType2
                DETL_ROW += 1
            Next

            For i = k To DETL_ROW
                vS1.ActiveSheet.SetRowHeight(i, rHEIGHT)
            Next

            ' With n result rows DETL_ROW is 4 + n, so the shipment detail starts at 12 + n and
            ' the last list row is 8 + n. Two rows give list rows 9 and 10, with detail from row
            ' 14, leaving three rows between.
            If xRGCD = "999" Then
                xPROCEDURE = "USP_REPORT_SHIPMENT_ORDER_SHEET_SUB_VER3"
                DATA_SEARCH02_SHIP(DETL_ROW + 5 + 3)    '상세검색
            Else
                xPROCEDURE = "USP_PRINT_REPORT_ORDER_SHEET_SUB_VER2"
                DATA_SEARCH02(DETL_ROW + 7 + 3)    '상세검색
            End If

            vS1.ResumeLayout(True)

            vS1.Enabled = True  '디비리드종료시 작업가능
            vS1.Visible = True '안보이게한거 다시보여줌
            Call SPR_END(vS1)


            Return True

        Catch ex As Exception
            MsgLogBox(ex)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Writes the process detail rows from STARTROW down. The template row at STARTROW is reused
    ''' for the first row and copied for each later one. Each group of SEL 1 rows ends in a SEL 2
    ''' subtotal, and groups under seven rows are padded to seven. Groups whose first column reads
    ''' 나염 or 기모 get a picture in column 12 unless Pub.POS is '2'. Then the 비고 block follows,
    ''' DROWS(0) records the rows written, and SET_MERGE adds the spans.
    ''' </summary>
    Private Function DATA_SEARCH02(ByVal STARTROW As Integer) As Boolean

        Try


            Dim CellType2 As New FarPoint.Win.Spread.CellType.TextCellType
            '입력할 수 있는 문자열 속성 지정
            CellType2.ShrinkToFit = True
            Dim CellType5 As New FarPoint.Win.Spread.CellType.ImageCellType
            CellType5.Style = FarPoint.Win.RenderStyle.Centered
            Dim pictureImage As System.Drawing.Image
            Dim row01 As System.Data.DataRow = Nothing : Dim xrow01 As System.Data.DataRow = Nothing
            Dim i As Integer
            ' J is one more than the number of SEL 1 rows in the current group; it goes back to 1
            ' at each subtotal.
            Dim J As Integer = 1
            Dim DETL_ROW As Integer
            Dim DETL_ROW1 As Integer


            Dim xARR_TOTAL(16) As Double
            Dim xARR_TOTAL2(16) As Double
            Dim ARR_TOTAL_GRP(16) As Double

            Dim XJBGU_NAME As String = ""

            Dim LOSS_REMK As String = ""

            DETL_ROW = 0
            i = 0
            ' First row of the current 40-row print block; the block step below rewrites column 0
            ' from here.
            DETL_ROW1 = STARTROW
            Dim xRGCD As String = "0"

            vS1.Enabled = False '디비리드시 작업불능
            ProgressBar1.Visible = True
            PanelP11.Visible = True


            Dim GRPTITLE As String
            Dim NGCOUNT As Long = 0


            GRPTITLE = ""

            If cboRGCD.cboText.Text <> "---------------" Then       '2015.06.03 대표공정코드받아오기~
                xRGCD = codRGCD(cboRGCD.cboText.SelectedIndex)
            Else
                xRGCD = ""
            End If


            If cboRGCD.cboText.SelectedValue >= 0 Then       '2015.05.12 요청사항 (데이터 정합성 맞추기)
                DS01 = M_G_DB.PrcDS(xPROCEDURE, cn, Param_Arr(0), Param_Arr(1), xRGCD)
            Else
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                Call SPR_END(vS1)

                MsgBoxEx("대표공정을 선택해 주세요", _MSG_STYLE.MB_OK, Nothing, Nothing, Nothing, "", "", "")

                Return False
            End If


            ' Column 0 merges any equal neighbours. Columns 1 to 3 merge only where the column to
            ' their left is merged too.
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, FarPoint.Win.Spread.Model.MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(2, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(3, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            ' Removes the rows added by the previous run, keeping only the template row at
            ' STARTROW. DROWS is set back to 0 once they are removed, and whenever a template is
            ' reopened, since a fresh template has none of those rows.
            If DROWS(0) <> 0 AndAlso DROWS(0) <> 0 Then vS1.Sheets(0).RemoveRows(STARTROW + 1, DROWS(0) - 1) : DROWS(0) = 0

            ' Clears data in the template row and in four rows starting 11 rows below it, keeping
            ' their formatting.
            vS1.ActiveSheet.ClearRange(STARTROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            vS1.ActiveSheet.ClearRange(STARTROW + 11, 0, 4, vS1.ActiveSheet.ColumnCount, True)

            If DS01.Tables(0).Rows.Count = 0 Then
                H_FLAG(0) = 1
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                Call SPR_END(vS1)
                ' With no detail rows, the remarks still go one row below the template row,
                ' spanned five rows across every column, when either remark text is non-empty.
                If STR_REMK <> "" Or STR_GREMK <> "" Then
                    DETL_ROW = STARTROW
                    vS1.ActiveSheet.AddSpanCell(DETL_ROW + 1, 0, 5, vS1.ActiveSheet.ColumnCount)



                    setData(vS1, 0, DETL_ROW + 1, "비  고    " & vbCrLf & STR_REMK & "          " & STR_GREMK, "", False)
                End If
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", _MSG_STYLE.MB_OK, Nothing, Nothing, Nothing, "", "", "")

                '2013.10.10 수정
                Call HEADER_SETTING()

                Return False
            End If
            H_FLAG(0) = 1

            Dsu01 = DS01.Tables(0).Rows.Count + 1      '//Detail DataSet Row 수
            vS1.Enabled = True '디비리드시 작업가능
            vS1.Visible = False


            vS1.SuspendLayout()

            '//Progress Bar 초기설정
            If Dsu01 > 10000 Then PRG_SET(prg, Me, Dsu01)
            ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1
            DETL_ROW = STARTROW


            For Each row01 In DS01.Tables(0).Rows

                PRG_VALUE(prg, DETL_ROW + 1)
                If ProgressBar1.Maximum > DETL_ROW Then ProgressBar1.Value = DETL_ROW + 1


                ' A SEL 2 row closes the group. Three detail rows give J = 4, so Q runs from 4 to
                ' 7 and four blank rows are inserted before the subtotal, making seven. With seven
                ' or more detail rows J is 8 or more, and nothing is inserted.
                If row01.Item("SEL") = 2 Then
                    If J < 8 Then
                        XJBGU_NAME = getCell(vS1, 12, DETL_ROW - J + 1)

                        For Q As Integer = J To 7
                            ' Each padding row is a copy of the template row with its data cleared
                            ' and formatting kept. Columns 0 and 1 repeat the row above, so the
                            ' column merges carry on through the padding.
                            vS1.ActiveSheet.AddRows(DETL_ROW, 1)
                            vS1.ActiveSheet.CopyRange(STARTROW, 0, DETL_ROW, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                            vS1.ActiveSheet.ClearRange(DETL_ROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)

                            setData(vS1, 0, DETL_ROW, Trim(getData(vS1, 0, DETL_ROW - 1)), "", False)
                            setData(vS1, 1, DETL_ROW, Trim(getData(vS1, 1, DETL_ROW - 1)), "", False)

                            ' Same block step as in the main loop below, so padding rows count
                            ' toward the 40-row blocks.
                            If DETL_ROW > 4 And (DETL_ROW - 4 + 1) Mod 40 = 0 Then  '2,3,4행 빼고!!!그 다음 행부터 40행씩 
                                '타이틀 사라짐 현상 때문에 수정합니다.
                                Dim xgubn = ""
                                If i Mod 2 = 0 Then
                                    xgubn = " "
                                    For k = DETL_ROW1 To DETL_ROW
                                        setData(vS1, 0, k, getData(vS1, 0, k) & xgubn, "", False)
                                    Next
                                Else
                                    For k = DETL_ROW1 To DETL_ROW
                                        setData(vS1, 0, k, getData(vS1, 0, k), "", False)
                                    Next
                                End If
                                DETL_ROW1 = DETL_ROW + 1
                                i += 1
                            End If
                            DETL_ROW = DETL_ROW + 1
                        Next

                        ' After padding, the group's first row sits seven rows above the subtotal.
                        ' Trim is needed because the block step may have added a space to column
                        ' 0.
                        If Pub.POS <> "2" And (Trim(getData(vS1, 0, DETL_ROW - 7)) = "나염" Or Trim(getData(vS1, 0, DETL_ROW - 7)) = "기모") Then
                            vS1.ActiveSheet.Cells(DETL_ROW - 7, 12).CellType = CellType5
                            ' The picture path is cNET_IMAGE_PATH, then the SCRNO kept in column
                            ' 1, a backslash, and the IMG_NO kept in column 12, with .JPG added.
                            ' .JPEG is tried next; with neither file, the cell keeps the image
                            ' type and no value.
                            If System.IO.File.Exists(cNET_IMAGE_PATH & Trim(getCell(vS1, 1, DETL_ROW - 7)) & "\" & Trim(getCell(vS1, 12, DETL_ROW - 7)) & ".JPG") Then
                                pictureImage = Image.FromFile(IO.Path.Combine(cNET_IMAGE_PATH & Trim(getCell(vS1, 1, DETL_ROW - 7)), Trim(getCell(vS1, 12, DETL_ROW - 7)) & ".JPG"))
                                vS1.ActiveSheet.Cells(DETL_ROW - 7, 12).Value = pictureImage
                            Else
                                If System.IO.File.Exists(cNET_IMAGE_PATH & Trim(getCell(vS1, 1, DETL_ROW - 7)) & "\" & Trim(getCell(vS1, 12, DETL_ROW - 7)) & ".JPEG") Then
                                    pictureImage = Image.FromFile(IO.Path.Combine(cNET_IMAGE_PATH & Trim(getCell(vS1, 1, DETL_ROW - 7)), Trim(getCell(vS1, 12, DETL_ROW - 7)) & ".JPEG"))
                                    vS1.ActiveSheet.Cells(DETL_ROW - 7, 12).Value = pictureImage
                                End If
                            End If
                        End If
                        J = 1
                    ElseIf J >= 7 Then
                        ' Groups with seven or more detail rows are not padded. Here the picture row
                        ' is the group's first row, J - 1 rows above the subtotal.
                        If Pub.POS <> "2" And (Trim(getData(vS1, 0, DETL_ROW - J + 1)) = "나염" Or Trim(getData(vS1, 0, DETL_ROW - J + 1)) = "기모") Then
                            vS1.ActiveSheet.Cells(DETL_ROW - J + 1, 12).CellType = CellType5
                            If System.IO.File.Exists(cNET_IMAGE_PATH & Trim(getCell(vS1, 1, DETL_ROW - J + 1)) & "\" & Trim(getCell(vS1, 12, DETL_ROW - J + 1)) & ".JPG") Then
                                pictureImage = Image.FromFile(IO.Path.Combine(cNET_IMAGE_PATH & Trim(getCell(vS1, 1, DETL_ROW - J + 1)), Trim(getCell(vS1, 12, DETL_ROW - J + 1)) & ".JPG"))
                                vS1.ActiveSheet.Cells(DETL_ROW - J + 1, 12).Value = pictureImage
                            Else
                                If System.IO.File.Exists(cNET_IMAGE_PATH & Trim(getCell(vS1, 1, DETL_ROW - J + 1)) & "\" & Trim(getCell(vS1, 12, DETL_ROW - J + 1)) & ".JPEG") Then
                                    pictureImage = Image.FromFile(IO.Path.Combine(cNET_IMAGE_PATH & Trim(getCell(vS1, 1, DETL_ROW - J + 1)), Trim(getCell(vS1, 12, DETL_ROW - J + 1)) & ".JPEG"))
                                    vS1.ActiveSheet.Cells(DETL_ROW - J + 1, 12).Value = pictureImage
                                End If
                            End If
                        End If

                        J = 1
                    End If
                End If

                ' The first row reuses the template row. Every later row is inserted at DETL_ROW
                ' and takes the template's formatting without its data.
                If DETL_ROW > STARTROW Then
                    vS1.ActiveSheet.AddRows(DETL_ROW, 1)
                    vS1.ActiveSheet.CopyRange(STARTROW, 0, DETL_ROW, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.ClearRange(DETL_ROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                End If


                setData(vS1, 0, DETL_ROW, row01.Item("GJNAME"), "", False)
                ' setCell keeps SEL in column 0, which SET_MERGE reads back through getCell.
                ' Column 1 keeps SCRNO and column 12 keeps IMG_NO for the picture path.
                setCell(vS1, 0, DETL_ROW, row01.Item("SEL"), "")

                setData(vS1, 1, DETL_ROW, Trim(row01.Item("SCRNO")), "", False)
                setCell(vS1, 1, DETL_ROW, Trim(row01.Item("SCRNO")), "")

                setData(vS1, 3, DETL_ROW, row01.Item("BUYER_CNAME"), "", False)

                setData(vS1, 4, DETL_ROW, row01.Item("CNAME"), "", False)
                ' Zero amounts are left blank rather than written as 0.
                If row01.Item("PWGT") <> 0 Then setData(vS1, 5, DETL_ROW, row01.Item("PWGT"), "", False)
                If row01.Item("PYDS") <> 0 Then setData(vS1, 6, DETL_ROW, row01.Item("PYDS"), "", False)

                If row01.Item("OWGT") <> 0 Then setData(vS1, 7, DETL_ROW, row01.Item("OWGT"), "", False)
                If row01.Item("OYDS") <> 0 Then setData(vS1, 8, DETL_ROW, row01.Item("OYDS"), "", False)
                If row01.Item("PRI") <> 0 Then setData(vS1, 9, DETL_ROW, row01.Item("PRI"), "", False)
                If row01.Item("LOSS") <> 0 Then setData(vS1, 10, DETL_ROW, row01.Item("LOSS"), "", False)
                If row01.Item("AMT") <> 0 Then setData(vS1, 11, DETL_ROW, row01.Item("AMT"), "", False)
                ' Only SEL 1 rows add to J.
                If row01.Item("SEL") = 1 Then J = J + 1
                setCell(vS1, 12, DETL_ROW, Trim(row01.Item("IMG_NO")), "")
                ' Every 40 rows after row 3 (rows 43, 83, 123...) a print block ends. Because
                ' column 0 merges equal neighbours, every other block's column 0 text gets a
                ' trailing space. Equal values then stop merging across the page edge, and the
                ' text shows again on the next page. Block one gets the space, block two is
                ' rewritten unchanged, and so on.
                If DETL_ROW > 4 And (DETL_ROW - 4 + 1) Mod 40 = 0 Then  '2,3,4행 빼고!!!그 다음 행부터 40행씩 
                    '타이틀 사라짐 현상 때문에 수정합니다.
                    Dim xgubn = ""
                    If i Mod 2 = 0 Then
                        xgubn = " "
                        For k = DETL_ROW1 To DETL_ROW
                            setData(vS1, 0, k, getData(vS1, 0, k) & xgubn, "", False)
                        Next
                    Else
                        For k = DETL_ROW1 To DETL_ROW
                            setData(vS1, 0, k, getData(vS1, 0, k), "", False)
                        Next
                    End If
                    DETL_ROW1 = DETL_ROW + 1
                    i += 1
                End If
                DETL_ROW += 1
            Next


            ' The 비고 block takes five rows across all columns, directly under the last detail row.
            vS1.ActiveSheet.AddSpanCell(DETL_ROW, 0, 5, vS1.ActiveSheet.ColumnCount)


            setData(vS1, 0, DETL_ROW, "비  고    " & vbCrLf & STR_REMK & "          " & STR_GREMK, "", False)


            For k = STARTROW To DETL_ROW
                vS1.ActiveSheet.SetRowHeight(k, rHEIGHT)
            Next
            ' Counts the rows written from STARTROW; the next run removes all but the template
            ' row, so 10 rows written leaves 9 to remove.
            DROWS(0) = DETL_ROW - STARTROW
            ' Spans are added only once every row exists, since SET_MERGE reads the SEL values and
            ' relies on the padded seven-row groups.
            SET_MERGE(STARTROW, DETL_ROW)

            Call HEADER_SETTING()

            vS1.ResumeLayout(True)

            vS1.Enabled = True  '디비리드종료시 작업가능
            vS1.Visible = True '안보이게한거 다시보여줌
            Call SPR_END(vS1)
            Return True

        Catch ex As Exception
            MsgLogBox(ex)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Shipment detail: one sheet row per result row from STARTROW, with no padding or pictures,
    ''' then the 비고 block with STR_REMK, DROWS(1) and SET_MERGE_SHIP. The columns take GJNAME (with
    ''' SEL kept through setCell), buyer, CNAME, weights, price, amount, date, NGNAME and remarks.
    ''' </summary>
    Private Function DATA_SEARCH02_SHIP(ByVal STARTROW As Integer) As Boolean

        Try


            Dim CellType2 As New FarPoint.Win.Spread.CellType.TextCellType
            '입력할 수 있는 문자열 속성 지정
            CellType2.ShrinkToFit = True
            Dim row01 As System.Data.DataRow = Nothing : Dim xrow01 As System.Data.DataRow = Nothing
            Dim i As Integer
            Dim DETL_ROW As Integer
            Dim DETL_ROW1 As Integer


            Dim xARR_TOTAL(16) As Double
            Dim xARR_TOTAL2(16) As Double
            Dim ARR_TOTAL_GRP(16) As Double

            Dim XJBGU_NAME As String = ""

            Dim LOSS_REMK As String = ""

            DETL_ROW = 0
            i = 0
            DETL_ROW1 = STARTROW
            Dim xRGCD As String = "0"

            vS1.Enabled = False '디비리드시 작업불능
            ProgressBar1.Visible = True
            PanelP11.Visible = True


            Dim NGCOUNT As Long = 0


            If cboRGCD.cboText.Text <> "---------------" Then       '2015.06.03 대표공정코드받아오기~
                xRGCD = codRGCD(cboRGCD.cboText.SelectedIndex)
            Else
                xRGCD = ""
            End If


            If cboRGCD.cboText.SelectedValue >= 0 Then       '2015.05.12 요청사항 (데이터 정합성 맞추기)
                DS01 = M_G_DB.PrcDS(xPROCEDURE, cn, Param_Arr(0), "", Param_Arr(1), xRGCD)
            Else
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                Call SPR_END(vS1)

                MsgBoxEx("대표공정을 선택해 주세요", _MSG_STYLE.MB_OK, Nothing, Nothing, Nothing, "", "", "")

                Return False
            End If

            ' Same merge policies as the process detail, so equal neighbours in column 0 merge and
            ' columns 1-3 merge only inside merged column 0 cells.
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, FarPoint.Win.Spread.Model.MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(2, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(3, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            ' Removes the rows from the previous shipment run, keeping the template row at
            ' STARTROW, and sets their count back to 0.
            If DROWS(1) <> 0 AndAlso DROWS(1) <> 0 Then vS1.Sheets(0).RemoveRows(STARTROW + 1, DROWS(1) - 1) : DROWS(1) = 0
            ' Clears data in four rows starting 11 below the template row, then in the template
            ' row itself.
            vS1.ActiveSheet.ClearRange(STARTROW + 11, 0, 4, vS1.ActiveSheet.ColumnCount, True)
            vS1.ActiveSheet.ClearRange(STARTROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            If DS01.Tables(0).Rows.Count = 0 Then
                H_FLAG(0) = 1
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                Call SPR_END(vS1)

                ' Only STR_REMK is shown on the shipment sheet.
                If STR_REMK <> "" Then
                    DETL_ROW = STARTROW
                    vS1.ActiveSheet.AddSpanCell(DETL_ROW + 1, 0, 5, vS1.ActiveSheet.ColumnCount)
                    setData(vS1, 0, DETL_ROW + 1, "비  고    " & vbCrLf & STR_REMK, "", False)
                End If

                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", _MSG_STYLE.MB_OK, Nothing, Nothing, Nothing, "", "", "")

                '2013.10.10 수정
                Call HEADER_SETTING()

                Return False
            End If
            H_FLAG(0) = 1



            Dsu01 = DS01.Tables(0).Rows.Count + 1      '//Detail DataSet Row 수
            vS1.Enabled = True '디비리드시 작업가능
            vS1.Visible = False

            vS1.SuspendLayout()
            '//Progress Bar 초기설정
            If Dsu01 > 10000 Then PRG_SET(prg, Me, Dsu01)
            ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1

            DETL_ROW = STARTROW
            For Each row01 In DS01.Tables(0).Rows
                PRG_VALUE(prg, DETL_ROW + 1)
                If ProgressBar1.Maximum > DETL_ROW Then ProgressBar1.Value = DETL_ROW + 1

                ' Rows are inserted and formatted from the template row the same way as in
                ' DATA_SEARCH02.
                If DETL_ROW > STARTROW Then
                    vS1.ActiveSheet.AddRows(DETL_ROW, 1)
                    vS1.ActiveSheet.CopyRange(STARTROW, 0, DETL_ROW, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.ClearRange(DETL_ROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                End If


                setData(vS1, 0, DETL_ROW, row01.Item("GJNAME"), "", False)
                setCell(vS1, 0, DETL_ROW, row01.Item("SEL"), "")

                setData(vS1, 1, DETL_ROW, row01.Item("BUYER_CNAME"), "", False)

                setData(vS1, 3, DETL_ROW, row01.Item("CNAME"), "", False)
                If row01.Item("OWGT") <> 0 Then setData(vS1, 4, DETL_ROW, row01.Item("OWGT"), "", False)
                If row01.Item("OYDS") <> 0 Then setData(vS1, 5, DETL_ROW, row01.Item("OYDS"), "", False)
                If row01.Item("PRI") <> 0 Then setData(vS1, 6, DETL_ROW, row01.Item("PRI"), "", False)
                If row01.Item("AMT") <> 0 Then setData(vS1, 7, DETL_ROW, row01.Item("AMT"), "", False)
                ' An NDATE of ten spaces prints as empty; any other value is split as yyyymmdd.
                setData(vS1, 8, DETL_ROW, IIf(row01.Item("NDATE") <> "          ", Mid(row01.Item("NDATE"), 1, 4) & "/" & Mid(row01.Item("NDATE"), 5, 2) & "/" & Mid(row01.Item("NDATE"), 7, 2), ""), "", False)
                setData(vS1, 9, DETL_ROW, row01.Item("NGNAME"), "", False)

                ' REMK and GREMK are joined with ' / ' only when both are neither empty nor a
                ' single space: 'A' and 'B' give 'A / B', while 'A' and '' give 'A'.
                setData(vS1, 11, DETL_ROW, row01.Item("REMK") & IIf((row01.Item("REMK") <> " " And row01.Item("REMK") <> "") And (row01.Item("GREMK") <> " " And row01.Item("GREMK") <> ""), " / ", "") & row01.Item("GREMK"), "", False)

                ' Same 40-row block step as in DATA_SEARCH02, so column 0 merges break at each
                ' page edge.
                If DETL_ROW > 4 And (DETL_ROW - 4 + 1) Mod 40 = 0 Then  '2,3,4행 빼고!!!그 다음 행부터 40행씩 
                    '타이틀 사라짐 현상 때문에 수정합니다.
                    Dim xgubn = ""
                    If i Mod 2 = 0 Then
                        xgubn = " "
                        For k = DETL_ROW1 To DETL_ROW
                            setData(vS1, 0, k, getData(vS1, 0, k) & xgubn, "", False)
                        Next
                    Else
                        For k = DETL_ROW1 To DETL_ROW
                            setData(vS1, 0, k, getData(vS1, 0, k), "", False)
                        Next
                    End If
                    DETL_ROW1 = DETL_ROW + 1
                    i += 1
                End If
                DETL_ROW += 1
            Next

            ' The remarks block follows the last shipment row directly, five rows across every
            ' column.
            vS1.ActiveSheet.AddSpanCell(DETL_ROW, 0, 5, vS1.ActiveSheet.ColumnCount)
            setData(vS1, 0, DETL_ROW, "비  고    " & vbCrLf & STR_REMK, "", False)


            For k = STARTROW To DETL_ROW
                vS1.ActiveSheet.SetRowHeight(k, rHEIGHT)
            Next
            ' Counted like DROWS(0), for the next shipment run.
            DROWS(1) = DETL_ROW - STARTROW
            SET_MERGE_SHIP(STARTROW, DETL_ROW)

            Call HEADER_SETTING()

            vS1.ResumeLayout(True)

            vS1.Enabled = True  '디비리드종료시 작업가능
            vS1.Visible = True '안보이게한거 다시보여줌
            Call SPR_END(vS1)
            Return True

        Catch ex As Exception
            MsgLogBox(ex)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Calls SEARCH_STNO_ALL with the last style number and 나염. It then formats cell (0,4), where
    ''' the searches write TITLE: shrink to fit, centered, bottom aligned, 굴림 17 bold and
    ''' underlined. It runs at load, after each detail search, on empty results, and when the active
    ''' sheet changes.
    ''' </summary>
    Private Sub HEADER_SETTING(Optional ByVal xTITLE As String = "", Optional ByVal FLAG As Integer = 0, Optional ByVal H_FLAG() As Integer = Nothing)

        Dim xGJNAME As String = ""

        Dim CellType2 As New FarPoint.Win.Spread.CellType.TextCellType
        '입력할 수 있는 문자열 속성 지정
        CellType2.ShrinkToFit = True
        Call SEARCH_STNO_ALL(xSTNO, "나염")

        Dim xRGCD As String = "0"

        If cboRGCD.cboText.Text <> "---------------" Then       '2015.06.03 대표공정코드받아오기~
            xRGCD = codRGCD(cboRGCD.cboText.SelectedIndex)
        Else
            xRGCD = ""
        End If

        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 4, 0, 4).CellType = CellType2
        With vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 4, 0, 4)
            .HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            .VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
            .Font = New Font("굴림", 17, FontStyle.Underline Or FontStyle.Bold)
        End With

    End Sub


    ''' <summary>
    ''' Returns True unless an exception is logged; both search entry points stop when it returns
    ''' False.
    ''' </summary>
    Private Function DATA_CHECK() As Boolean

        Try



            Return True

        Catch ex As Exception
            MsgLogBox(ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Only the print button acts here: the PrintInfo is rebuilt for the current xREPORT_NAME, then
    ''' the active sheet is printed.
    ''' </summary>
    Public Overrides Sub tlbMain_Click(ByVal btn As System.Windows.Forms.ToolStripSplitButton)
        Dim xNROW = vS1.ActiveSheet.ActiveRow.Index

        If btn.Equals(tsbMain1) Then                    '수정
            Try

            Catch ex As Exception
                MsgLogBox(ex)
            End Try
        End If

        If btn.Equals(tsbMain2) Then                    '삭제
            Try

            Catch ex As Exception
                MsgLogBox(ex)
            End Try
        End If

        If btn.Equals(tsbMain3) Then                    '추가
            Try

            Catch ex As Exception
                MsgLogBox(ex)
            End Try
        End If

        If btn.Equals(tsbMain5) Then                    '인쇄 또는 작업지시 인쇄
            Call form_print_setting_VS1()
            vS1.PrintSheet(vS1.ActiveSheetIndex)
        End If
    End Sub


    Public Overrides Sub cmsMenu_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Loads the template XML into vS1; an exception's message is shown in a box instead of
    ''' propagating to the caller.
    ''' </summary>
    Private Sub OpenSpreadFile(filename As String)

        Dim sFilename As String = filename

        Try

            Dim bSuccess As Boolean = vS1.Open(sFilename)

        Catch ex As Exception
            MsgBoxEx(ex.Message, _MSG_STYLE.MB_OK, Nothing, Nothing, Nothing, "", "", "").ToString()
        End Try
    End Sub

    ''' <summary>
    ''' Goes on only when SEARCH_REPORT returns True for REPORT_NAME equal to xREPORT_NAME; the
    ''' margins and centering are then read from D_REPORT.
    ''' </summary>
    Private Sub form_print_setting_VS1()
        Dim rules1 As FarPoint.Win.Spread.SmartPrintRulesCollection

        Try

            If SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") = False Then Exit Sub

            rules1 = New FarPoint.Win.Spread.SmartPrintRulesCollection
            ' Smart print may scale from 100% down to 10% in 1% steps, best-fit the columns, and
            ' switch to landscape.
            rules1.Add(New FarPoint.Win.Spread.ScaleRule(FarPoint.Win.Spread.ResetOption.None, 1.0F, 0.1F, 0.01F))
            rules1.Add(New FarPoint.Win.Spread.BestFitColumnRule(FarPoint.Win.Spread.ResetOption.None))
            rules1.Add(New FarPoint.Win.Spread.LandscapeRule(FarPoint.Win.Spread.ResetOption.None))

            pi.SmartPrintRules = rules1 ' Prevent the print info from scaling in addition to what is defined in the rules

            With pi
                .ZoomFactor = 1     ' Set the zoom to 100%

                .FirstPageNumber = 1
                .PrintType = FarPoint.Win.Spread.PrintType.CellRange
                .PageOrder = FarPoint.Win.Spread.PrintPageOrder.OverThenDown

                .BestFitCols = False
                .BestFitRows = False
                .PageStart = -1
                .PageEnd = -1
                .Preview = False
                .ShowBorder = False
                .ShowGrid = False
                .ShowColor = True
                .ShowShadows = True
                .ShowColumnHeader = FarPoint.Win.Spread.PrintHeader.Show
                .ShowRowHeader = FarPoint.Win.Spread.PrintHeader.Show
                .ShowColumnFooter = FarPoint.Win.Spread.PrintHeader.Inherit
                .ShowColumnFooterEachPage = True
                .ShowTitle = FarPoint.Win.Spread.PrintTitle.Inherit
                .ShowSubtitle = FarPoint.Win.Spread.PrintTitle.Inherit
                .ShowPrintDialog = False

                .UseMax = True

                .UseSmartPrint = True

                .Opacity = 255


                .PrintNotes = FarPoint.Win.Spread.PrintNotes.None
                .PrintShapes = True

                .RepeatColStart = -1
                .RepeatColEnd = -1
                .RepeatRowStart = 0

                ' The sheet is fitted to one page wide and up to 100 pages tall.
                .SmartPrintPagesTall = 100
                .SmartPrintPagesWide = 1

                .HeaderHeight = -1
                .FooterHeight = -1


                .PrintToPdf = False
                .PdfWriteMode = FarPoint.Win.Spread.PdfWriteMode.New
                .PdfWriteTo = FarPoint.Win.Spread.PdfWriteTo.File

                '상단, 하단 여백 지정
                .Margin.Top = D_REPORT.MARGIN_TOP
                .Margin.Bottom = D_REPORT.MARGIN_BOTTON

                .Margin.Right = 15
                .Margin.Left = 15

                ' Rows 0 through 3 repeat at the top of every printed page.
                .RepeatRowEnd = 3

                ' logo.jpg from the startup folder is image 0, which the footer code /g"0" places,
                ' right aligned by /r.
                .Images = New System.Drawing.Image() {System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "logo.jpg"))}
                .Footer = "/r /g""0"" "
                .Orientation = FarPoint.Win.Spread.PrintOrientation.Landscape
                .Centering = D_REPORT.CENTERING  ' Center the pages horizontally on the printed page

                ' Set after the earlier False, so the print dialog is shown.
                .ShowPrintDialog = True

            End With

            ' Any error above is shown, and PrintSheet then runs with the sheet's earlier
            ' PrintInfo.
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi
        Catch ex As Exception
            MsgLogBox(ex)

        End Try

    End Sub

    Private Sub vS1_ActiveSheetChanging(sender As Object, e As FarPoint.Win.Spread.ActiveSheetChangingEventArgs) Handles vS1.ActiveSheetChanging
    End Sub

End Class
