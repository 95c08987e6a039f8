' Builds a printable yarn order sheet in a FarPoint spread. Loading the form opens the
' F_YARN_OS.xml template from the startup folder, cuts it back to 18 rows and splits the
' caret-separated report parameter into Param_Arr. A search runs the stored procedure
' UPS_YARN_OS_YJ with the first six parameters. DATA_SEARCH01 fills the header block and one
' detail row per record from the first result table, then hands the next free row to
' DATA_SEARCH02, which lays out the second table as yarn lines with yarn, process and grand
' totals. DROWS records how many rows each section added, so the next search can remove them
' before refilling the template. The print button applies the page settings from
' form_print_setting_VS1 and prints the active sheet.
Option Explicit On
Imports FarPoint.Win.Spread
Public Class P_YARN_ORDER_SHEET_MAIN
    Inherits B_PFP1
    ''' <summary>
    ''' Holds the row count of the table being drawn plus one; when it is above 10000 it triggers
    ''' PRG_SET for the progress display.
    ''' </summary>
    Dim Dsu01 As Integer
    ''' <summary>
    ''' Shared PrintInfo built by form_print_setting_VS1; because it is a field, its settings carry
    ''' over from one print to the next.
    ''' </summary>
    Dim pi As New FarPoint.Win.Spread.PrintInfo
    ''' <summary>
    ''' Base name of the template file opened at load, and the report name passed to SEARCH_REPORT
    ''' when printing.
    ''' </summary>
    Dim xREPORT_NAME As String = ""
    ''' <summary>
    ''' Row 17: FORM_INIT clears its data but keeps its formatting, and drops every row after it.
    ''' </summary>
    Dim pROW = 17
    ''' <summary>
    ''' Height given to each header and detail row that DATA_SEARCH01 writes.
    ''' </summary>
    Dim rHEIGHT = 18
    Dim rHEIGHT2 = 15
    Dim GAP_NOMALETC(10) As Double
    ''' <summary>
    ''' Rows written by each section in the last search: index 0 by DATA_SEARCH01 and index 1 by
    ''' DATA_SEARCH02. Each search reads its own entry to remove the previous rows first, and the
    ''' sheet 7 labels appear only while indexes 0 to 6 sum to zero.
    ''' </summary>
    Dim DROWS(10) As Integer
    Dim H_FLAG(9) As Integer
    ''' <summary>
    ''' Filled once from Pub.RPARAMETER by Parameter. Entries 0 to 5 go to the stored procedure,
    ''' entry 2 picks the work label and entry 5 the title suffix. With fewer than six entries the
    ''' search throws into its Catch, which ends the application.
    ''' </summary>
    Dim Param_Arr As New List(Of String)
    ''' <summary>
    ''' Remarks of all first-table records joined with spaces; DATA_SEARCH01 resets it and
    ''' DATA_SEARCH02 prints it under the totals.
    ''' </summary>
    Dim STR_REMK As String = ""
    Dim RGCD_VALUE(13) As Integer
    ''' <summary>
    ''' Codes looked up by combo index; it holds one entry, which matches the single placeholder
    ''' item the combo receives.
    ''' </summary>
    Dim codRGCD() As String = {""}
    ''' <summary>
    ''' Style number of the first record of the last search, passed to SEARCH_STNO_ALL by
    ''' HEADER_SETTING.
    ''' </summary>
    Dim xSTNO As String = ""

    ''' <summary>
    ''' The form name is appended to the caption in brackets, and FORM_INIT then prepares the
    ''' template before DATA_INIT.
    ''' </summary>
    Private Sub P_YARN_ORDER_SHEET_MAIN_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        xREPORT_NAME = "F_YARN_OS"
        Me.Text = Me.Text & " " & "[" & Me.Name & "]"
        Call FORM_INIT()
        Call DATA_INIT()
    End Sub

    Private Sub FORM_INIT()
        Call TLS_SET(tlsMain, {True, True, True, True, True}, {False, False, False, False, True}, Nothing)   '/ 기능단추 제어
        Call TABLE_HEADER_SETTING()
        grpCondHide(vS1)
        grpCond.Visible = False

        Dim filename As String = ""
        Dim sheetIndex As Integer = 0
        Dim xARR_DESC As String = ""
        Dim i As Integer = 0
        ' Everything below, including parameter parsing, runs only when the startup folder exists;
        ' otherwise the form keeps no template and Param_Arr stays empty.
        If (Not (IO.Directory.Exists(System.Windows.Forms.Application.StartupPath & "\"))) Then
            Exit Sub
        Else
            filename = System.Windows.Forms.Application.StartupPath & "\" & xREPORT_NAME
            If filename = "" Then
                MsgBox("레포트가 없습니다.  확인 바랍니다.")
                Exit Sub
            End If
            filename = filename & ".xml"
            ' A failed open only shows the error message, and the clearing below then works on
            ' whatever sheet vS1 already holds.
            OpenSpreadFile(filename) 'Excel하나에 Sheet여러개
            '//엑셀 클리어
            Call vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            ' The last ClearRange argument is data-only: row 17 keeps its formatting while every
            ' later row loses both content and formatting, and RowCount then cuts the sheet to
            ' rows 0 to 17.
            Call vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
            vS1.ActiveSheet.RowCount = (pROW + 1)
            sheetIndex = 0
            xARR_DESC = ""

            ' This must run only once, because Parameter appends; a second call would leave the
            ' first six entries unchanged and add the new values after them.
            Call Parameter(Pub.RPARAMETER)
            vS1.Visible = True

            '콤보체크 리스트 부분
            xARR_DESC = "---------------;"
            ' Splitting on the trailing semicolon leaves an empty last element, which the loop
            ' skips by stopping at UBound - 1, so only the dashed placeholder is added.
            Dim tmp As String() = Split(xARR_DESC, ";")

            cboRGCD.cboText.Items.Clear()

            For i = 0 To UBound(tmp) - 1
                cboRGCD.cboText.Items.Add(tmp(i))
            Next

            cboRGCD.cboText.SelectedIndex = 0

            ' The signature image is placed only when the template defines a shape named
            ' rectangle1; SIGN.PNG must then exist in the startup folder, or Image.FromFile
            ' throws.
            If IsNothing(vS1.ActiveSheet.GetShape("rectangle1")) = False Then
                CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage = New FarPoint.Win.Picture(Image.FromFile(IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "SIGN.PNG")))
                CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage.Style = FarPoint.Win.RenderStyle.Stretch
            End If
        End If

    End Sub

    Private Sub DATA_INIT()

    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        If Not DATA_CHECK() Then Exit Sub
        Call DATA_SEARCH01()
    End Sub

    Private Sub vS1_CellClick(sender As Object, e As CellClickEventArgs)
        Dim Row As Integer = e.Row
        Dim Column As Integer = e.Column

        If sender.Equals(vS1) = True Then
            If (e.Button = MouseButtons.Right) Then
                '마우스 우측 클릭 
            End If
        End If
    End Sub

    Private Sub vS1_GotFocus(sender As Object, e As EventArgs)
        Dim CURROW As Integer
        CURROW = vS1.ActiveSheet.ActiveRow.Index
        Call TLS_SET(tlsMain, Nothing, {False, False, True, False, True}, Nothing)   '/ 기능단추 제어

    End Sub

    Private Sub vS1_LostFocus(sender As Object, e As EventArgs)

        Call TLS_SET(tlsMain, Nothing, {False, False, False, False, True}, Nothing)   '/ 기능단추 제어

    End Sub

    ''' <summary>
    ''' Switching sheets clears the top panel and the condition group, rewrites the title through
    ''' HEADER_SETTING and redraws the column labels for the new sheet.
    ''' </summary>
    Private Sub vS1_ActiveSheetChanged(sender As Object, e As EventArgs) Handles vS1.ActiveSheetChanged
        Call CTR_CLEAR(pnlTop)
        Call CTR_CLEAR(grpCond)
        Call HEADER_SETTING("", 1, H_FLAG)
        Call TABLE_HEADER_SETTING()
    End Sub

    Private Sub cboRGCD_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRGCD.cboTextSelectedIndexChanged
        ' Mid takes characters 2 to 4 of the combo text; when they trim to nothing, for example
        ' with empty text, the change starts no search.
        If Trim(Mid(cboRGCD.cboText.Text, 2, 3)) = "" Then
            Exit Sub
        End If

        If Not DATA_CHECK() Then Exit Sub
        Call DATA_SEARCH01()

    End Sub
    ''' <summary>
    ''' Returns True after both sections are drawn and False when the combo check fails; on an
    ''' exception it logs the error and ends the application. Rows from maxrow (4) hold the header
    ''' block of the first record, and detail rows start at maxrow + 5.
    ''' </summary>
    Private Function DATA_SEARCH01() As Boolean
        Dim NR As Long
        Dim I, K As Integer
        Dim DR As DataRow = Nothing
        Dim DR2 As DataRow = Nothing
        Dim cellType1 As New FarPoint.Win.Spread.CellType.TextCellType
        cellType1.ShrinkToFit = True
        Dim xGBN As String = ""
        Dim strSUJU_GBN As String = ""
        Dim strSUJU_GBN2 As String = ""
        Dim maxrow As Integer = 4
        Dim Sum_QTY_A(16) As Double
        Dim Sum_QTY_B(16) As Double
        Dim Sum_QTY_C(16) As Double
        Dim suju_gubun As String = "0"

        Try
            DR = Nothing
            DR2 = Nothing
            I = 0
            K = 0
            STR_REMK = ""
            vS1.Enabled = False
            ProgressBar1.Visible = True
            PanelP11.Visible = True

            '/ 조회 여부 확인

            NR = 0
            ' For the dashed placeholder the code is empty; otherwise it is taken from codRGCD at
            ' the combo index.
            If cboRGCD.cboText.Text <> "---------------" Then
                suju_gubun = codRGCD(cboRGCD.cboText.SelectedIndex)
            Else
                suju_gubun = ""
            End If
            If cboRGCD.cboText.SelectedValue >= 0 Then
                DS01 = PrcDS("JWDB_VIET.DBO.UPS_YARN_OS_YJ", cn, Param_Arr(0), Param_Arr(1), Param_Arr(2), Param_Arr(3), Param_Arr(4), Param_Arr(5)) '/ 조회
            Else
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                Call SPR_END(vS1)
                Call MsgBoxEx("대표공정을 선택해 주세요", MsgBoxStyle.OkOnly)
                Return False
            End If
            ' Undoes the previous search. For example, DROWS(0) = 8 (three detail rows) removes 2
            ' rows starting at row 10, which leaves detail row 9 as the row that later records
            ' copy.
            If DROWS(0) > 6 AndAlso DROWS(0) > 6 Then
                vS1.Sheets(0).RemoveRows((maxrow + 5) + 1, DROWS(0) - 6)
            End If

            ' An empty first table ends the whole application after the message.
            If DS01.Tables(0).Rows.Count = 0 Then   '/ DB에서 한건도 못가져오면
                H_FLAG(0) = 1
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                Call SPR_END(vS1)  '/ DB에서 한건도 못가져오면
                Call MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", MsgBoxStyle.OkOnly)
                System.Windows.Forms.Application.Exit()
                Exit Function
            End If
            H_FLAG(0) = 1
            Dsu01 = DS01.Tables(0).Rows.Count + 1
            vS1.Enabled = True
            vS1.Visible = False
            vS1.SuspendLayout()

            If Dsu01 > 10000 Then Call PRG_SET(prg, Me, Dsu01)  '/ ProgressBar
            ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1

            NR = maxrow   '/ SHEET의 첫 번째 행부터 표시

            ' Param_Arr(2) chooses the work label written after SUJU_GUBUN: "1" and "2" each pick
            ' one label, and any other value picks the combined one.
            If Param_Arr(2) = "1" Then
                strSUJU_GBN2 = "자체"
            ElseIf Param_Arr(2) = "2" Then
                strSUJU_GBN2 = "외주"
            Else
                strSUJU_GBN2 = "자체.외주"
            End If
            For Each DR In DS01.Tables(0).Rows
                Call PRG_VALUE(prg, NR + 1)
                If ProgressBar1.Maximum > NR Then ProgressBar1.Value = (NR + 1)
                ' Every record after the first gets a new row below the last detail row, copied
                ' from that row so it starts with the same formatting before its three detail
                ' columns are overwritten.
                If NR > maxrow Then
                    vS1.ActiveSheet.AddRows(NR + 5, 1)
                    Call vS1.ActiveSheet.CopyRange(NR + 4, 0, NR + 5, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                End If

                ' Only the first record fills the page header: the barcode text wrapped in
                ' asterisks in the top-left cell, the O/S, style and order numbers on row 2, and
                ' the five-row information block in columns 2, 6 and 16 of rows 4 to 8.
                If NR = maxrow Then
                    Call setData(vS1, 0, 0, "*" + DR("barFILENO") + "*")
                    Me.vS1.ActiveSheet.Cells(0, 0).CellType = cellType1
                    Me.vS1.ActiveSheet.Cells(0, 0).HorizontalAlignment = CellHorizontalAlignment.Left
                    Call setData(vS1, 0, 2, "O/S NO : " & DR("PO_NO"))
                    Call setData(vS1, 3, 2, "STYLE NO : " & DR("STYLE_NO"))
                    Call setData(vS1, 8, 2, "Order No : " & DR("ORDER_NO"))
                    xSTNO = DR("STYLE_NO")
                    Call setData(vS1, 2, NR, DR("CUST_NAME"))  '발주처
                    Call setData(vS1, 2, NR + 1, DR("BONBU"))  '본부
                    Call setData(vS1, 2, NR + 2, DR("VENDOR"))  '사업
                    Call setData(vS1, 2, NR + 3, DR("BUSEO"))  '팀
                    Call setData(vS1, 2, NR + 4, DR("TEAM_EMP"))  '담당자
                    Call setData(vS1, 6, NR, DR("BUY_NAME"))  '브랜드
                    Call setData(vS1, 6, NR + 1, DR("STYLE_NO"))  '스타일NO
                    Call setData(vS1, 6, NR + 2, DR("SNAME"))  '차수
                    Call setData(vS1, 6, NR + 3, DR("CHUL_CUST_NAME")) '지정사업장
                    Call setData(vS1, 6, NR + 4, DR("DELI_DATE"))  '선적일
                    Call setData(vS1, 16, NR, DR("SUJU_GUBUN") & " - " & strSUJU_GBN2)  '작업구분
                    Call setData(vS1, 16, NR + 1, DR("WORK_EMP"))
                    Call setData(vS1, 16, NR + 2, DR("MANAGE_EMP"))
                    Call setData(vS1, 16, NR + 3, DR("WORK_GUBUN"))
                    Call setData(vS1, 16, NR + 4, DR("STAT_DATE"))
                End If

                Call setData(vS1, 2, NR + 5, DR("PART_NAME"))  '파트비고사항
                Call setData(vS1, 6, NR + 5, DR("WS_NAME"))  '작지
                Call setData(vS1, 16, NR + 5, DR("CMT"))  '비고사항
                STR_REMK += DR("REMK") + " "
                ' Columns 0 to 11 of the detail row shrink their text to fit.
                vS1.ActiveSheet.Cells(NR + 5, 0, NR + 5, 11).CellType = cellType1
                NR = NR + 1
            Next

            ' Worked example with three records: NR ends at 7, so rows 4 to 11 (the header block
            ' plus detail rows 9 to 11) get height rHEIGHT.
            For K = maxrow To NR + 4
                vS1.ActiveSheet.SetRowHeight(K, rHEIGHT)
            Next

            ' In the same example DROWS(0) = 12 - 4 = 8, and the yarn section starts three rows
            ' below the last detail row, at row 15.
            DROWS(0) = (NR + 5) - maxrow
            ' DATA_SEARCH02 suspends and resumes layout itself; this method resumes layout and
            ' shows the sheet after it returns, whatever result it gives.
            DATA_SEARCH02((NR + 5) + 3)

            vS1.ResumeLayout(True)

            vS1.Enabled = True
            vS1.Visible = True

            Return True

        Catch ex As Exception
            ' Any exception while drawing is logged, and the application then ends.
            MsgLogBox(ex)
            Application.Exit()
        End Try

    End Function
    ''' <summary>
    ''' Draws the second result table starting at STARTROW, which also serves as the template row
    ''' copied for every added row. Returns False when the combo check fails or the table is empty,
    ''' and True after the grand total and remarks are written.
    ''' </summary>
    Private Function DATA_SEARCH02(ByVal STARTROW As Integer) As Boolean
        Dim NR As Long
        Dim I, K, L, R, CNT As Integer
        Dim DR As DataRow = Nothing
        Dim DR2 As DataRow = Nothing
        Dim PRED As String
        Dim cellType1 As New FarPoint.Win.Spread.CellType.TextCellType
        cellType1.ShrinkToFit = True
        Dim WKS As String
        Dim LastBrand As String
        Dim xGBN As String
        Dim xWORK_GB As String
        Dim maxrow As Integer
        Dim Sum_QTY_A(16) As Double
        Dim Sum_QTY_B(16) As Double
        Dim Sum_QTY_C(16) As Double
        Dim Sum_QTY_ALL(16) As Double
        Dim suju_gubun As String = ""
        Dim igubun As Integer = 0
        Dim hgap As String = ""
        Dim dgbn As String = ""
        Dim igubun2 As Integer = 0

        Try
            DR = Nothing
            DR2 = Nothing
            I = 0
            K = 0
            L = 0
            R = 0
            LastBrand = ""
            WKS = ""
            PRED = ""
            xGBN = ""
            maxrow = STARTROW
            CNT = 0
            suju_gubun = "0"
            igubun = STARTROW
            igubun2 = 0
            vS1.Enabled = False
            ProgressBar1.Visible = True
            PanelP11.Visible = True
            '/ 조회 여부 확인

            NR = 0
            If cboRGCD.cboText.Text <> "---------------" Then
                suju_gubun = codRGCD(cboRGCD.cboText.SelectedIndex)
            Else
                suju_gubun = ""
            End If
            ' Runs the same stored procedure again with the same parameters, and only the second
            ' table is read.
            If cboRGCD.cboText.SelectedValue >= 0 Then
                DS01 = PrcDS("JWDB_VIET.DBO.UPS_YARN_OS_YJ", cn, Param_Arr(0), Param_Arr(1), Param_Arr(2), Param_Arr(3), Param_Arr(4), Param_Arr(5)) '/ 조회
            Else
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                Call SPR_END(vS1)
                Call MsgBoxEx("대표공정을 선택해 주세요", MsgBoxStyle.OkOnly)
                Return False
            End If

            ' Column 0 merges equal neighbouring cells across the whole sheet, while columns 1 to
            ' 3 merge only within matching cells to their left; the 38-row block handling below
            ' relies on the column 0 merge.
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, Model.MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(1, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(2, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(3, Model.MergePolicy.Restricted)

            ' Removes the rows of the previous yarn section, except the template row at STARTROW.
            If DROWS(1) <> 0 AndAlso DROWS(1) <> 0 Then
                vS1.Sheets(0).RemoveRows((STARTROW) + 1, DROWS(1) - 1)
            End If

            ' Clears the data of the template row and of four rows starting at STARTROW + 10,
            ' keeping their formatting.
            Call vS1.ActiveSheet.ClearRange(STARTROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            Call vS1.ActiveSheet.ClearRange(STARTROW + 10, 0, 4, vS1.ActiveSheet.ColumnCount, True)

            ' When the table is empty, the remarks collected by DATA_SEARCH01 still go into a
            ' five-row span one row below STARTROW, and DROWS(1) keeps its old value.
            If DS01.Tables(1).Rows.Count = 0 Then
                H_FLAG(0) = 1
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                Call SPR_END(vS1)  '/ DB에서 한건도 못가져오면

                If STR_REMK <> "" Then
                    NR = STARTROW
                    vS1.ActiveSheet.AddSpanCell(NR + 1, 0, 5, vS1.ActiveSheet.ColumnCount)
                    Call setData(vS1, 0, NR + 1, STR_REMK)
                End If

                Call MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", MsgBoxStyle.OkOnly)
                Call HEADER_SETTING("", 0, Nothing)
                Return False
            End If
            H_FLAG(0) = 1
            Dsu01 = DS01.Tables(1).Rows.Count + 1
            vS1.Enabled = True
            vS1.Visible = False
            vS1.SuspendLayout()

            If Dsu01 > 10000 Then Call PRG_SET(prg, Me, Dsu01)  '/ ProgressBar
            ProgressBar1.Maximum = DS01.Tables(1).Rows.Count + 1

            NR = STARTROW   '/ SHEET의 첫 번째 행부터 표시

            For Each DR In DS01.Tables(1).Rows
                Call PRG_VALUE(prg, NR + 1)
                If ProgressBar1.Maximum > NR Then ProgressBar1.Value = (NR + 1)
                ' A change of YARN_DYEING after the first row closes the previous yarn group. The
                ' inserted row copies the template, has columns from 1 onward cleared, shows the
                ' Sum_QTY_B totals and is labelled with the yarn name from the row above plus 계.
                If NR > STARTROW And (WKS <> DR("YARN_DYEING")) Then
                    vS1.ActiveSheet.AddRows(NR, 1)
                    Call vS1.ActiveSheet.CopyRange(STARTROW, 0, NR, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    Call vS1.ActiveSheet.ClearRange(NR, 1, 1, vS1.ActiveSheet.ColumnCount, True)
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(NR, 1, NR, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT1
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(NR, 1, NR, 2).HorizontalAlignment = CellHorizontalAlignment.Center
                    vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(NR, 1, 1, 6)
                    STOT_DISPLAY01(NR, Sum_QTY_B)
                    Call setData(vS1, 0, NR, "원사")
                    Call setData(vS1, 1, NR, getData(vS1, 1, NR - 1) + "계")
                    ' Every row where (NR - 3) Mod 38 = 0, such as 41, 79 and 117, ends a 38-row
                    ' block. On even blocks the column 0 text of the rows since igubun gets a
                    ' trailing space; on odd blocks it stays as it is. Neighbouring blocks
                    ' therefore differ, and the column 0 merge breaks there. The same check
                    ' follows every row written below.
                    If (NR > 4) And ((NR - 4 + 1) Mod 38 = 0) Then
                        hgap = ""
                        If igubun2 Mod 2 = 0 Then
                            hgap = " "
                            For iRow As Integer = igubun To NR
                                Call setData(vS1, 0, iRow, getData(vS1, 0, iRow) & hgap)
                            Next
                        Else
                            For iRow As Integer = igubun To NR
                                Call setData(vS1, 0, iRow, getData(vS1, 0, iRow))
                            Next
                        End If
                        igubun = NR + 1

                        igubun2 += 1
                    End If
                    NR = NR + 1
                    ' ReDim without Preserve gives a new zero-filled array, which restarts the
                    ' yarn subtotal; only indexes 0 to 4 are used.
                    ReDim Sum_QTY_B(10)
                End If

                ' This is checked after the yarn change, so when both values change, the yarn
                ' subtotal row comes before the process subtotal. That row is labelled PRED plus
                ' 원사계, uses Sum_QTY_C and spans columns 0 to 6.
                If (NR > STARTROW) And (PRED <> DR("PRCE")) Then
                    vS1.ActiveSheet.AddRows(NR, 1)
                    Call vS1.ActiveSheet.CopyRange(STARTROW, 0, NR, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    Call vS1.ActiveSheet.ClearRange(NR, 1, 1, vS1.ActiveSheet.ColumnCount, True)
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(NR, 0, NR, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT2
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(NR, 0, NR, 2).HorizontalAlignment = CellHorizontalAlignment.Center
                    vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(NR, 0, 1, 7)
                    STOT_DISPLAY01(NR, Sum_QTY_C)
                    Call setData(vS1, 0, NR, "원사")
                    Call setData(vS1, 0, NR, PRED + "원사계")
                    If (NR > 4) And ((NR - 4 + 1) Mod 38 = 0) Then
                        hgap = ""
                        If igubun2 Mod 2 = 0 Then
                            hgap = " "
                            For iRow As Integer = igubun To NR
                                Call setData(vS1, 0, iRow, getData(vS1, 0, iRow) & hgap)
                            Next
                        Else
                            For iRow As Integer = igubun To NR
                                Call setData(vS1, 0, iRow, getData(vS1, 0, iRow))
                            Next
                        End If
                        igubun = NR + 1

                        igubun2 += 1
                    End If
                    NR = NR + 1
                    ReDim Sum_QTY_C(10)
                End If
                ' Each record after the first gets a row copied from the template at STARTROW; the
                ' first record writes into the template row itself.
                If NR > STARTROW Then
                    vS1.ActiveSheet.AddRows(NR, 1)
                    Call vS1.ActiveSheet.CopyRange(STARTROW, 0, NR, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    Call vS1.ActiveSheet.ClearRange(NR, 0, 1, vS1.ActiveSheet.ColumnCount - 1, True)
                End If
                Call setData(vS1, 0, NR, "원사")
                Call setData(vS1, 1, NR, DR("YARN_DYEING"))
                Call setData(vS1, 2, NR, DR("WS_NAME"))
                ' Order and loss quantities are left blank when zero, while the other three
                ' quantities always print.
                If DR("ORDER_QTY") <> 0 Then
                    Call setData(vS1, 7, NR, DR("ORDER_QTY"))  '발주량
                End If
                If DR("LOSS_QTY") <> 0 Then
                    Call setData(vS1, 10, NR, DR("LOSS_QTY"))  '로스량
                End If
                Call setData(vS1, 13, NR, DR("PROD_QTY"))  '구매량
                Call setData(vS1, 16, NR, DR("ORDER_KG"))  '생지중량
                Call setData(vS1, 18, NR, DR("CHUL_QTY"))  '지정사업장 출고수량

                '대표공정계 로직
                Sum_QTY_A(0) += DR("ORDER_QTY")  '발주량
                Sum_QTY_A(1) += DR("LOSS_QTY")  '로스량
                Sum_QTY_A(2) += DR("PROD_QTY")  '구매량
                Sum_QTY_A(3) += DR("ORDER_KG")  '생지중량
                Sum_QTY_A(4) += DR("CHUL_QTY")  '지정사업장 출고수량

                '준대표공정계 로직
                Sum_QTY_B(0) += DR("ORDER_QTY")  '발주량
                Sum_QTY_B(1) += DR("LOSS_QTY")  '로스량
                Sum_QTY_B(2) += DR("PROD_QTY")  '구매량
                Sum_QTY_B(3) += DR("ORDER_KG")  '생지중량
                Sum_QTY_B(4) += DR("CHUL_QTY")  '지정사업장 출고수량

                '원사계 로직
                Sum_QTY_C(0) += DR("ORDER_QTY")  '발주량
                Sum_QTY_C(1) += DR("LOSS_QTY")  '로스량
                Sum_QTY_C(2) += DR("PROD_QTY")  '구매량
                Sum_QTY_C(3) += DR("ORDER_KG")  '생지중량
                Sum_QTY_C(4) += DR("CHUL_QTY")  '지정사업장 출고수량

                '전체 합계 로직
                Sum_QTY_ALL(0) += DR("ORDER_QTY")  '발주량
                Sum_QTY_ALL(1) += DR("LOSS_QTY")  '로스량
                Sum_QTY_ALL(2) += DR("PROD_QTY")  '구매량
                Sum_QTY_ALL(3) += DR("ORDER_KG")  '생지중량
                Sum_QTY_ALL(4) += DR("CHUL_QTY")  '지정사업장 출고수량

                LastBrand = DR("WS_NAME")  '작지 더미 데이타 체크용
                ' WKS and PRED keep this row's yarn and process for the comparison on the next
                ' row.
                WKS = DR("YARN_DYEING")  '원착합본 더미 데이타 체크용
                PRED = DR("PRCE")  '공정 더미 데이타 체크용

                If (NR > 4) And ((NR - 4 + 1) Mod 38 = 0) Then
                    hgap = ""
                    If igubun2 Mod 2 = 0 Then
                        hgap = " "
                        For iRow As Integer = igubun To NR
                            Call setData(vS1, 0, iRow, getData(vS1, 0, iRow) & hgap)
                        Next
                    Else
                        For iRow As Integer = igubun To NR
                            Call setData(vS1, 0, iRow, getData(vS1, 0, iRow))
                        Next
                    End If
                    igubun = NR + 1

                    igubun2 += 1
                End If

                NR = NR + 1
                R = R + 1

            Next

            ' After For Each, DR still refers to the last row, so its WORK value chooses a BULK,
            ' SAMPLE or empty prefix for the title.
            xWORK_GB = DR("WORK")
            ' dgbn becomes MAIN only when parameter 5 is empty; otherwise the title ends with
            ' empty parentheses.
            If Param_Arr(5) = "" Then
                dgbn = "MAIN"
            End If

            Call setData(vS1, 4, 0, IIf(xWORK_GB = "본작업", "BULK", IIf(xWORK_GB = "샘플", "SAMPLE", "")) + " YARN ORDER SHEET(" + UCase(dgbn) + ")")

            ' Closing rows follow the last record in the same order as inside the loop: yarn
            ' subtotal, process subtotal, then the grand total in cRPTETOT3.
            vS1.ActiveSheet.AddRows(NR, 1)
            Call vS1.ActiveSheet.CopyRange(STARTROW, 0, NR, 0, 1, vS1.ActiveSheet.ColumnCount, False)
            Call vS1.ActiveSheet.ClearRange(NR, 1, 1, vS1.ActiveSheet.ColumnCount, True)
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(NR, 1, NR, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT1
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(NR, 1, NR, 2).HorizontalAlignment = CellHorizontalAlignment.Center
            vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(NR, 1, 1, 6)
            STOT_DISPLAY01(NR, Sum_QTY_B)
            Call setData(vS1, 0, NR, "원사")
            Call setData(vS1, 1, NR, getData(vS1, 1, NR - 1) + "계")
            CNT = NR
            If (NR > 4) And ((NR - 4 + 1) Mod 38 = 0) Then
                hgap = ""
                If igubun2 Mod 2 = 0 Then
                    hgap = " "
                    For iRow As Integer = igubun To NR
                        Call setData(vS1, 0, iRow, getData(vS1, 0, iRow) & hgap)
                    Next
                Else
                    For iRow As Integer = igubun To NR
                        Call setData(vS1, 0, iRow, getData(vS1, 0, iRow))
                    Next
                End If
                igubun = NR + 1

                igubun2 += 1
            End If
            NR = NR + 1
            ReDim Sum_QTY_B(10)

            vS1.ActiveSheet.AddRows(NR, 1)
            Call vS1.ActiveSheet.CopyRange(STARTROW, 0, NR, 0, 1, vS1.ActiveSheet.ColumnCount, False)
            Call vS1.ActiveSheet.ClearRange(NR, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(NR, 0, NR, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT2
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(NR, 0, NR, 2).HorizontalAlignment = CellHorizontalAlignment.Center
            vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(NR, 0, 1, 7)
            STOT_DISPLAY01(NR, Sum_QTY_C)
            Call setData(vS1, 0, NR, "원사")
            Call setData(vS1, 0, NR, PRED + "원사계")
            If (NR > 4) And ((NR - 4 + 1) Mod 38 = 0) Then
                hgap = ""
                If igubun2 Mod 2 = 0 Then
                    hgap = " "
                    For iRow As Integer = igubun To NR
                        Call setData(vS1, 0, iRow, getData(vS1, 0, iRow) & hgap)
                    Next
                Else
                    For iRow As Integer = igubun To NR
                        Call setData(vS1, 0, iRow, getData(vS1, 0, iRow))
                    Next
                End If
                igubun = NR + 1

                igubun2 += 1
            End If
            NR = NR + 1
            ReDim Sum_QTY_C(10)

            vS1.ActiveSheet.AddRows(NR, 1)
            Call vS1.ActiveSheet.CopyRange(STARTROW, 0, NR, 0, 1, vS1.ActiveSheet.ColumnCount, False)
            Call vS1.ActiveSheet.ClearRange(NR, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(NR, 0, NR, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT3
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(NR, 0, NR, 0).HorizontalAlignment = CellHorizontalAlignment.Center
            vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(NR, 0, 1, 7)
            STOT_DISPLAY01(NR, Sum_QTY_ALL)
            Call setData(vS1, 0, NR, "원사")
            Call setData(vS1, 0, NR, "전체 합계")
            If (NR > 4) And ((NR - 4 + 1) Mod 38 = 0) Then
                hgap = ""
                If igubun2 Mod 2 = 0 Then
                    hgap = " "
                    For iRow As Integer = igubun To NR
                        Call setData(vS1, 0, iRow, getData(vS1, 0, iRow) & hgap)
                    Next
                Else
                    For iRow As Integer = igubun To NR
                        Call setData(vS1, 0, iRow, getData(vS1, 0, iRow))
                    Next
                End If
                igubun = NR + 1

                igubun2 += 1
            End If
            NR = NR + 1
            ReDim Sum_QTY_ALL(10)

            ' Worked example with records (P1, A), (P1, A), (P1, B), (P2, C): the details sit at
            ' S, S+1, S+3 and S+6. The subtotals for A, B and P1 sit at S+2, S+4 and S+5, and C,
            ' P2 and the grand total at S+7 to S+9, so DROWS(1) = 10.
            DROWS(1) = NR - STARTROW


            '--------------------------------------------------------------------------------------
            vS1.ActiveSheet.AddSpanCell(NR + 1, 0, 5, vS1.ActiveSheet.ColumnCount)
            Call setData(vS1, 0, NR + 1, STR_REMK)

            vS1.ResumeLayout(True)

            vS1.Enabled = True
            vS1.Visible = True

            Return True

        Catch ex As Exception
            MsgLogBox(ex)
            Application.Exit()
        End Try

    End Function
    ''' <summary>
    ''' Writes indexes 0 to 4 of a total array into the columns the detail rows use (7, 10, 13, 16
    ''' and 18) with two decimals and thousands separators, for example 1234.5 as 1,234.50. STOT is
    ''' passed as Object, so the indexing is late-bound.
    ''' </summary>
    Private Function STOT_DISPLAY01(ByVal j As Long, ByRef STOT As Object) As Boolean
        Call setData(vS1, 7, j, Format(STOT(0), "#,##0.00"))
        Call setData(vS1, 10, j, Format(STOT(1), "#,##0.00"))
        Call setData(vS1, 13, j, Format(STOT(2), "#,##0.00"))
        Call setData(vS1, 16, j, Format(STOT(3), "#,##0.00"))
        Call setData(vS1, 18, j, Format(STOT(4), "#,##0.00"))

    End Function
    ''' <summary>
    ''' Writes the sheet title at column 4 of row 0 twice: first as fixed text, then, after
    ''' SEARCH_STNO_ALL for the stored style number, with a BULK or SAMPLE prefix chosen from
    ''' D_STYLE.PSEL. It then styles that cell.
    ''' </summary>
    Private Sub HEADER_SETTING(Optional ByVal xTITLE As String = "", Optional ByVal FLAG As Integer = 0, Optional ByVal H_FLAG() As Integer = Nothing)
        Dim hTEXT As String = ""
        Dim cellType1 As New FarPoint.Win.Spread.CellType.TextCellType
        cellType1.ShrinkToFit = True

        Call setData(vS1, 4, 0, "YARN ORDER SHEET(MAIN)")

        Call SEARCH_STNO_ALL(xSTNO, "편직")

        Call setData(vS1, 4, 0, IIf(D_STYLE.PSEL = "본작업", "BULK", IIf(D_STYLE.PSEL = "샘플", "SAMPLE", "")) + " YARN" + " ORDER SHEET(MAIN)")

        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 4, 0, 4).CellType = cellType1


        With vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 4, 0, 4)
            .HorizontalAlignment = CellHorizontalAlignment.Center
            .VerticalAlignment = CellVerticalAlignment.Bottom
            .Font = New Font("굴림", 17, FontStyle.Bold Or FontStyle.Underline)
        End With
    End Sub
    ''' <summary>
    ''' Writes column labels into row 8 according to the active sheet index; sheets 0 to 2 get none.
    ''' Sheet 7 gets seven section titles only while DROWS(0) to DROWS(6) are all zero, and every
    ''' label uses hTEXT with its leading space trimmed.
    ''' </summary>
    Private Sub TABLE_HEADER_SETTING()
        Dim hTEXT As String
        hTEXT = " 배색"

        Select Case vS1.ActiveSheetIndex
            Case 0
            Case 1
            Case 2
            Case 3
                Call setData(vS1, 15, 8, Trim(hTEXT) + "지")
                Call setData(vS1, 20, 8, Trim(hTEXT) + "지")
            Case 4
                Call setData(vS1, 14, 8, Trim(hTEXT) + "지")
                Call setData(vS1, 19, 8, Trim(hTEXT) + "지")
                Call setData(vS1, 24, 8, Trim(hTEXT) + "지")
            Case 5
                Call setData(vS1, 14, 8, Trim(hTEXT) + "지")
                Call setData(vS1, 19, 8, Trim(hTEXT) + "지")
            Case 6
                Call setData(vS1, 14, 8, Trim(hTEXT) + "지")
                Call setData(vS1, 19, 8, Trim(hTEXT) + "지")
            Case 7
                If DROWS(0) + DROWS(1) + DROWS(2) + DROWS(3) + DROWS(4) + DROWS(5) + DROWS(6) = 0 Then
                    Call setData(vS1, 0, 8, "1. " + Trim(hTEXT) + " 작지 현황")
                    Call setData(vS1, 0, 12, "2. " + Trim(hTEXT) + " 입고 현황")
                    Call setData(vS1, 0, 16, "3. " + Trim(hTEXT) + " 투입 현황")
                    Call setData(vS1, 0, 20, "4. " + Trim(hTEXT) + " 생산 현황")
                    Call setData(vS1, 0, 25, "5. " + Trim(hTEXT) + " 검사 현황")
                    Call setData(vS1, 0, 30, "6. " + Trim(hTEXT) + " 출고 현황")
                    Call setData(vS1, 0, 35, "7. " + Trim(hTEXT) + " 재고 현황")
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Both search entry points stop when this returns False.
    ''' </summary>
    Private Function DATA_CHECK() As Boolean
        '/ 자료입력 확인

        Try

            '/ 확인되었음
            Return True

        Catch ex As Exception
            MsgLogBox(ex)

            '/ 에러발생
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Splits on ^ and appends every piece, including empty ones, to Param_Arr, then returns that
    ''' same list; "a^^b" adds "a", "" and "b". The list is never cleared here.
    ''' </summary>
    Private Function Parameter(ByVal tmpStr As String) As List(Of String)

        Dim data As String() = Split(tmpStr, "^")
        For i As Integer = 0 To UBound(data)
            Param_Arr.Add(data(i))
        Next

        Parameter = Param_Arr

    End Function
    ''' <summary>
    ''' Only the print button (tsbMain5) does any work: it applies the print settings to the active
    ''' sheet and then prints it with PrintSheet.
    ''' </summary>
    Public Overrides Sub tlbMain_Click(ByVal btn As System.Windows.Forms.ToolStripSplitButton)
        Dim CURROW As Integer
        CURROW = vS1.ActiveSheet.ActiveRow.Index

        If btn.Equals(tsbMain1) Then
            Try
            Catch ex As System.Exception
                MsgLogBox(ex)
            End Try
        End If

        If btn.Equals(tsbMain2) Then
            Try
            Catch ex As System.Exception
                MsgLogBox(ex)
            End Try
        End If

        If btn.Equals(tsbMain3) Then
            Try

            Catch ex As System.Exception
                MsgLogBox(ex)

            End Try

        End If

        If btn.Equals(tsbMain5) Then   '/인쇄
            Call form_print_setting_VS1()

            vS1.PrintSheet(vS1.ActiveSheetIndex)
        End If
    End Sub
    Public Overrides Sub cmsMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        '/ Context-menu를 처리합니다.

    End Sub

    ''' <summary>
    ''' A failed open is reported in a message box and otherwise ignored, and the result of Open is
    ''' not checked.
    ''' </summary>
    Private Sub OpenSpreadFile(ByVal filename As String)
        '/ spread file을 읽습니다.

        Dim openfilename As String = filename

        Try
            Dim fOpen As Boolean
            fOpen = vS1.Open(openfilename)

        Catch ex As Exception
            MsgBoxEx(ex.Message, MsgBoxStyle.OkOnly).ToString()
        End Try
    End Sub
    ''' <summary>
    ''' Exits without touching PrintInfo when SEARCH_REPORT fails. Any exception is shown, and
    ''' PrintSheet then uses whatever PrintInfo the sheet already has.
    ''' </summary>
    Private Sub form_print_setting_VS1()
        Try
            If Not SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") Then Exit Sub

            ' Smart printing may scale from 1.0 down to 0.1 in 0.01 steps, best-fit the columns
            ' and switch to landscape to fit the page.
            Dim sprint As New SmartPrintRulesCollection

            sprint.Add(New ScaleRule(ResetOption.None, 1.0F, 0.1F, 0.01F))
            sprint.Add(New BestFitColumnRule(ResetOption.None))
            sprint.Add(New LandscapeRule(ResetOption.None))

            pi.SmartPrintRules = sprint
            With pi
                .ZoomFactor = 1.0F
                .FirstPageNumber = 1
                .PrintType = PrintType.CellRange
                .PageOrder = PrintPageOrder.OverThenDown
                .BestFitCols = False
                .BestFitRows = False
                .PageStart = -1
                .PageEnd = -1
                .Preview = False
                .ShowBorder = False
                .ShowGrid = False
                .ShowColor = True
                .ShowShadows = True
                .ShowColumnHeader = PrintHeader.Hide
                .ShowRowHeader = PrintHeader.Hide
                .ShowColumnFooter = PrintHeader.Inherit
                .ShowColumnFooterEachPage = True
                .ShowTitle = PrintTitle.Hide
                .ShowSubtitle = PrintTitle.Hide
                .ShowPrintDialog = False
                .UseMax = True
                .UseSmartPrint = True
                .Opacity = 255

                .PrintNotes = PrintNotes.None
                .PrintShapes = True
                .RepeatColStart = -1
                .RepeatColEnd = -1
                .RepeatRowStart = 0
                ' With one page wide and up to 100 pages tall, the sheet is fitted to the page
                ' width.
                .SmartPrintPagesTall = 100
                .SmartPrintPagesWide = 1
                .HeaderHeight = -1
                .FooterHeight = -1
                .PrintToPdf = False
                .PdfWriteMode = PdfWriteMode.[New]
                .PdfWriteTo = PdfWriteTo.File

                .Margin.Top = D_REPORT.MARGIN_TOP
                .Margin.Bottom = D_REPORT.MARGIN_BOTTON
                .Margin.Right = 15
                .Margin.Left = 15
                ' Together with RepeatRowStart = 0, this makes rows 0 to 3 repeat at the top of
                ' every page.
                .RepeatRowEnd = 3

                ' If logo.jpg is missing, FromFile throws; the Catch logs it, and the sheet keeps
                ' its previous PrintInfo.
                .Images = New Image() {System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "logo.jpg"))}
                ' In the footer, /r right-aligns and /g"0" places image 0 of Images, which is the
                ' logo loaded above.
                .Footer = "/r /g""0"" "
                .Orientation = PrintOrientation.Landscape
                .Centering = D_REPORT.CENTERING

                ' This later assignment overrides the False set above, so the print dialog is
                ' shown.
                .ShowPrintDialog = True
            End With
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi

        Catch ex As Exception
            MsgLogBox(ex)

        End Try
    End Sub
    Private Sub vS1_ActiveSheetChanging(sender As Object, e As ActiveSheetChangingEventArgs) Handles vS1.ActiveSheetChanging

    End Sub
End Class
