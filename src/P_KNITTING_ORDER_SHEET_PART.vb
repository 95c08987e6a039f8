' Loads a spreadsheet report template from the application folder, fills it with one knitting
' order read from a stored procedure, and prints it. At load, a caret-delimited parameter string
' is split into Param_Arr, whose first six entries feed every procedure call. DATA_SEARCH01 writes
' the header block from the first record of the first result table and then calls DATA_SEARCH02
' with a start row below that block. DATA_SEARCH02 re-runs the procedure, writes one row per
' record of the second table with subtotal rows, a grand total and a remarks block, and then
' merges cells. Fields carry state between these steps: STR_REMK, xSTNO and XPART_NAME from the
' header pass, and DROWS(0) for the number of rows to remove before the next refill.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Public Class P_KNITTING_ORDER_SHEET_PART
    ''' <summary>
    ''' Record count of the table just read, plus one. When it exceeds 10000, PRG_SET prepares the
    ''' prg progress display.
    ''' </summary>
    Dim Dsu01 As Integer
    ''' <summary>
    ''' Shared print settings. form_print_setting_VS1 fills them and assigns them to the active
    ''' sheet before tlbMain_Click prints.
    ''' </summary>
    Dim pi As FarPoint.Win.Spread.PrintInfo = New FarPoint.Win.Spread.PrintInfo
    ''' <summary>
    ''' Serves two roles: the template file name (with ".xml" added) in FORM_INIT, and the
    ''' REPORT_NAME key in the report query used when printing.
    ''' </summary>
    Dim xREPORT_NAME As String = ""   '레포트용지정의
    ''' <summary>
    ''' Template row used by FORM_INIT. Row 17 loses only its data, while rows 18 onward lose both
    ''' data and formatting.
    ''' </summary>
    Dim pROW As Object = 17
    ''' <summary>
    ''' Height applied to every row written by the two search methods.
    ''' </summary>
    Dim rHEIGHT As Object = 16
    Dim DATSRC01_DATCNT1 As Integer
    Dim DATSRC01_DATCNT2 As Integer
    Dim GAP_NOMALETC(10) As Double
    ''' <summary>
    ''' Only element 0 is used. It holds the number of rows DATA_SEARCH02 added past its start row,
    ''' so the next run can remove them first.
    ''' </summary>
    Dim DROWS(10) As Integer
    ''' <summary>
    ''' Element 0 is set to 1 after each search, whether or not data came back.
    ''' </summary>
    Dim H_FLAG(9) As Integer
    ''' <summary>
    ''' Remarks text taken from the header record, with a trailing space. DATA_SEARCH02 shows it in
    ''' the merged remarks block.
    ''' </summary>
    Dim STR_REMK As String = ""
    ''' <summary>
    ''' Filled once by Parameter during FORM_INIT. Entries 0 to 5 are passed to the procedure, and
    ''' entry 2 selects the label shown next to SUJU_GUBUN.
    ''' </summary>
    Dim Param_Arr As New List(Of String)()
    ''' <summary>
    ''' Holds a single empty entry. It is indexed by the combo's SelectedIndex whenever the combo
    ''' text is not the dash placeholder.
    ''' </summary>
    Dim codRGCD() As String = {""}
    Dim RGCD_VALUE(13) As Integer
    ''' <summary>
    ''' Style number from the header record. HEADER_SETTING uses it to look up the style when
    ''' building the title.
    ''' </summary>
    Dim xSTNO As String = ""
    ''' <summary>
    ''' Part name from the header record. HEADER_SETTING shows it in parentheses in the title.
    ''' </summary>
    Dim XPART_NAME As String = ""
    Private Sub P_KNITTING_ORDER_SHEET_PART_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Must be set before FORM_INIT, because the template path is built from this name.
        xREPORT_NAME = "F_KNITTING_ORDER_SHEET_PART"

        Me.Text = Me.Text & " [" & Me.Name & "]"
        Call FORM_INIT()

        DATA_INIT()
    End Sub
    Private Sub FORM_INIT()
        ' Sets the initial toolbar state through the shared TLS_SET helper, using two five-element
        ' flag arrays.
        Call TLS_SET(tlsMain, {True, True, True, True, True}, {False, False, False, False, True}, Nothing)

        Call grpCondHide(vS1)
        grpCond.Visible = False
        Dim sPath As String = ""
        Dim DataPg As Integer
        Dim DataArr() As String
        Dim i As Integer
        ' If the startup folder does not exist, the method returns here, and neither the template
        ' nor the parameters are loaded.
        If System.IO.Directory.Exists(Application.StartupPath & "\") = False Then
            Return
        End If
        sPath = Application.StartupPath & "\" & xREPORT_NAME

        If sPath = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Return
        Else
            sPath = sPath & ".xml"
            ' Clears one row at pROW keeping its formatting, then clears every row below it
            ' including formatting, then adds one extra row.
            OpenSpreadFile(sPath)
            vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
            vS1.ActiveSheet.RowCount = vS1.ActiveSheet.RowCount + 1
        End If


        ' Must run before any search, because both search methods index Param_Arr(0) through
        ' Param_Arr(5) directly.
        Call Parameter(M_L_VAR.Pub.RPARAMETER)

        DataPg = 0
        Dim strCodeList As String = ""
        vS1.Visible = True
        strCodeList = "---------------;"
        ' Because the list ends with ";", Split returns a trailing empty element, which the loop
        ' up to UBound minus 1 skips. For example, "---------------;" gives {"---------------",
        ' ""}, so only the placeholder is added.
        DataArr = Split(strCodeList, ";")
        Me.cboRGCD.cboText.Items.Clear()
        For i = 0 To UBound(DataArr) - 1
            Me.cboRGCD.cboText.Items.Add(DataArr(i))
        Next
        cboRGCD.cboText.SelectedIndex = 0

        ' If the template has a shape named rectangle1, SIGN.PNG from the startup folder is set as
        ' its background and stretched to fill the shape.
        If IsNothing(vS1.ActiveSheet.GetShape("rectangle1")) = False Then
            DirectCast(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage = New FarPoint.Win.Picture(Image.FromFile(IO.Path.Combine(Application.StartupPath, "SIGN.PNG")))
            DirectCast(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage.Style = FarPoint.Win.RenderStyle.Stretch
        End If

    End Sub

    ''' <summary>
    ''' Writes a running-total array into row j. Element 0 goes to column 13 and element 1 to column
    ''' 16, each formatted with two decimals, so 1234.5 becomes "1,234.50". setData takes the column
    ''' before the row.
    ''' </summary>
    Private Function STOT_DISPLAY01(ByVal j As Long, ByRef STOT As Object) As Boolean
        'QTY
        Call setData(vS1, 13, j, Format(STOT(0), "#,##0.00"), , False)
        '단가
        Call setData(vS1, 16, j, Format(STOT(1), "#,##0.00"), , False)
    End Function
    Private Sub DATA_INIT()

        Call HEADER_SETTING()


    End Sub

    ''' <summary>
    ''' A search runs only when the first sheet is active.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        If DATA_CHECK() = False Then
            Exit Sub
        End If
        Select Case vS1.ActiveSheetIndex
            Case 0
                Call DATA_SEARCH01()
        End Select
    End Sub

    Private Sub vS1_CellClick(sender As System.Object, e As FarPoint.Win.Spread.CellClickEventArgs)
        Dim i As Integer
        Dim j As Integer

        i = e.Row
        j = e.Column

        If sender.Equals(vS1) Then
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Right


            End Select
        End If
    End Sub


    Private Sub vS1_GotFocus(sender As Object, e As EventArgs)
        Dim i As Integer = vS1.ActiveSheet.ActiveRow.Index

        Call TLS_SET(tlsMain, Nothing, {False, False, True, False, True}, Nothing)
    End Sub

    Private Sub vS1_LostFocus(sender As Object, e As EventArgs)
        Call TLS_SET(tlsMain, Nothing, {False, False, False, False, True}, Nothing)
    End Sub

    ''' <summary>
    ''' When the user switches sheets, the top panel and condition group are cleared and the title
    ''' cell is rebuilt.
    ''' </summary>
    Private Sub vS1_ActiveSheetChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles vS1.ActiveSheetChanged
        Call CTR_CLEAR(pnlTop)
        Call CTR_CLEAR(grpCond)

        Call HEADER_SETTING(, 1, H_FLAG)

    End Sub
    Private Sub cboRGCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRGCD.cboTextSelectedIndexChanged
        ' Skips the search when characters 2 to 4 of the combo text are blank. For the dash
        ' placeholder they are "---", so the search still runs.
        If Trim(Mid(cboRGCD.cboText.Text, 2, 3)) = "" Then
            Exit Sub
        End If

        If DATA_CHECK() = False Then
            Exit Sub
        End If
        Call DATA_SEARCH01()
    End Sub

    ''' <summary>
    ''' Fills the header block and then delegates the detail rows to DATA_SEARCH02. It returns True
    ''' after a fill and False when no combo value is selected or the first table is empty; in the
    ''' empty case it also calls Application.Exit. Any exception is logged, and the application
    ''' exits as well.
    ''' </summary>
    Private Function DATA_SEARCH01() As Boolean
        Try
            Dim DAT01 As DataRow = Nothing
            Dim DAT02 As DataRow = Nothing
            Dim i As Integer = 0
            Dim j As Integer = 0

            'Spread Format
            Dim txt_col8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
            txt_col8.ShrinkToFit = True
            Dim DSU_IDX As Long = 0
            'TotalTitle

            Dim vGTOT(16) As Double
            Dim vSTOT(16) As Double
            Dim vTTOT(16) As Double
            ' First header row. The loop counter i starts here, so header values land in rows 4 to
            ' 11 of columns 2, 6 and 16.
            Dim lijg_flag As Integer = 4
            Dim vSDATE As String = ""
            Dim vPDATE As String = ""
            Dim vGUBUN_NAME As String = ""
            Dim RGCD As String = "0"
            STR_REMK = ""
            vS1.Enabled = False
            ProgressBar1.Visible = True
            PanelP11.Visible = True
            DSU_IDX = 0
            If cboRGCD.cboText.Text <> "---------------" Then
                RGCD = codRGCD(cboRGCD.cboText.SelectedIndex)
            Else
                RGCD = ""
            End If
            If cboRGCD.cboText.SelectedValue >= 0 Then
                ' The result is kept in the shared M_L_VAR.DS01. Table 0 feeds the header here,
                ' and table 1 feeds the detail rows in DATA_SEARCH02.
                M_L_VAR.DS01 = M_G_DB.PrcDS("JWDB_VIET.DBO.UPS_KINNIT_OS_YJ", M_L_VAR.cn, Param_Arr(0), Param_Arr(1), Param_Arr(2), Param_Arr(3), Param_Arr(4), Param_Arr(5))
            Else
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                '비주얼 초기화
                Call SPR_END(vS1)
                MsgBoxEx("대표공정을 선택해 주세요")
                Return False
            End If
            If M_L_VAR.DS01.Tables(0).Rows.Count = 0 Then
                H_FLAG(0) = 1
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                '비주얼 초기화
                Call SPR_END(vS1)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.")
                Call HEADER_SETTING()
                Application.Exit()
                Return False
            Else
                H_FLAG(0) = 1
                Dsu01 = M_L_VAR.DS01.Tables(0).Rows.Count + 1
                vS1.Enabled = True
                ' The grid is hidden and its layout suspended while cells are written. The last
                ' lines of the method resume and show it.
                vS1.Visible = False

                vS1.SuspendLayout()

                If Dsu01 > 10000 Then
                    Call PRG_SET(prg, Me, Dsu01)
                End If

                ProgressBar1.Maximum = M_L_VAR.DS01.Tables(0).Rows.Count + 1

                '고정시키기
                i = lijg_flag
                ' Parameter 2 chooses the label appended to SUJU_GUBUN: "1" and "2" each map to
                ' one label, and any other value maps to a combined label.
                If Param_Arr(2) = "1" Then
                    vGUBUN_NAME = "자체"
                ElseIf Param_Arr(2) = "2" Then
                    vGUBUN_NAME = "외주"
                Else
                    vGUBUN_NAME = "자체.외주"
                End If

                For Each DAT02 In M_L_VAR.DS01.Tables(0).Rows
                    'PROGRESS
                    Call PRG_VALUE(prg, i + 1)
                    ' Caps the progress value at the bar's Maximum, which is the record count plus
                    ' one.
                    If ProgressBar1.Maximum > i Then ProgressBar1.Value = i + 1
                    ' Only the first record writes header cells. Later records only set cell types
                    ' in the last column and advance i, so after the loop i equals 4 plus the
                    ' record count.
                    If i = lijg_flag Then
                        ' Row 0, column 0 gets barFILENO wrapped in asterisks, as shrink-to-fit
                        ' text aligned left.
                        Call setData(vS1, 0, 0, "*" + DAT02("barFILENO") + "*", , False)
                        vS1.ActiveSheet.Cells(0, 0).CellType = txt_col8
                        vS1.ActiveSheet.Cells(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                        Call setData(vS1, 0, 2, "O/S NO : " & DAT02("PO_NO"), , False)
                        Call setData(vS1, 3, 2, "STYLE NO : " & DAT02("STYLE_NO"), , False)
                        Call setData(vS1, 9, 2, "Order No : " & DAT02("ORDER_NO"), , False)
                        ' Saved for HEADER_SETTING, which is called at the end of DATA_SEARCH02.
                        xSTNO = DAT02("STYLE_NO")
                        Call setData(vS1, 2, i, DAT02("CUST_NAME"), , False)
                        Call setData(vS1, 2, i + 1, DAT02("BONBU"), , False)
                        Call setData(vS1, 2, i + 2, DAT02("VENDOR"), , False)
                        Call setData(vS1, 2, i + 3, DAT02("BUSEO"), , False)
                        Call setData(vS1, 2, i + 4, DAT02("TEAM_EMP"), , False)
                        Call setData(vS1, 2, i + 5, DAT02("PART_NAME"), , False)
                        XPART_NAME = DAT02("PART_NAME")


                        Call setData(vS1, 6, i, DAT02("BUY_NAME"), , False)
                        Call setData(vS1, 6, i + 1, DAT02("SMP_ODNO"), , False)
                        Call setData(vS1, 6, i + 2, DAT02("SNAME"), , False)
                        Call setData(vS1, 6, i + 3, DAT02("CHUL_CUST_NAME"), , False)
                        Call setData(vS1, 6, i + 4, DAT02("DELI_DATE"), , False)
                        Call setData(vS1, 6, i + 5, DAT02("WS_NAME"), , False)

                        Call setData(vS1, 16, i, DAT02("SUJU_GUBUN") & " - " & vGUBUN_NAME, , False)
                        Call setData(vS1, 16, i + 1, DAT02("WORK_EMP"), , False)
                        Call setData(vS1, 16, i + 2, DAT02("MANAGE_EMP"), , False)
                        Call setData(vS1, 16, i + 3, DAT02("WORK_GUBUN"), , False)
                        Call setData(vS1, 16, i + 4, DAT02("STAT_DATE"), , False)
                        Call setData(vS1, 16, i + 5, DAT02("CMT"), , False)

                        Call setData(vS1, 2, i + 6, DAT02("TOTAL_WORKING"), , False)
                        vS1.ActiveSheet.Cells(i + 6, 2).CellType = txt_col8
                        Call setData(vS1, 2, i + 7, DAT02("WORKING"), , False)
                        ' Only the first record's REMK is collected, because this line sits inside
                        ' the first-record branch.
                        STR_REMK = STR_REMK + (DAT02("REMK") + " ")
                    End If
                    ' For every record, the last-column cells four and five rows below the counter
                    ' are set to shrink-to-fit text.
                    vS1.ActiveSheet.Cells(i + 4, vS1.ActiveSheet.ColumnCount - 1).CellType = txt_col8
                    vS1.ActiveSheet.Cells(i + 5, vS1.ActiveSheet.ColumnCount - 1).CellType = txt_col8
                    i = i + 1
                Next

                ' Rows 4 through i receive the standard height. The bound includes i, one row past
                ' the last record.
                For j = lijg_flag To i
                    vS1.ActiveSheet.SetRowHeight(j, rHEIGHT)
                Next
                ' Details start ten rows below the counter. With 1 header record, i is 5, so
                ' detail rows start at row 15.
                DATA_SEARCH02(i + 7 + 3)

                vS1.ResumeLayout(True)
                vS1.Enabled = True
                vS1.Visible = True

                Call SPR_END(vS1)
                Return True
            End If


        Catch ex As Exception
            MsgLogBox(ex)
            Application.Exit()
        End Try
    End Function

    ''' <summary>
    ''' Writes detail rows starting at STARTROW, which is the template row copied for every new
    ''' line. Consecutive records with the same WORK form a group closed by a subtotal row, followed
    ''' by a grand total and a remarks block. Before filling, rows left from the previous run are
    ''' removed using DROWS(0). It returns False when no combo value is selected or the detail table
    ''' is empty.
    ''' </summary>
    Private Function DATA_SEARCH02(ByVal STARTROW As Integer) As Boolean
        Try
            Dim DAT01 As DataRow = Nothing
            Dim DAT02 As DataRow = Nothing
            Dim ROW_CNT As Integer = 0
            Dim S_CNT As Integer = 0
            Dim T_CNT As Integer = 0
            Dim m As Integer = 0
            Dim n As Integer = 0
            Dim j As Integer = 0
            Dim k As Integer

            'Spread Format
            Dim txt_col8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
            txt_col8.ShrinkToFit = True
            Dim DSU_IDX As Long = 0
            'TotalTitle

            Dim vGTOT(16) As Double
            Dim vSTOT(16) As Double
            Dim vTTOT(16) As Double
            Dim vSDATE As String = ""
            Dim vPDATE As String = ""
            Dim vLDATE As String = ""
            Dim vGUBUN_NAME As String = ""
            Dim RGCD As String = "0"


            S_CNT = STARTROW
            T_CNT = 0
            n = STARTROW
            j = 0
            Dim vSUMFLAG As String = ""
            vS1.Enabled = False
            ProgressBar1.Visible = True
            PanelP11.Visible = True
            DSU_IDX = 0
            If cboRGCD.cboText.Text <> "---------------" Then
                RGCD = codRGCD(cboRGCD.cboText.SelectedIndex)
            Else
                RGCD = ""
            End If
            If cboRGCD.cboText.SelectedValue >= 0 Then
                ' Runs the same procedure with the same parameters again, replacing the shared
                ' dataset, and reads table 1.
                M_L_VAR.DS01 = M_G_DB.PrcDS("JWDB_VIET.DBO.UPS_KINNIT_OS_YJ", M_L_VAR.cn, Param_Arr(0), Param_Arr(1), Param_Arr(2), Param_Arr(3), Param_Arr(4), Param_Arr(5))
            Else
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                '비주얼 초기화
                Call SPR_END(vS1)
                MsgBoxEx("대표공정을 선택해 주세요")
                Return False
            End If

            ' Column 0 merges any equal adjacent cells. Columns 1 to 3 use Restricted, so they
            ' merge only where the column to their left is also merged.
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, FarPoint.Win.Spread.Model.MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(2, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(3, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            ' Removes the rows added by the previous run, keeping the template row. For example,
            ' DROWS(0) of 8 removes 7 rows after STARTROW.
            If DROWS(0) <> 0 AndAlso DROWS(0) <> Nothing Then
                vS1.Sheets(0).RemoveRows(STARTROW + 1, DROWS(0) - 1)
            End If
            vS1.ActiveSheet.ClearRange(STARTROW + 11, 0, 4, vS1.ActiveSheet.ColumnCount, True)
            vS1.ActiveSheet.ClearRange(STARTROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            ' With no detail records, the remarks are still shown in a 5-row block spanning all
            ' columns below STARTROW, then the header is redrawn.
            If M_L_VAR.DS01.Tables(1).Rows.Count = 0 Then
                H_FLAG(0) = 1
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                '비주얼 초기화
                Call SPR_END(vS1)
                If STR_REMK <> "" Then
                    m = STARTROW
                    vS1.ActiveSheet.AddSpanCell(m + 1, 0, 5, vS1.ActiveSheet.ColumnCount)
                    Call setData(vS1, 0, m + 1, "비  고    " & vbCrLf & STR_REMK, , False)
                End If

                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.")
                Call HEADER_SETTING()
                Return False
            Else
                H_FLAG(0) = 1
                Dsu01 = M_L_VAR.DS01.Tables(1).Rows.Count + 1
                vS1.Enabled = True
                vS1.Visible = False

                vS1.SuspendLayout()

                If Dsu01 > 10000 Then
                    Call PRG_SET(prg, Me, Dsu01)
                End If

                ProgressBar1.Maximum = M_L_VAR.DS01.Tables(1).Rows.Count + 1
                m = STARTROW
                For Each DAT01 In M_L_VAR.DS01.Tables(1).Rows
                    'PROGRESS
                    Call PRG_VALUE(prg, m + 1)
                    If ProgressBar1.Maximum > m Then ProgressBar1.Value = m + 1
                    ' Closes the previous group when WORK changes. vSDATE holds the previous
                    ' record's WORK, and the m > STARTROW test keeps the first record from closing
                    ' an empty group. Records with the same WORK must arrive next to each other to
                    ' share one subtotal.
                    If m > STARTROW And vSDATE <> DAT01("WORK") Then
                        vS1.ActiveSheet.AddRows(m, 1)
                        ' Copies data and formatting from the template row, then clears only the
                        ' data, so each new row keeps the template's look.
                        vS1.ActiveSheet.CopyRange(STARTROW, 0, m, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                        vS1.ActiveSheet.ClearRange(m, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(m, 1, m, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT4
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(m, 1, m, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                        vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(m, 1, 1, 6)
                        Call STOT_DISPLAY01(m, vSTOT)
                        Call setData(vS1, 0, m, "편직", , False)
                        Call setData(vS1, 1, m, "소 계", , False)

                        ' Every 40 rows, when m minus 3 is a multiple of 40 (rows 43, 83, ...),
                        ' the column 0 text of rows n to m gets a trailing space in even bands.
                        ' Because column 0 merges equal text, alternating "편직 " and "편직" splits
                        ' that merge, and the Restricted merges, at each 40-row boundary.
                        If m > 4 And (m - 4 + 1) Mod 40 = 0 Then
                            vSUMFLAG = ""
                            If j Mod 2 = 0 Then
                                vSUMFLAG = " "
                                For k = n To m Step 1
                                    Call setData(vS1, 0, k, getData(vS1, 0, k) & vSUMFLAG, , False)
                                Next
                            Else
                                For k = n To m Step 1
                                    Call setData(vS1, 0, k, getData(vS1, 0, k), , False)
                                Next
                            End If
                            n = m + 1
                            j = j + 1
                        End If
                        m = m + 1
                        ' ReDim without Preserve zeroes the subtotal array, so the next group
                        ' starts from zero.
                        ReDim vSTOT(10)
                    End If

                    ' The first record reuses the template row itself. Each later record inserts a
                    ' fresh row at m.
                    If m > STARTROW Then
                        vS1.ActiveSheet.AddRows(m, 1)
                    End If
                    vS1.ActiveSheet.CopyRange(STARTROW, 0, m, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.ClearRange(m, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                    Call setData(vS1, 0, m, "편직", , False)
                    Call setData(vS1, 1, m, DAT01("WS_NAME"), , False)
                    Call setData(vS1, 3, m, DAT01("COMBO"), , False)
                    Call setData(vS1, 5, m, DAT01("GUBUN_NAME"), , False)
                    Call setData(vS1, 7, m, DAT01("WIDTH"), , False)
                    ' Zero values are left blank instead of being written as 0.
                    If DAT01("BW_YDWEIGHT") <> 0 Then
                        Call setData(vS1, 8, m, DAT01("BW_YDWEIGHT"), , False)
                    End If
                    If DAT01("AW_YDWEIGHT") <> 0 Then
                        Call setData(vS1, 9, m, DAT01("AW_YDWEIGHT"), , False)
                    End If
                    If DAT01("BW_WEIGHT") <> 0 Then
                        Call setData(vS1, 10, m, DAT01("BW_WEIGHT"), , False)
                    End If
                    If DAT01("AW_WEIGHT") <> 0 Then
                        Call setData(vS1, 11, m, DAT01("AW_WEIGHT"), , False)
                    End If
                    If DAT01("CHIM_CNT") <> 0 Then
                        Call setData(vS1, 12, m, DAT01("CHIM_CNT"), , False)
                    End If
                    If DAT01("ORDER_QTY") <> 0 Then
                        Call setData(vS1, 13, m, DAT01("ORDER_QTY"), , False)
                    End If
                    If DAT01("UNIT_PRICE") <> 0 Then
                        Call setData(vS1, 14, m, DAT01("UNIT_PRICE"), , False)
                    End If
                    If DAT01("LOSS_RATIO") <> 0 Then
                        Call setData(vS1, 15, m, DAT01("LOSS_RATIO"), , False)
                    End If
                    If DAT01("AMT") <> 0 Then
                        Call setData(vS1, 16, m, DAT01("AMT"), , False)
                    End If
                    Call setData(vS1, 17, m, DAT01("DELI_DATE"), , False)
                    Call setData(vS1, 18, m, DAT01("PROD_NAME"), , False)

                    ' Quantity and amount are added to both the group subtotal and the grand
                    ' total. STOT_DISPLAY01 shows element 0 in column 13 and element 1 in column
                    ' 16.
                    vSTOT(0) += DAT01("ORDER_QTY")
                    vSTOT(1) += DAT01("AMT")
                    vTTOT(0) += DAT01("ORDER_QTY")
                    vTTOT(1) += DAT01("AMT")
                    vSDATE = DAT01("WORK")
                    If m > 4 And (m - 4 + 1) Mod 40 = 0 Then
                        vSUMFLAG = ""
                        If j Mod 2 = 0 Then
                            vSUMFLAG = " "
                            For k = n To m Step 1
                                Call setData(vS1, 0, k, getData(vS1, 0, k) & vSUMFLAG, , False)
                            Next
                        Else
                            For k = n To m Step 1
                                Call setData(vS1, 0, k, getData(vS1, 0, k), , False)
                            Next
                        End If
                        n = m + 1
                        j = j + 1
                    End If
                    m = m + 1
                Next
                ' The last group has no following record to close it, so its subtotal row is
                ' always added here.
                vS1.ActiveSheet.AddRows(m, 1)
                vS1.ActiveSheet.CopyRange(STARTROW, 0, m, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                vS1.ActiveSheet.ClearRange(m, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(m, 1, m, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT4
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(m, 1, m, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(m, 1, 1, 6)
                Call STOT_DISPLAY01(m, vSTOT)
                Call setData(vS1, 0, m, "편직", , False)
                Call setData(vS1, 1, m, "소계", , False)

                If m > 4 And (m - 4 + 1) Mod 40 = 0 Then
                    vSUMFLAG = ""
                    If j Mod 2 = 0 Then
                        vSUMFLAG = " "
                        For k = n To m Step 1
                            Call setData(vS1, 0, k, getData(vS1, 0, k) & vSUMFLAG, , False)
                        Next
                    Else
                        For k = n To m Step 1
                            Call setData(vS1, 0, k, getData(vS1, 0, k), , False)
                        Next
                    End If
                    n = m + 1
                    j = j + 1
                End If


                ' Adds the grand total row with column 0 spanning 7 columns. Its row index is kept
                ' in T_CNT as the end bound for the merge pass.
                m = m + 1
                ReDim vSTOT(10)
                vS1.ActiveSheet.AddRows(m, 1)
                vS1.ActiveSheet.CopyRange(STARTROW, 0, m, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                vS1.ActiveSheet.ClearRange(m, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(m, 0, m, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT3
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(m, 0, m, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(m, 0, 1, 7)
                Call STOT_DISPLAY01(m, vTTOT)
                Call setData(vS1, 0, m, "편직", , False)
                Call setData(vS1, 0, m, "전체 합계", , False)
                T_CNT = m
                ' Applies the same 40-row band check to the grand total row.
                If m > 4 And (m - 4 + 1) Mod 40 = 0 Then
                    vSUMFLAG = ""
                    If j Mod 2 = 0 Then
                        vSUMFLAG = " "
                        For k = n To m Step 1
                            Call setData(vS1, 0, k, getData(vS1, 0, k) & vSUMFLAG, , False)
                        Next
                    Else
                        For k = n To m Step 1
                            Call setData(vS1, 0, k, getData(vS1, 0, k), , False)
                        Next
                    End If
                    n = m + 1
                    j = j + 1
                End If

                m = m + 1
                ReDim vTTOT(10)
                'DESCRIPTION
                vS1.ActiveSheet.AddSpanCell(m, 0, 5, vS1.ActiveSheet.ColumnCount)
                Call setData(vS1, 0, m, "비  고    " & vbCrLf & STR_REMK, , False)
                For ROW_CNT = STARTROW To m
                    vS1.ActiveSheet.SetRowHeight(ROW_CNT, rHEIGHT)
                Next
                ' Records how many rows this run added. For example, STARTROW 15 and m 24 store 9,
                ' which the next run uses to remove 8 rows.
                DROWS(0) = m - STARTROW

                ' Merges columns 1 and 2 over runs of rows whose trimmed column 0 plus column 1
                ' text matches, up to the row before the grand total. Trimming means the band
                ' space does not change the key. At a 40-row boundary, the current run is closed
                ' including that row, and a new run starts on the next row.
                For ROW_CNT = STARTROW To T_CNT - 1
                    If ROW_CNT <> STARTROW Then
                        If vPDATE <> Trim(getData(vS1, 0, ROW_CNT).ToString) + Trim(getData(vS1, 1, ROW_CNT).ToString) Then
                            If (ROW_CNT - S_CNT) <> 0 Then
                                ' For example, with WS_NAME values A, A, B starting at row 15,
                                ' reaching row 17 spans rows 15 and 16 over two columns, and a new
                                ' run starts at 17.
                                vS1.ActiveSheet.AddSpanCell(S_CNT, 1, (ROW_CNT - S_CNT), 2)
                            End If
                            S_CNT = ROW_CNT
                        Else
                            If (ROW_CNT > 4 And (ROW_CNT - 4 + 1) Mod 40 = 0) Then
                                If (ROW_CNT - S_CNT) <> 0 Then
                                    vS1.ActiveSheet.AddSpanCell(S_CNT, 1, (ROW_CNT - S_CNT + 1), 2)
                                End If
                                S_CNT = ROW_CNT + 1
                            End If
                        End If
                    End If
                    vPDATE = Trim(getData(vS1, 0, ROW_CNT).ToString) + Trim(getData(vS1, 1, ROW_CNT).ToString)
                Next


                vS1.ResumeLayout(True)
                ' Rebuilds the title using the style number and part name saved by DATA_SEARCH01.
                Call HEADER_SETTING()
                vS1.Enabled = True
                vS1.Visible = True

                Call SPR_END(vS1)
                Return True
            End If


        Catch ex As Exception
            MsgLogBox(ex)
            Application.Exit()
        End Try
    End Function

    ''' <summary>
    ''' Writes the title into row 0, column 3. The style's PSEL value, looked up by xSTNO, picks the
    ''' prefix: "본작업" gives "BULK", "샘플" gives "SAMPLE", and anything else gives none. For example,
    ''' part BODY with "샘플" gives "SAMPLE KNITTING ORDER SHEET(BODY)". The title is bold,
    ''' underlined, centered and aligned to the bottom.
    ''' </summary>
    Private Sub HEADER_SETTING(Optional ByVal xTITLE As String = "", _
                               Optional ByVal FLAG As Integer = 0, _
                               Optional ByVal H_FLAG() As Integer = Nothing _
                              )
        'Spread Format
        Dim txt_col2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        txt_col2.ShrinkToFit = True
        Dim TITLE_STRING As String = ""

        T_STYLE.SEARCH_STNO_ALL(xSTNO, "편직")
        '.xlCenter
        setData(vS1, 3, 0, IIf(T_STYLE.D_STYLE.PSEL = "본작업", "BULK", IIf(T_STYLE.D_STYLE.PSEL = "샘플", "SAMPLE", "")) + " KNITTING" + " ORDER SHEET" + "(" + XPART_NAME + ")", , False)
        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 3, 0, 3).CellType = txt_col2
        With vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 3, 0, 3)
            .HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            .VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
            .Font = New Font("굴림", 17, FontStyle.Bold Or FontStyle.Underline)
        End With


    End Sub

    ''' <summary>
    ''' Always returns True, so both search triggers proceed.
    ''' </summary>
    Private Function DATA_CHECK() As Boolean
        Try
            DATA_CHECK = True
        Catch ex As Exception
            MsgLogBox(ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Splits on "^" and appends each piece to the shared Param_Arr, returning that list.
    ''' "A^B^C^D^E^F" adds six entries, and a second call would append after them.
    ''' </summary>
    Private Function Parameter(ByVal tmpStr As String) As List(Of String)
        '파라미터을 ^으로 구분하여 배열로 변환
        Dim ptmp() As String = Split(tmpStr, "^")
        For i As Integer = 0 To UBound(ptmp)
            Param_Arr.Add(ptmp(i))
        Next
        '파라미터 배열 전달
        Return Param_Arr
    End Function


    ''' <summary>
    ''' Only the fifth button acts: it applies the print settings and then prints the active sheet.
    ''' The branches for the first three buttons are empty.
    ''' </summary>
    Public Overrides Sub tlbMain_Click(ByVal btn As System.Windows.Forms.ToolStripSplitButton)
        Dim i As Integer = vS1.ActiveSheet.ActiveRow.Index

        '탭의 현재 인덱스값에 따른 TLBMAIN 버튼 클릭 이벤트 발생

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

        If btn.Equals(tsbMain5) Then

            Call form_print_setting_VS1()
            vS1.PrintSheet(vS1.ActiveSheetIndex)

        End If
    End Sub

    Public Overrides Sub cmsMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Loads the template file into the grid. A failure is shown only as a message, and FORM_INIT
    ''' goes on to clear rows either way.
    ''' </summary>
    Private Sub OpenSpreadFile(ByVal filename As String)
        Dim pFile As String = filename

        Try
            Dim bln As Boolean = vS1.Open(pFile)
        Catch ex As Exception
            MsgBoxEx(ex.Message).ToString()
        End Try
    End Sub

    Private Sub form_print_setting_VS1()
        Try
            ' Looks up the report row named by xREPORT_NAME. If it is not found, the method
            ' returns and the sheet prints with whatever PrintInfo it already had.
            If T_REPORT.SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") = False Then Exit Sub

            '-- //////////////////////////////////////
            '-- PAGESETUP 1 : REPORT DB INFOMATION
            '-- //////////////////////////////////////

            Dim pRules As New FarPoint.Win.Spread.SmartPrintRulesCollection()
            ' Smart printing applies these rules in order: scale down from 1.0 to 0.1 in 0.01
            ' steps, best-fit the columns, then switch to landscape, aiming at one page wide.
            pRules.Add(New FarPoint.Win.Spread.ScaleRule(FarPoint.Win.Spread.ResetOption.None, 1.0F, 0.1F, 0.01F))
            pRules.Add(New FarPoint.Win.Spread.BestFitColumnRule(FarPoint.Win.Spread.ResetOption.None))
            pRules.Add(New FarPoint.Win.Spread.LandscapeRule(FarPoint.Win.Spread.ResetOption.None))

            '--/ APPLY PRINT TO smartPrints 
            pi.SmartPrintRules = pRules

            With pi
                .ZoomFactor = 1 '1배 ; 화면에 표시된 사이즈로 인쇄
                .FirstPageNumber = 1
                .PrintType = PrintType.CellRange
                .PageOrder = PrintPageOrder.OverThenDown
                .BestFitCols = False
                .BestFitRows = False
                .PageStart = -1
                .PageEnd = -1
                .Preview = False
                .ShowBorder = False     '경계선 숨김
                .ShowGrid = False       '그리드 숨김
                .ShowColor = True       '색상
                .ShowShadows = True       '그림자
                .ShowColumnHeader = FarPoint.Win.Spread.PrintHeader.Show
                .ShowRowHeader = FarPoint.Win.Spread.PrintHeader.Show
                .ShowColumnFooter = FarPoint.Win.Spread.PrintHeader.Hide
                .ShowColumnFooterEachPage = True   '페이지마다 푸터 표시
                .ShowTitle = FarPoint.Win.Spread.PrintTitle.Hide
                .ShowSubtitle = FarPoint.Win.Spread.PrintTitle.Hide
                .ShowPrintDialog = False
                .UseMax = True         '최대로늘임
                .UseSmartPrint = True
                .Opacity = 255
                .PrintNotes = FarPoint.Win.Spread.PrintNotes.None
                .PrintShapes = True
                .RepeatColStart = -1
                .RepeatColEnd = -1
                ' Rows 0 to 3 (with RepeatRowEnd set below) are repeated at the top of every
                ' printed page.
                .RepeatRowStart = 0
                .SmartPrintPagesTall = 100
                .SmartPrintPagesWide = 1
                .HeaderHeight = -1
                .FooterHeight = -1
                .PrintToPdf = False 'PDF 파일로 출력하기
                .PdfWriteMode = PdfWriteMode.[New]
                .PdfWriteTo = PdfWriteTo.File
                ' Top and bottom margins come from the report row found above. Left and right
                ' margins are fixed at 15 further down.
                .Margin.Top = T_REPORT.D_REPORT.MARGIN_TOP
                .Margin.Bottom = T_REPORT.D_REPORT.MARGIN_BOTTON
                '/PAGE 높이 조정
                .RepeatRowEnd = 3
                .Orientation = PrintOrientation.Landscape '페이지방향설정

                .Images = {Image.FromFile(IO.Path.Combine(Application.StartupPath, "logo.jpg"))}
                ' The footer shows image 0 of Images, which is logo.jpg from the startup folder,
                ' aligned right.
                .Footer = "/r /g""0"" "
                .Centering = CType(T_REPORT.D_REPORT.CENTERING, FarPoint.Win.Spread.Centering)
                .Margin.Right = 15
                .Margin.Left = 15
                ' This later assignment overrides the earlier False, so the print dialog is shown.
                .ShowPrintDialog = True
            End With
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi
        Catch ex As Exception
            MsgLogBox(ex)
        End Try
    End Sub
End Class
