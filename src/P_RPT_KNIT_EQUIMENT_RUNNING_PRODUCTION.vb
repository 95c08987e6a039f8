' Builds a printable knitting-equipment running report in a FarPoint Spread sheet from a
' ^-separated parameter string. On load the string is split into Param_Arr, which picks one of
' four XML sheet layouts and drives every later branch. FORM_INIT opens that layout and writes the
' column headings, and DATA_INIT writes the title block. DATA_SEARCH01 then runs the
' FJFQ0304_MACH_WORK procedure and fills one sheet row per result row from row 16 down, copying
' the styling of row 16 into each new row and colouring total rows by their key text. Printing
' first calls form_print_setting_VS1, which loads stored page settings for the same report name,
' and then prints the active sheet.
Imports FarPoint.Win.Spread
Imports FarPoint.Win

Public Class P_RPT_KNIT_EQUIMENT_RUNNING_PRODUCTION
    Inherits B_PFP1

    ''' <summary>
    ''' Result row count plus one, set by DATA_SEARCH01; PRG_SET is only called when it passes
    ''' 10000.
    ''' </summary>
    Dim Dsu01 As Integer  '다중콤보
    ''' <summary>
    ''' Print settings built by form_print_setting_VS1 and assigned to the active sheet; the same
    ''' instance is reused on every print.
    ''' </summary>
    Dim pi As New FarPoint.Win.Spread.PrintInfo
    ''' <summary>
    ''' Set once in the load handler. It names the layout file (startup folder, name plus .xml) and
    ''' is the key SEARCH_REPORT looks up when printing, so both uses must agree.
    ''' </summary>
    Dim xREPORT_NAME As String = "" '레포드명 담기
    ''' <summary>
    ''' Index of the style row for data. Headings sit at pROW - 2 and pROW - 1, result rows start
    ''' here, and each later row copies its formatting from this row. With 16, headings go to rows
    ''' 14 and 15.
    ''' </summary>
    Dim pROW = 16
    Dim xSUB_GUBUN = ""
    Dim REPORT_GUBN As String = "" '/ 보고서 구분코드
    Dim xGNAME As String
    ''' <summary>
    ''' Height given to each inserted data row, and again to every non-empty row from pROW down
    ''' after filling.
    ''' </summary>
    Dim RHEIGHT = 10 '행높이

    ''' <summary>
    ''' Procedure run by DATA_SEARCH01 with Param_Arr entries 0 through 7 in order.
    ''' </summary>
    Dim XPROCEDURE As String
    ''' <summary>
    ''' Filled only by Parameter. Index 0 is shown as 기준일, 1 drives the 생산N과 label, 3 is the work
    ''' kind (1, 2 or other), 4 the grouping mode (1, 2 or other), 5 is A or B, 6 the figure mode (1
    ''' quantities, 2 amounts, otherwise both), 7 a sub-mode tested for 2 and 6, and 8 is printed as
    ''' 보고자.
    ''' </summary>
    Private Param_Arr As New List(Of String)

    'MAIN_FROM LOAD
    Private Sub P_RPT_KNIT_EQUIMENT_RUNNING_GOAL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SUM_TITLE As Integer = 0
        ' Pub.RPARAMETER must carry at least nine ^-separated fields, because indices up to 8 are
        ' read later without a bounds check. Calling Parameter a second time would append another
        ' set after the first, shifting nothing but doubling the list.
        Parameter(Pub.RPARAMETER)
        ' DATA_SEARCH01 reads the result by the column names FT_NAME, TG_NAME, MACH_NAME,
        ' EMP_KNAME and the _QTY/_AMT fields, but by ordinal for the sign tests. The procedure's
        ' column order is therefore part of what this form depends on.
        XPROCEDURE = "[FJFQ0304_MACH_WORK]"

        ' Four layouts are possible. Grouping mode 3 with sub-mode 2 takes the HOKI files and
        ' everything else takes the plain ones; an empty figure mode takes the _ALL variant, which
        ' holds both quantity and amount columns. Example: 4 = "3", 7 = "2", 6 = "1" opens
        ' F_RPT_KNIT_RUNNING_PRODUCTION_HOKI.
        If Param_Arr(4) = "3" And Param_Arr(7) = "2" Then
            If Param_Arr(6) = "" Then
                xREPORT_NAME = "F_RPT_KNIT_RUNNING_PRODUCTION_HOKI_ALL"
            Else
                xREPORT_NAME = "F_RPT_KNIT_RUNNING_PRODUCTION_HOKI"
            End If
        Else
            If Param_Arr(6) = "" Then
                xREPORT_NAME = "F_RPT_KNIT_RUNNING_PRODUCTION_ALL"
            Else
                xREPORT_NAME = "F_RPT_KNIT_RUNNING_PRODUCTION"
            End If
        End If

        ' Appends the form name in brackets to the caption.
        Me.Text = Me.Text & " [" & Me.Name & "]"

        FORM_INIT()
        DATA_INIT()

        ' The query runs once on load; later runs come from the search button.
        DATA_SEARCH01()
    End Sub

    ''' <summary>
    ''' Hides the condition group, opens the chosen XML layout into vS1, empties the data area below
    ''' the header, attaches the sign image and writes the column headings for the current grouping
    ''' and figure modes.
    ''' </summary>
    Private Sub FORM_INIT()
        Dim xPath As String
        ' Sets up the toolbar through TLS_SET. The second flag array here is the same one the
        ' search button and LostFocus restore.
        TLS_SET(tlsMain, New Boolean() {True, True, True, True, True}, New Boolean() {False, False, False, False, True}, Nothing)
        grpCondHide(New Control() {vS1})
        grpCond.Visible = False
        xPath = ""

        ' If the startup folder cannot be found, the method stops before the layout is opened,
        ' leaving the sheet without layout or headings.
        If IO.Directory.Exists(Application.StartupPath & "\") = False Then
            Exit Sub
        End If

        ' The path is the startup folder plus the report name plus .xml, e.g.
        ' F_RPT_KNIT_RUNNING_PRODUCTION_ALL.xml when index 6 is empty.
        xPath = Application.StartupPath & "\" & xREPORT_NAME
        If xPath = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Exit Sub
        End If
        xPath = xPath & ".xml"

        ' Open failures are shown in a message box inside OpenSpreadFile and do not stop this
        ' method, so the steps below then act on whatever sheet vS1 already holds.
        OpenSpreadFile(xPath)

        ' Row pROW loses only its values (dataOnly True) and keeps its cell styling, so it can
        ' serve as the style row. Every row after it is cleared fully, formatting included.
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
        ' The sign image is placed only when the layout contains a shape named rectangle1.
        ' SIGN.PNG must then exist in the startup folder, as Image.FromFile is called directly on
        ' that path.
        If IsNothing(vS1.ActiveSheet.GetShape("rectangle1")) = False Then
            CType(vS1.ActiveSheet.GetShape("rectangle1"), ElementWindowless).BackgroundImage = New FarPoint.Win.Picture(System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "SIGN.PNG")))
            ' Stretch scales the picture to the shape's bounds.
            CType(vS1.ActiveSheet.GetShape("rectangle1"), ElementWindowless).BackgroundImage.Style = FarPoint.Win.RenderStyle.Stretch
        End If

        ' This 4.5-point font for rows 0 to 10 of column 0 is later replaced. LEFT_HEADER_SET sets
        ' rows 0 to 12 to 6 points when HEADER_SETTING runs in DATA_INIT.
        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 10, 0).Font = New System.Drawing.Font("굴림", 4.5!)

        ' Headings for the three key columns at row pROW - 2 must match the order DATA_SEARCH01
        ' writes into columns 0 to 2. Mode 1 is 생산과, 품목, 호기 and mode 2 is 품목, 생산과, 호기. Otherwise
        ' sub-mode 2 gives 개인, 품목, 호기 and anything else gives 호기, 품목, 개인.
        If Param_Arr(4) = "1" Then
            setData(vS1, 0, pROW - 2, "생산과", "", False)
            setData(vS1, 1, pROW - 2, "품목", "", False)
            setData(vS1, 2, pROW - 2, "호기", "", False)
        ElseIf Param_Arr(4) = "2" Then
            setData(vS1, 0, pROW - 2, "품목", "", False)
            setData(vS1, 1, pROW - 2, "생산과", "", False)
            setData(vS1, 2, pROW - 2, "호기", "", False)
        Else
            If Param_Arr(7) = "2" Then
                setData(vS1, 0, pROW - 2, "개인", "", False)
                setData(vS1, 1, pROW - 2, "품목", "", False)
                setData(vS1, 2, pROW - 2, "호기", "", False)
            Else
                setData(vS1, 0, pROW - 2, "호기", "", False)
                setData(vS1, 1, pROW - 2, "품목", "", False)
                setData(vS1, 2, pROW - 2, "개인", "", False)
            End If
        End If

        ' Only in amount mode (index 6 = 2) are the figure headings overwritten with amount
        ' labels. The HOKI layout takes them on row pROW - 2 at columns 9 to 11. The plain layout
        ' takes them on row pROW - 1, in both the 9 to 11 block and the 15 to 17 block.
        If Param_Arr(6) = "2" Then
            If Param_Arr(4) = "3" And Param_Arr(7) = "2" Then
                setData(vS1, 9, pROW - 2, "목표금", "", False)
                setData(vS1, 10, pROW - 2, "생산금", "", False)
                setData(vS1, 11, pROW - 2, "미달금", "", False)
            Else
                setData(vS1, 9, pROW - 1, "목표금", "", False)
                setData(vS1, 10, pROW - 1, "생산금", "", False)
                setData(vS1, 11, pROW - 1, "미달금", "", False)

                setData(vS1, 15, pROW - 1, "목표금", "", False)
                setData(vS1, 16, pROW - 1, "생산금", "", False)
                setData(vS1, 17, pROW - 1, "미달금", "", False)
            End If


        End If
    End Sub
    ''' <summary>
    ''' Writes only the title and left header block through HEADER_SETTING, so Param_Arr must
    ''' already be filled.
    ''' </summary>
    Private Sub DATA_INIT()
        HEADER_SETTING()

    End Sub

    ''' <summary>
    ''' Clears the values of the style row and the contents of every row below it before searching
    ''' again.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
        ' Cuts the sheet back to the header plus the style row, so DATA_SEARCH01 inserts rows from
        ' a clean state. DATA_CHECK returns True, so the query always follows.
        vS1.ActiveSheet.RowCount = pROW + 1
        If DATA_CHECK() = True Then
            DATA_SEARCH01()
        End If

        ' Toolbar flags are reset after the search whether or not it found rows.
        TLS_SET(tlsMain, Nothing, New Boolean() {False, False, False, False, True}, Nothing)
    End Sub

    Private Sub vS1_CellClick(sender As Object, e As CellClickEventArgs)
        Dim xROW As Integer, xCOL As Integer
        xROW = e.Row
        xCOL = e.Column
        If sender.Equals(vS1) AndAlso e.Button = Windows.Forms.MouseButtons.Right Then

        End If
    End Sub
    ''' <summary>
    ''' While the sheet has focus, the third flag of the second TLS_SET array is raised; LostFocus
    ''' lowers it again, so the two handlers stay paired.
    ''' </summary>
    Private Sub vS1_GotFocus(sender As Object, e As EventArgs)
        Dim xRow As Integer
        '프린트할 행
        xRow = vS1.ActiveSheet.ActiveRow.Index
        TLS_SET(tlsMain, Nothing, New Boolean() {False, False, True, False, True}, Nothing)
    End Sub
    Private Sub vS1_LostFocus(sender As Object, e As EventArgs)
        TLS_SET(tlsMain, Nothing, New Boolean() {False, False, False, False, True}, Nothing)
    End Sub
    ''' <summary>
    ''' Returns False when there are no rows or an error occurs, and True after filling. Layout is
    ''' suspended at the start, and each exit path resumes it and hides the progress controls.
    ''' </summary>
    Private Function DATA_SEARCH01() As Boolean

        Try
            Dim DR01 As DataRow = Nothing
            Dim xROW, xROW2 As Integer
            Dim pTOTAL_COL As Integer

            xROW = 0
            vS1.SuspendLayout()

            ProgressBar1.Visible = True
            PanelP11.Visible = True
            Dim CurrentValue As Long = 1

            Dim MainRow As Integer

            pTOTAL_COL = 0
            ' MainRow marks the first row of the current 60-row block and xROW2 counts finished
            ' blocks; both drive the trailing-space pass after each block.
            MainRow = pROW
            xROW2 = 0

            Dim FTVAL As String = "0"
            Dim TGVAL As String = "0"
            Dim MVAL As String = "0"
            Dim mSTR As String '합산 값 생성문자
            Dim mOldSTR As String = "" '합산 값 생성문자
            Dim nhbStl_str As String = ""

            '실행 및 테이블 초기화
            Dim SPR01 As FarPoint.Win.Spread.CellType.TextCellType
            SPR01 = New FarPoint.Win.Spread.CellType.TextCellType
            SPR01.ShrinkToFit = True

            ' Entries 0 to 7 go to the procedure in order; entry 8 is only used in the header.
            DS01 = PrcDS(XPROCEDURE, cn, Param_Arr(0), Param_Arr(1), Param_Arr(2), Param_Arr(3), Param_Arr(4), Param_Arr(5), Param_Arr(6), Param_Arr(7))
            ' With no result rows, the progress controls are hidden, layout is resumed, a message
            ' is shown and the header is rewritten before returning False; the style row stays
            ' empty.
            If DS01.Tables(0).Rows.Count = 0 Then
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                vS1.ResumeLayout(True)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", MsgBoxStyle.OkOnly, Nothing, Nothing, Nothing, "", "", "")
                HEADER_SETTING()
                Return False
            End If

            ' Result count plus one; the same count plus one becomes ProgressBar1.Maximum.
            Dsu01 = DS01.Tables(0).Rows.Count + 1  '총자료수

            ' PRG_SET runs only for 10000 or more results. 10000 results give 10001 and call it;
            ' 9999 give 10000 and do not.
            If Dsu01 > 10000 Then
                PRG_SET(prg, Me, Dsu01)
            End If

            ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1

            xROW = pROW   '시작역
            pTOTAL_COL = 0

            ' Clears the values in the style row and paints it white before rows are copied from
            ' it. Otherwise a total-row colour left there by an earlier run would spread to every
            ' new row.
            vS1.ActiveSheet.ClearRange(xROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = Color.FromArgb(255, 255, 255)

            ' Column 0 merges equal neighbours always. Columns 1 and 2 merge only inside a merged
            ' span of the column to their left, so item and machine cells merge within one group.
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, FarPoint.Win.Spread.Model.MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(2, FarPoint.Win.Spread.Model.MergePolicy.Restricted)

            ' The second key block gets the same merge scheme. Layouts with both figures keep
            ' those keys at 15 to 17, single-figure layouts at 12 to 14. In the plain layouts the
            ' figure columns after the keys are Restricted as well, so equal figures merge only
            ' within one key group.
            If Param_Arr(4) = "3" And Param_Arr(7) = "2" Then
                If Param_Arr(6) = "" Then
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(15, FarPoint.Win.Spread.Model.MergePolicy.Always)
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(16, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(17, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                Else
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(12, FarPoint.Win.Spread.Model.MergePolicy.Always)
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(13, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(14, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                End If
            Else
                If Param_Arr(6) = "" Then
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(15, FarPoint.Win.Spread.Model.MergePolicy.Always)
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(16, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(17, FarPoint.Win.Spread.Model.MergePolicy.Restricted)

                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(18, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(19, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(20, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(21, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(22, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(23, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                Else
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(12, FarPoint.Win.Spread.Model.MergePolicy.Always)
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(13, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(14, FarPoint.Win.Spread.Model.MergePolicy.Restricted)

                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(15, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(16, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                    vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(17, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                End If
            End If
            xROW = pROW
            ' One sheet row per result row, in the procedure's order. Totals and subtotals arrive
            ' as ordinary rows with marker text in a key column.
            For Each DR01 In DS01.Tables(0).Rows
                ' The first result goes into the style row itself; each later one gets a newly
                ' inserted row at xROW.
                If xROW > pROW Then
                    vS1.ActiveSheet.AddRows(xROW, 1)
                    vS1.ActiveSheet.SetRowHeight(xROW, RHEIGHT)
                    ' Copying with dataOnly False brings over the style row's formatting and its
                    ' values.
                    vS1.ActiveSheet.CopyRange(pROW, 0, xROW, 0, 1, vS1.ActiveSheet.ColumnCount, False)

                    ' Clearing values only leaves the new row styled but empty before the key and
                    ' figure values are written.
                    vS1.ActiveSheet.ClearRange(xROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                End If

                ' Key columns 0 to 2 use the same orders as the headings in FORM_INIT; change both
                ' places together when altering a mode.
                If Param_Arr(4) = "1" Then
                    setData(vS1, 0, xROW, DR01("FT_NAME"), "", False)
                    setData(vS1, 1, xROW, DR01("TG_NAME"), "", False)
                    setData(vS1, 2, xROW, DR01("MACH_NAME"), "", False)

                ElseIf Param_Arr(4) = "2" Then
                    setData(vS1, 0, xROW, DR01("TG_NAME"), "", False)
                    setData(vS1, 1, xROW, DR01("FT_NAME"), "", False)
                    setData(vS1, 2, xROW, DR01("MACH_NAME"), "", False)
                Else
                    If Param_Arr(7) = "2" Then
                        setData(vS1, 0, xROW, DR01("EMP_KNAME"), "", False)
                        setData(vS1, 1, xROW, DR01("TG_NAME"), "", False)
                        setData(vS1, 2, xROW, DR01("MACH_NAME"), "", False)
                    Else
                        setData(vS1, 0, xROW, DR01("MACH_NAME"), "", False)
                        setData(vS1, 1, xROW, DR01("TG_NAME"), "", False)
                        setData(vS1, 2, xROW, DR01("EMP_KNAME"), "", False)
                    End If

                End If

                ' Columns 3 to 8 hold the same fields in every mode.
                setData(vS1, 3, xROW, DR01("COM_NAME"), "", False)
                setData(vS1, 4, xROW, DR01("DEPT"), "", False)
                setData(vS1, 5, xROW, DR01("TEAM"), "", False)
                setData(vS1, 6, xROW, DR01("STYLE_NO"), "", False)
                setData(vS1, 7, xROW, DR01("BODY_GUBN"), "", False)
                setData(vS1, 8, xROW, DR01("WS_SNAME"), "", False)

                ' Quantity mode: 9 to 11 hold the target, made and MIDAL quantities, 12 to 14
                ' repeat the keys, and 15 to 17 hold the M-prefixed quantities.
                If Param_Arr(6) = "1" Then
                    ' Total rows are recognised from the text just written to columns 0 and 1.
                    ' They show zeros as they come, while ordinary rows blank any zero.
                    If Trim(getData(vS1, 0, xROW) = "합계") = True Or Trim(getData(vS1, 0, xROW)) = "소계" Or Trim(getData(vS1, 1, xROW)) = "계" Then

                        setData(vS1, 9, xROW, DR01("TARGET_QTY"), "", False)
                        setData(vS1, 10, xROW, DR01("MAKE_QTY"), "", False)
                        ' The colour of column 11 follows the sign of ordinal 11 of the data row:
                        ' above zero blue with a "+" prefix, below zero red, zero black. Example:
                        ' 5 shows +5 in blue and -3 shows -3 in red.
                        If CDec(DR01(11)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Blue
                            setData(vS1, 11, xROW, "+" & DR01("MIDAL_QTY"), "", False)
                        ElseIf DR01(11) < 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Red
                            setData(vS1, 11, xROW, DR01("MIDAL_QTY"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Black
                            setData(vS1, 11, xROW, DR01("MIDAL_QTY"), "", False)
                        End If
                        ' In the HOKI layout only two key columns are repeated, both with the
                        ' person name, and the M-prefixed figures are not written.
                        If Param_Arr(4) = "3" And Param_Arr(7) = "2" Then
                            setData(vS1, 12, xROW, DR01("EMP_KNAME"), "", False)
                            setData(vS1, 13, xROW, DR01("EMP_KNAME"), "", False)
                        Else
                            If Param_Arr(4) = "1" Then
                                setData(vS1, 12, xROW, DR01("FT_NAME"), "", False)
                                setData(vS1, 13, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 14, xROW, DR01("MACH_NAME"), "", False)
                            ElseIf Param_Arr(4) = "2" Then
                                setData(vS1, 12, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 13, xROW, DR01("FT_NAME"), "", False)
                                setData(vS1, 14, xROW, DR01("MACH_NAME"), "", False)
                            ElseIf Param_Arr(7) = "2" Then
                                setData(vS1, 12, xROW, DR01("EMP_KNAME"), "", False)
                                setData(vS1, 13, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 14, xROW, DR01("MACH_NAME"), "", False)
                            Else
                                setData(vS1, 12, xROW, DR01("MACH_NAME"), "", False)
                                setData(vS1, 13, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 14, xROW, DR01("EMP_KNAME"), "", False)
                            End If
                            setData(vS1, 15, xROW, DR01("MTARGET_QTY"), "", False)
                            setData(vS1, 16, xROW, DR01("MMAKE_QTY"), "", False)
                            ' Column 17 is coloured from ordinal 14 of the data row with the same
                            ' blue, red and black rule.
                            If CDec(DR01(14)) > 0 Then
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Blue
                                setData(vS1, 17, xROW, "+" & DR01("MMIDAL_QTY"), "", False)
                            ElseIf DR01(14) < 0 Then
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Red
                                setData(vS1, 17, xROW, DR01("MMIDAL_QTY"), "", False)
                            Else
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Black
                                setData(vS1, 17, xROW, DR01("MMIDAL_QTY"), "", False)
                            End If
                        End If
                    Else
                        ' Ordinary rows show an empty cell instead of 0: a target of 0 becomes
                        ' empty text, while 120 stays 120.
                        setData(vS1, 9, xROW, IIf(DR01("TARGET_QTY") = 0, "", DR01("TARGET_QTY")), "", False)
                        setData(vS1, 10, xROW, IIf(DR01("MAKE_QTY") = 0, "", DR01("MAKE_QTY")), "", False)
                        If CDec(DR01(11)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Blue
                            setData(vS1, 11, xROW, "+" & DR01("MIDAL_QTY"), "", False)
                        ElseIf DR01(11) < 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Red
                            setData(vS1, 11, xROW, DR01("MIDAL_QTY"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Black
                            ' A zero variance is blanked as well, so an ordinary row with nothing
                            ' reported shows three empty figure cells.
                            setData(vS1, 11, xROW, IIf(DR01("MIDAL_QTY") = 0, "", DR01("MIDAL_QTY")), "", False)
                        End If

                        If Param_Arr(4) = "3" And Param_Arr(7) = "2" Then
                            setData(vS1, 12, xROW, DR01("EMP_KNAME"), "", False)
                            setData(vS1, 13, xROW, DR01("EMP_KNAME"), "", False)
                        Else
                            If Param_Arr(4) = "1" Then
                                setData(vS1, 12, xROW, DR01("FT_NAME"), "", False)
                                setData(vS1, 13, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 14, xROW, DR01("MACH_NAME"), "", False)
                            ElseIf Param_Arr(4) = "2" Then
                                setData(vS1, 12, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 13, xROW, DR01("FT_NAME"), "", False)
                                setData(vS1, 14, xROW, DR01("MACH_NAME"), "", False)
                            ElseIf Param_Arr(7) = "2" Then
                                setData(vS1, 12, xROW, DR01("EMP_KNAME"), "", False)
                                setData(vS1, 13, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 14, xROW, DR01("MACH_NAME"), "", False)
                            Else
                                setData(vS1, 12, xROW, DR01("MACH_NAME"), "", False)
                                setData(vS1, 13, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 14, xROW, DR01("EMP_KNAME"), "", False)
                            End If

                            ' The M-prefixed figures on ordinary rows follow the same
                            ' zero-blanking rule.
                            setData(vS1, 15, xROW, IIf(DR01("MTARGET_QTY") = 0, "", DR01("MTARGET_QTY")), "", False)
                            setData(vS1, 16, xROW, IIf(DR01("MMAKE_QTY") = 0, "", DR01("MMAKE_QTY")), "", False)
                            If CDec(DR01(14)) > 0 Then
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Blue
                                setData(vS1, 17, xROW, "+" & DR01("MMIDAL_QTY"), "", False)
                            ElseIf DR01(14) < 0 Then
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Red
                                setData(vS1, 17, xROW, DR01("MMIDAL_QTY"), "", False)
                            Else
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Black
                                setData(vS1, 17, xROW, IIf(DR01("MMIDAL_QTY") = 0, "", DR01("MMIDAL_QTY")), "", False)
                            End If
                        End If

                    End If
                ElseIf Param_Arr(6) = "2" Then

                    ' Amount mode mirrors the quantity branch column for column, using the _AMT
                    ' fields and the same ordinals 11 and 14 for colour.
                    If Trim(getData(vS1, 0, xROW) = "합계") = True Or Trim(getData(vS1, 0, xROW)) = "소계" Or Trim(getData(vS1, 1, xROW)) = "계" Then
                        setData(vS1, 9, xROW, DR01("TARGET_AMT"), "", False)
                        setData(vS1, 10, xROW, DR01("MAKE_AMT"), "", False)
                        If CDec(DR01(11)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Blue
                            setData(vS1, 11, xROW, "+" & DR01("MIDAL_AMT"), "", False)
                        ElseIf DR01(11) < 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Red
                            setData(vS1, 11, xROW, DR01("MIDAL_AMT"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Black
                            setData(vS1, 11, xROW, DR01("MIDAL_AMT"), "", False)
                        End If

                        If Param_Arr(4) = "3" And Param_Arr(7) = "2" Then
                            setData(vS1, 12, xROW, DR01("EMP_KNAME"), "", False)
                            setData(vS1, 13, xROW, DR01("EMP_KNAME"), "", False)
                        Else
                            If Param_Arr(4) = "1" Then
                                setData(vS1, 12, xROW, DR01("FT_NAME"), "", False)
                                setData(vS1, 13, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 14, xROW, DR01("MACH_NAME"), "", False)
                            ElseIf Param_Arr(4) = "2" Then
                                setData(vS1, 12, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 13, xROW, DR01("FT_NAME"), "", False)
                                setData(vS1, 14, xROW, DR01("MACH_NAME"), "", False)
                            ElseIf Param_Arr(7) = "2" Then
                                setData(vS1, 12, xROW, DR01("EMP_KNAME"), "", False)
                                setData(vS1, 13, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 14, xROW, DR01("MACH_NAME"), "", False)
                            Else
                                setData(vS1, 12, xROW, DR01("MACH_NAME"), "", False)
                                setData(vS1, 13, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 14, xROW, DR01("EMP_KNAME"), "", False)
                            End If
                            setData(vS1, 15, xROW, DR01("MTARGET_AMT"), "", False)
                            setData(vS1, 16, xROW, DR01("MMAKE_AMT"), "", False)
                            If CDec(DR01(14)) > 0 Then
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Blue
                                setData(vS1, 17, xROW, "+" & DR01("MMIDAL_AMT"), "", False)
                            ElseIf DR01(14) < 0 Then
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Red
                                setData(vS1, 17, xROW, DR01("MMIDAL_AMT"), "", False)
                            Else
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Black
                                setData(vS1, 17, xROW, DR01("MMIDAL_AMT"), "", False)
                            End If
                        End If
                    Else
                        setData(vS1, 9, xROW, IIf(DR01("TARGET_AMT") = 0, "", DR01("TARGET_AMT")), "", False)
                        setData(vS1, 10, xROW, IIf(DR01("MAKE_AMT") = 0, "", DR01("MAKE_AMT")), "", False)
                        If CDec(DR01(11)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Blue
                            setData(vS1, 11, xROW, "+" & DR01("MIDAL_AMT"), "", False)
                        ElseIf DR01(11) < 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Red
                            setData(vS1, 11, xROW, DR01("MIDAL_AMT"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Black
                            setData(vS1, 11, xROW, IIf(DR01("MIDAL_AMT") = 0, "", DR01("MIDAL_AMT")), "", False)
                        End If

                        If Param_Arr(4) = "3" And Param_Arr(7) = "2" Then
                            setData(vS1, 12, xROW, DR01("EMP_KNAME"), "", False)
                            setData(vS1, 13, xROW, DR01("EMP_KNAME"), "", False)
                        Else
                            If Param_Arr(4) = "1" Then
                                setData(vS1, 12, xROW, DR01("FT_NAME"), "", False)
                                setData(vS1, 13, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 14, xROW, DR01("MACH_NAME"), "", False)
                            ElseIf Param_Arr(4) = "2" Then
                                setData(vS1, 12, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 13, xROW, DR01("FT_NAME"), "", False)
                                setData(vS1, 14, xROW, DR01("MACH_NAME"), "", False)
                            ElseIf Param_Arr(7) = "2" Then
                                setData(vS1, 12, xROW, DR01("EMP_KNAME"), "", False)
                                setData(vS1, 13, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 14, xROW, DR01("MACH_NAME"), "", False)
                            Else
                                setData(vS1, 12, xROW, DR01("MACH_NAME"), "", False)
                                setData(vS1, 13, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 14, xROW, DR01("EMP_KNAME"), "", False)
                            End If

                            setData(vS1, 15, xROW, IIf(DR01("MTARGET_AMT") = 0, "", DR01("MTARGET_AMT")), "", False)
                            setData(vS1, 16, xROW, IIf(DR01("MMAKE_AMT") = 0, "", DR01("MMAKE_AMT")), "", False)
                            If CDec(DR01(14)) > 0 Then
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Blue
                                setData(vS1, 17, xROW, "+" & DR01("MMIDAL_AMT"), "", False)
                            ElseIf DR01(14) < 0 Then
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Red
                                setData(vS1, 17, xROW, DR01("MMIDAL_AMT"), "", False)
                            Else
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Black
                                setData(vS1, 17, xROW, IIf(DR01("MMIDAL_AMT") = 0, "", DR01("MMIDAL_AMT")), "", False)
                            End If
                        End If
                    End If
                Else
                    ' When index 6 is neither 1 nor 2, both figure kinds are shown. 9 to 11 hold
                    ' quantities, 12 to 14 amounts, 15 to 17 the keys, 18 to 20 the M-prefixed
                    ' quantities and 21 to 23 the M-prefixed amounts.
                    If Trim(getData(vS1, 0, xROW) = "합계") = True Or Trim(getData(vS1, 0, xROW)) = "소계" Or Trim(getData(vS1, 1, xROW)) = "계" Then
                        setData(vS1, 9, xROW, DR01("TARGET_QTY"), "", False)
                        setData(vS1, 10, xROW, DR01("MAKE_QTY"), "", False)
                        If CDec(DR01(11)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Blue
                            setData(vS1, 11, xROW, "+" & DR01("MIDAL_QTY"), "", False)
                        ElseIf DR01(11) < 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Red
                            setData(vS1, 11, xROW, DR01("MIDAL_QTY"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Black
                            setData(vS1, 11, xROW, DR01("MIDAL_QTY"), "", False)
                        End If

                        ' Amounts at 12 to 14 use the same colour rule, keyed on ordinal 14.
                        setData(vS1, 12, xROW, DR01("TARGET_AMT"), "", False)
                        setData(vS1, 13, xROW, DR01("MAKE_AMT"), "", False)
                        If CDec(DR01(14)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 14, xROW, 14).ForeColor = Color.Blue
                            setData(vS1, 14, xROW, "+" & DR01("MIDAL_AMT"), "", False)
                        ElseIf DR01(14) < 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 14, xROW, 14).ForeColor = Color.Red
                            setData(vS1, 14, xROW, DR01("MIDAL_AMT"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 14, xROW, 14).ForeColor = Color.Black
                            setData(vS1, 14, xROW, DR01("MIDAL_AMT"), "", False)
                        End If

                        ' In the HOKI layout the person name fills 15 and 16, and nothing further
                        ' is written for the M-prefixed figures.
                        If Param_Arr(4) = "3" And Param_Arr(7) = "2" Then
                            setData(vS1, 15, xROW, DR01("EMP_KNAME"), "", False)
                            setData(vS1, 16, xROW, DR01("EMP_KNAME"), "", False)
                        Else
                            If Param_Arr(4) = "1" Then
                                setData(vS1, 15, xROW, DR01("FT_NAME"), "", False)
                                setData(vS1, 16, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 17, xROW, DR01("MACH_NAME"), "", False)
                            ElseIf Param_Arr(4) = "2" Then
                                setData(vS1, 15, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 16, xROW, DR01("FT_NAME"), "", False)
                                setData(vS1, 17, xROW, DR01("MACH_NAME"), "", False)
                            ElseIf Param_Arr(7) = "2" Then
                                setData(vS1, 15, xROW, DR01("EMP_KNAME"), "", False)
                                setData(vS1, 16, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 17, xROW, DR01("MACH_NAME"), "", False)
                            Else
                                setData(vS1, 15, xROW, DR01("MACH_NAME"), "", False)
                                setData(vS1, 16, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 17, xROW, DR01("EMP_KNAME"), "", False)
                            End If
                            ' M-prefixed quantities at 18 to 20, with column 20 coloured by
                            ' ordinal 17.
                            setData(vS1, 18, xROW, DR01("MTARGET_QTY"), "", False)
                            setData(vS1, 19, xROW, DR01("MMAKE_QTY"), "", False)
                            If CDec(DR01(17)) > 0 Then
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 20, xROW, 20).ForeColor = Color.Blue
                                setData(vS1, 20, xROW, "+" & DR01("MMIDAL_QTY"), "", False)
                            ElseIf DR01(17) < 0 Then
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 20, xROW, 20).ForeColor = Color.Red
                                setData(vS1, 20, xROW, DR01("MMIDAL_QTY"), "", False)
                            Else
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 20, xROW, 20).ForeColor = Color.Black
                                setData(vS1, 20, xROW, DR01("MMIDAL_QTY"), "", False)
                            End If
                            ' M-prefixed amounts at 21 to 23, with column 23 coloured by ordinal
                            ' 20.
                            setData(vS1, 21, xROW, DR01("MTARGET_AMT"), "", False)
                            setData(vS1, 22, xROW, DR01("MMAKE_AMT"), "", False)
                            If CDec(DR01(20)) > 0 Then
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 23, xROW, 23).ForeColor = Color.Blue
                                setData(vS1, 23, xROW, "+" & DR01("MMIDAL_AMT"), "", False)
                            ElseIf DR01(20) < 0 Then
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 23, xROW, 23).ForeColor = Color.Red
                                setData(vS1, 23, xROW, DR01("MMIDAL_AMT"), "", False)
                            Else
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 23, xROW, 23).ForeColor = Color.Black
                                setData(vS1, 23, xROW, DR01("MMIDAL_AMT"), "", False)
                            End If
                        End If
                    Else
                        ' On ordinary rows every zero among the written figures becomes an empty
                        ' cell.
                        setData(vS1, 9, xROW, IIf(DR01("TARGET_QTY") = 0, "", DR01("TARGET_QTY")), "", False)
                        setData(vS1, 10, xROW, IIf(DR01("MAKE_QTY") = 0, "", DR01("MAKE_QTY")), "", False)
                        If CDec(DR01(11)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Blue
                            setData(vS1, 11, xROW, "+" & DR01("MIDAL_QTY"), "", False)
                        ElseIf DR01(11) < 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Red
                            setData(vS1, 11, xROW, DR01("MIDAL_QTY"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Black
                            setData(vS1, 11, xROW, IIf(DR01("MIDAL_QTY") = 0, "", DR01("MIDAL_QTY")), "", False)
                        End If
                        setData(vS1, 12, xROW, IIf(DR01("TARGET_AMT") = 0, "", DR01("TARGET_AMT")), "", False)
                        setData(vS1, 13, xROW, IIf(DR01("MAKE_AMT") = 0, "", DR01("MAKE_AMT")), "", False)
                        If CDec(DR01(14)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 14, xROW, 14).ForeColor = Color.Blue
                            setData(vS1, 14, xROW, "+" & DR01("MIDAL_AMT"), "", False)
                        ElseIf DR01(14) < 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 14, xROW, 14).ForeColor = Color.Red
                            setData(vS1, 14, xROW, DR01("MIDAL_AMT"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 14, xROW, 14).ForeColor = Color.Black
                            setData(vS1, 14, xROW, IIf(DR01("MIDAL_AMT") = 0, "", DR01("MIDAL_AMT")), "", False)
                        End If

                        If Param_Arr(4) = "3" And Param_Arr(7) = "2" Then
                            setData(vS1, 15, xROW, DR01("EMP_KNAME"), "", False)
                            setData(vS1, 16, xROW, DR01("EMP_KNAME"), "", False)
                        Else
                            If Param_Arr(4) = "1" Then
                                setData(vS1, 15, xROW, DR01("FT_NAME"), "", False)
                                setData(vS1, 16, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 17, xROW, DR01("MACH_NAME"), "", False)
                            ElseIf Param_Arr(4) = "2" Then
                                setData(vS1, 15, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 16, xROW, DR01("FT_NAME"), "", False)
                                setData(vS1, 17, xROW, DR01("MACH_NAME"), "", False)
                            ElseIf Param_Arr(7) = "2" Then
                                setData(vS1, 15, xROW, DR01("EMP_KNAME"), "", False)
                                setData(vS1, 16, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 17, xROW, DR01("MACH_NAME"), "", False)
                            Else
                                setData(vS1, 15, xROW, DR01("MACH_NAME"), "", False)
                                setData(vS1, 16, xROW, DR01("TG_NAME"), "", False)
                                setData(vS1, 17, xROW, DR01("EMP_KNAME"), "", False)
                            End If
                            setData(vS1, 18, xROW, DR01("MTARGET_QTY"), "", False)
                            setData(vS1, 19, xROW, DR01("MMAKE_QTY"), "", False)
                            If CDec(DR01(17)) > 0 Then
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 20, xROW, 20).ForeColor = Color.Blue
                                setData(vS1, 20, xROW, "+" & DR01("MMIDAL_QTY"), "", False)
                            ElseIf DR01(17) < 0 Then
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 20, xROW, 20).ForeColor = Color.Red
                                setData(vS1, 20, xROW, DR01("MMIDAL_QTY"), "", False)
                            Else
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 20, xROW, 20).ForeColor = Color.Black
                                setData(vS1, 20, xROW, IIf(DR01("MMIDAL_QTY") = 0, "", DR01("MMIDAL_QTY")), "", False)
                            End If
                            setData(vS1, 21, xROW, IIf(DR01("MTARGET_AMT") = 0, "", DR01("MTARGET_AMT")), "", False)
                            setData(vS1, 22, xROW, IIf(DR01("MMAKE_AMT") = 0, "", DR01("MMAKE_AMT")), "", False)
                            If CDec(DR01(20)) > 0 Then
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 23, xROW, 23).ForeColor = Color.Blue
                                setData(vS1, 23, xROW, "+" & DR01("MMIDAL_AMT"), "", False)
                            ElseIf DR01(20) < 0 Then
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 23, xROW, 23).ForeColor = Color.Red
                                setData(vS1, 23, xROW, DR01("MMIDAL_AMT"), "", False)
                            Else
                                vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 23, xROW, 23).ForeColor = Color.Black
                                setData(vS1, 23, xROW, IIf(DR01("MMIDAL_AMT") = 0, "", DR01("MMIDAL_AMT")), "", False)
                            End If
                        End If

                    End If
                End If

                ' The HOKI layout writes a single space into the third key column of the second
                ' block: 17 when both figures are shown, 14 otherwise. This replaces whatever the
                ' branch above left there.
                If Param_Arr(4) = "3" And Param_Arr(7) = "2" Then
                    If Param_Arr(6) = "" Then
                        setData(vS1, 17, xROW, " ", "", False)
                    Else
                        setData(vS1, 14, xROW, " ", "", False)
                    End If
                End If

                ' The row highlight depends on which key column holds the marker. A "계" row is
                ' coloured with cRPTETOT7 from column 1 to the last column and centred in column
                ' 1, leaving column 0 to its group's merge. "소계" and "합계" rows take cRPTETOT8 and
                ' cRPTETOT9 from column 0. The marker column follows the grouping mode.
                If Param_Arr(4) = "1" Then
                    If Trim(DR01("TG_NAME")) = "계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 1, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT7
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 1, xROW, 1).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(DR01("FT_NAME")) = "소계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT8
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center

                    ElseIf Trim(DR01("FT_NAME")) = "합계" Then

                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT9
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                    End If
                ElseIf Param_Arr(4) = "2" Then
                    If Trim(DR01("FT_NAME")) = "계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 1, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT7
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 1, xROW, 1).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(DR01("TG_NAME")) = "소계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT8
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center

                    ElseIf Trim(DR01("TG_NAME")) = "합계" Then

                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT9
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                    End If
                ElseIf Param_Arr(7) = "2" Then
                    If Trim(DR01("TG_NAME")) = "계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 1, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT7
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 1, xROW, 1).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(DR01("EMP_KNAME")) = "소계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT8
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center

                    ElseIf Trim(DR01("EMP_KNAME")) = "합계" Then

                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT9
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                    End If
                Else
                    ' In the machine-first layout only "합계" is highlighted, and its column 2 cell
                    ' is overwritten with a space.
                    If Trim(DR01("EMP_KNAME")) = "합계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT9
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                        setData(vS1, 2, xROW, " ", "", False)
                    End If
                End If


                mSTR = Trim(DR01(pTOTAL_COL + 1)) '합산 값 생성문자
                ' Every 60 data rows, the block just finished gets a trailing space on column 0
                ' and on the first column of the second key block when its block number is even.
                ' Those columns merge on equal text, so alternating the suffix stops a group
                ' crossing a block boundary from merging into one cell. Example with pROW 16: at
                ' xROW 75, (75 - 16 + 1) Mod 60 = 0, so rows 16 to 75 get the space.
                If xROW > pROW Then
                    If (((xROW - pROW) + 1) Mod 60) = 0 Then
                        Dim xUpdateSTR As String = ""
                        Dim Up_CNT As Integer
                        ' Even block numbers (0, 2, 4, ...) get the space; the second key column
                        ' used is 15 when both figures are shown and 12 otherwise, matching the
                        ' Always-merge column set earlier.
                        If xROW2 Mod 2 = 0 Then
                            xUpdateSTR = " "
                            For Up_CNT = MainRow To xROW
                                setData(vS1, 0, Up_CNT, getData(vS1, 0, Up_CNT) & xUpdateSTR, "", False)
                                If Param_Arr(6) = "" Then
                                    setData(vS1, 15, Up_CNT, getData(vS1, 15, Up_CNT) & xUpdateSTR, "", False)
                                Else
                                    setData(vS1, 12, Up_CNT, getData(vS1, 12, Up_CNT) & xUpdateSTR, "", False)
                                End If
                            Next
                        Else
                            ' Odd blocks are written back unchanged, so their text differs from
                            ' the spaced blocks on either side.
                            For Up_CNT = MainRow To xROW
                                setData(vS1, 0, Up_CNT, getData(vS1, 0, Up_CNT), "", False)
                                If Param_Arr(6) = "" Then
                                    setData(vS1, 15, Up_CNT, getData(vS1, 15, Up_CNT), "", False)
                                Else
                                    setData(vS1, 12, Up_CNT, getData(vS1, 12, Up_CNT), "", False)
                                End If
                            Next
                        End If
                        ' The next block starts after the current row; in the example above
                        ' MainRow becomes 76 and the block runs to 135.
                        MainRow = xROW + 1
                        xROW2 = xROW2 + 1
                    End If
                End If

                xROW = xROW + 1
            Next

            ' Rows after the last full 60-row block get the same treatment using the block count
            ' reached so far. With 70 results, rows 76 to 85 form block 1 and stay unspaced; with
            ' 30 results, rows 16 to 45 form block 0 and get the space.
            If xROW > pROW Then
                Dim mCNT As Integer
                Dim UMainSTR As String = ""
                If xROW2 Mod 2 = 0 Then
                    UMainSTR = " "
                    For mCNT = MainRow To xROW - 1
                        setData(vS1, 0, mCNT, getData(vS1, 0, mCNT) & UMainSTR, "", False)
                        If Param_Arr(6) = "" Then
                            setData(vS1, 15, mCNT, getData(vS1, 15, mCNT) & UMainSTR, "", False)
                        Else
                            setData(vS1, 12, mCNT, getData(vS1, 12, mCNT) & UMainSTR, "", False)
                        End If
                    Next
                Else
                    For mCNT = MainRow To xROW - 1
                        setData(vS1, 0, mCNT, getData(vS1, 0, mCNT), "", False)
                        If Param_Arr(6) = "" Then
                            setData(vS1, 15, mCNT, getData(vS1, 15, mCNT), "", False)
                        Else
                            setData(vS1, 12, mCNT, getData(vS1, 12, mCNT), "", False)
                        End If
                    Next
                End If
                MainRow = xROW + 1
                xROW2 = xROW2 + 1
            End If

            ' Heights are set for every non-empty row from pROW down. This includes the style row,
            ' which the insert loop does not size.
            For xROW = pROW To vS1.ActiveSheet.NonEmptyRowCount - 1
                vS1.ActiveSheet.SetRowHeight(xROW, RHEIGHT)
            Next

            ' The header is written again once filling is done.
            HEADER_SETTING()

            ProgressBar1.Visible = False
            PanelP11.Visible = False

            vS1.ResumeLayout(True)

            SPR_END(vS1)
            Return True

        Catch ex As Exception
            ' Any error during the query or the fill hides the progress controls, resumes layout
            ' and logs through MsgLogBox. Rows already written stay on the sheet.
            ProgressBar1.Visible = False
            PanelP11.Visible = False
            vS1.ResumeLayout(True)
            MsgLogBox(ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes the left block through LEFT_HEADER_SET first. It then builds the title line from the
    ''' parameters and places it at row 9, centred, bottom-aligned, 12-point bold and underlined.
    ''' </summary>
    Private Sub HEADER_SETTING(Optional ByVal xTITLE As String = "")
        LEFT_HEADER_SET()

        Dim xTOTAL_COL, MAIN_ROW As Integer
        Dim xGUBUN, xSUB_GUBUN_NAME, xSUB_GUBUN2_NAME, xLOT, xOH_NAME, xGNAME As String
        ' The title goes in column 4, or in column 6 for the HOKI layout.
        xTOTAL_COL = 4
        If Param_Arr(4) = "3" And Param_Arr(7) = "2" Then
            xTOTAL_COL = 6
        End If
        MAIN_ROW = 9

        ' The second character of index 1 gives the section number, so a value like F2 becomes
        ' 생산2과. A one-character value gives 생산과, and an empty value gives 편직부.
        If Param_Arr(1) <> "" Then
            xLOT = "생산" & Mid(Param_Arr(1), 2, 1) & "과"
        Else
            xLOT = "편직부"
        End If

        If Param_Arr(3) = "1" Then
            xGUBUN = "본작업"
        ElseIf Param_Arr(3) = "2" Then
            xGUBUN = "샘플"
        Else
            xGUBUN = "샘플.본작업"
        End If

        ' Modes 1 and 2 map to 과별 and 품목별. For any other mode, index 7 chooses between 호기별개인 (6)
        ' and 개인별호기 (anything else).
        If Param_Arr(4) = "1" Then
            xSUB_GUBUN2_NAME = "과별"
        ElseIf Param_Arr(4) = "2" Then
            xSUB_GUBUN2_NAME = "품목별"
        Else
            If Param_Arr(7) = "6" Then
                xSUB_GUBUN2_NAME = "호기별개인"
            Else
                xSUB_GUBUN2_NAME = "개인별호기"
            End If

        End If

        If Param_Arr(5) = "A" Then
            xOH_NAME = "A조"
        ElseIf Param_Arr(5) = "B" Then
            xOH_NAME = "B조"
        Else
            xOH_NAME = "A조.B조"
        End If

        If Param_Arr(6) = "1" Then
            xSUB_GUBUN_NAME = "일생산량"
        ElseIf Param_Arr(6) = "2" Then
            xSUB_GUBUN_NAME = "일생산금"
        Else
            xSUB_GUBUN_NAME = "일생산량.일생산금"
        End If

        ' xGNAME here is a local that hides the field of the same name. For index 7 other than 2
        ' or 6 it stays Nothing, and & turns that into empty text in the title.
        If Param_Arr(7) = "2" Then
            xGNAME = "가동"
        ElseIf Param_Arr(7) = "6" Then
            xGNAME = "설비"
        End If

        ' Example: index 3 = 1, 5 = A, 1 empty, 7 = 2, 4 = 1 and 6 = 1 give "본작업 자체 A조 편직부 가동 과별
        ' 일생산량".
        setData(vS1, xTOTAL_COL, MAIN_ROW, xGUBUN & " 자체 " & xOH_NAME & " " & xLOT & " " & xGNAME & " " & xSUB_GUBUN2_NAME & " " & xSUB_GUBUN_NAME, "", False)
        With vS1.Sheets(vS1.ActiveSheetIndex).Cells(MAIN_ROW, xTOTAL_COL, MAIN_ROW, xTOTAL_COL)
            .HorizontalAlignment = CellHorizontalAlignment.Center
            .VerticalAlignment = CellVerticalAlignment.Bottom
            .Font = New System.Drawing.Font("굴림", 12, CType((FontStyle.Bold Or FontStyle.Underline), FontStyle))
        End With
    End Sub
    ''' <summary>
    ''' Writes four labelled lines in column 0 at rows 9 to 12: site from cSJNAME, base date from
    ''' index 0, print time from SQLServer_Now_Word and reporter from index 8. It then sets rows 0
    ''' to 12 of column 0 to 6 points, left-aligned, with no top padding.
    ''' </summary>
    Private Sub LEFT_HEADER_SET()
        Dim xSTR, xSTR2 As String '특정사양
        xSTR = ""
        xSTR2 = ""
        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 4, 0).HorizontalAlignment = CellHorizontalAlignment.Left

        setData(vS1, 0, 9, "사업장 : " & cSJNAME, "", False)
        setData(vS1, 0, 10, "기준일 : " & DATE2STRINGDATE2(Param_Arr(0), ""), "", False)
        setData(vS1, 0, 11, "출력일 : " & SQLServer_Now_Word(), "", False)
        setData(vS1, 0, 12, "보고자 : " & Param_Arr(8), "", False)

        vS1.ActiveSheet.Cells(0, 0, 12, 0).CellPadding.Top = 0
        vS1.ActiveSheet.Cells(0, 0, 12, 0).Font = New System.Drawing.Font("굴림", 6)
        vS1.ActiveSheet.Cells(0, 0, 12, 0).HorizontalAlignment = CellHorizontalAlignment.Left


    End Sub
    ''' <summary>
    ''' Check hook for the search button; it returns True, so the search proceeds every time.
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
    ''' Splits on "^" and appends every piece to Param_Arr in order, empty pieces included, so
    ''' positions match the caller's field order. For example, a^b^^c gives four entries with index
    ''' 2 empty. It returns the shared list itself.
    ''' </summary>
    Private Function Parameter(ByVal tmpStr As String) As List(Of String)
        Dim Param_split() As String
        Dim i As Integer

        Param_split = Split(tmpStr, "^")
        For i = 0 To UBound(Param_split)
            Param_Arr.Add(Param_split(i))
        Next

        Return Param_Arr
    End Function
    ''' <summary>
    ''' The print button (tsbMain5) applies print settings through form_print_setting_VS1 and then
    ''' prints the active sheet. If the settings lookup fails, the sheet prints with whatever
    ''' PrintInfo it already had.
    ''' </summary>
    Public Overrides Sub tlbMain_Click(ByVal btn As System.Windows.Forms.ToolStripSplitButton)
        Dim xRow As Integer 'Rowpermistion
        '프린트할 행
        xRow = vS1.ActiveSheet.ActiveRow.Index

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
        If btn.Equals(tsbMain5) Then 'print
            form_print_setting_VS1()
            vS1.PrintSheet(vS1.ActiveSheetIndex)
        End If

    End Sub
    ''' <summary>
    ''' Loads the XML layout into vS1 with Spread's Open. A failure only shows the message, and the
    ''' caller carries on.
    ''' </summary>
    Private Sub OpenSpreadFile(ByVal filename As String)
        Dim excelFile As String = filename
        Try
            Dim result As Boolean = vS1.Open(excelFile)
        Catch ex As Exception
            MsgBoxEx(ex.Message, MsgBoxStyle.OkOnly, Nothing, Nothing, Nothing, "", "", "").ToString()
        End Try
    End Sub
    ''' <summary>
    ''' Looks up stored print settings for xREPORT_NAME through SEARCH_REPORT and, if found, fills
    ''' pi and assigns it to the active sheet. When the lookup returns False, the method exits
    ''' without touching PrintInfo.
    ''' </summary>
    Private Sub form_print_setting_VS1()
        Try
            ' The filter text is built from xREPORT_NAME, which holds one of the four layout names
            ' set in the load handler.
            If SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") = False Then Exit Sub '조건 출력 할 필요성이 있는가.

            Dim smartRules As New FarPoint.Win.Spread.SmartPrintRulesCollection
            ' 축소지원
            smartRules.Add(New FarPoint.Win.Spread.ScaleRule(FarPoint.Win.Spread.ResetOption.None, 1.0!, 0.1!, 0.01!))
            smartRules.Add(New FarPoint.Win.Spread.BestFitColumnRule(FarPoint.Win.Spread.ResetOption.None))
            smartRules.Add(New FarPoint.Win.Spread.LandscapeRule(FarPoint.Win.Spread.ResetOption.None))
            pi.SmartPrintRules = smartRules
            With pi
                .ZoomFactor = 1.0
                .FirstPageNumber = 1 '시작페이지번호
                .PrintType = FarPoint.Win.Spread.PrintType.All
                .PageOrder = FarPoint.Win.Spread.PrintPageOrder.OverThenDown
                .BestFitCols = False
                .BestFitRows = False
                .PageStart = -1
                .PageEnd = -1
                .Preview = True
                .ShowBorder = False
                .ShowGrid = False
                .ShowColor = True
                .ShowShadows = True
                .ShowColumnHeader = FarPoint.Win.Spread.PrintHeader.Hide
                .ShowRowHeader = FarPoint.Win.Spread.PrintHeader.Hide
                .ShowColumnFooter = FarPoint.Win.Spread.PrintHeader.Inherit
                .ShowColumnFooterEachPage = True
                .ShowTitle = FarPoint.Win.Spread.PrintTitle.Hide
                .ShowSubtitle = FarPoint.Win.Spread.PrintTitle.Hide
                .ShowPrintDialog = False
                .UseMax = True
                .UseSmartPrint = True
                .Opacity = 255
                .PrintNotes = FarPoint.Win.Spread.PrintNotes.None
                .PrintShapes = True
                .RepeatColStart = -1
                .RepeatColEnd = -1
                ' RepeatRowStart 0, together with RepeatRowEnd from D_REPORT, repeats rows 0
                ' through that row at the top of each page.
                .RepeatRowStart = 0
                ' The width must fit on one page, while the height may run to 500 pages.
                .SmartPrintPagesTall = 500
                .SmartPrintPagesWide = 1
                .HeaderHeight = -1
                .FooterHeight = 10
                .PrintToPdf = False
                .PdfWriteMode = FarPoint.Win.Spread.PdfWriteMode.[New]
                .PdfWriteTo = FarPoint.Win.Spread.PdfWriteTo.[Default]


                ' Top and bottom margins, the last repeated row, orientation and centring come
                ' from D_REPORT, read after the SEARCH_REPORT lookup above.
                .Margin.Top = D_REPORT.MARGIN_TOP
                .Margin.Bottom = D_REPORT.MARGIN_BOTTON
                .RepeatRowEnd = D_REPORT.REPEATROWEND

                .Orientation = D_REPORT.ORIENTATION
                .Centering = D_REPORT.CENTERING
                ' /r right-aligns, /fz"8" sets 8-point text, and /p and /pc insert the page number
                ' and page count, e.g. "Page 2 of 5".
                .Footer = "/r /fz""8"" Page /p of /pc"
                ' This later assignment replaces the False set above, so the print dialog is shown
                ' along with the preview.
                .ShowPrintDialog = True

            End With

            ' Assigning pi to the sheet is what makes PrintSheet use these settings.
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi

        Catch ex As Exception
            MsgLogBox(ex)

        End Try

    End Sub

End Class
