''' <summary>
''' Loads a report layout into the vS1 spreadsheet, fills it with a knitting and dyeing
''' plan-versus-actual schedule returned by a stored procedure, and prints the active sheet on
''' demand. On load, the caret-separated parameter string is split into Param_Arr, the layout file
''' is opened and its template rows cleared, the header cells are written, and the search runs at
''' once. DATA_SEARCH01 grows the sheet one row per record by copying the formatting of template row
''' pROW. Header cells read the start date, end date and reporter from Param_Arr indexes 0 to 2.
''' Printing applies page settings read from a report-settings lookup keyed by xREPORT_NAME.
''' </summary>
Public Class P_RPT_KNIT_AFTER_PRCCD_PREPARE_SCHEDULE_MANAGEMENT

    ''' <summary>
    ''' Record count plus one; only when above 10000 is PRG_SET called for the progress display.
    ''' </summary>
    Private Dsu01 As Integer
    ''' <summary>
    ''' Print settings built by form_print_setting_VS1 and assigned to the active sheet just before
    ''' printing.
    ''' </summary>
    Private pi As New FarPoint.Win.Spread.PrintInfo
    ''' <summary>
    ''' Base name shared by the layout file (name plus ".xml" in the startup folder) and the
    ''' REPORT_NAME filter of the report-settings lookup.
    ''' </summary>
    Private xREPORT_NAME As String = ""
    ''' <summary>
    ''' First data row; rows above it hold the header, and row 17 itself is the template whose
    ''' formatting is copied to every added row.
    ''' </summary>
    Dim pROW = 17
    Dim xSUB_GUBUN = ""
    Private REPORT_GUBN As String = ""
    Private xGNAME As String
    ''' <summary>
    ''' Height applied to every inserted and filled data row.
    ''' </summary>
    Dim RHEIGHT = 10
    ''' <summary>
    ''' Stored procedure called with the start and end dates from Param_Arr(0) and Param_Arr(1).
    ''' </summary>
    Dim XPROCEDURE As String

    Private Sub P_RPT_KNIT_AFTER_PRCCD_PREPARE_SCHEDULE_MANAGEMENT_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim i As Integer = 0

        ' Must run before FORM_INIT and DATA_INIT, because LEFT_HEADER_SET and DATA_SEARCH01 read
        ' Param_Arr.
        Parameter(Pub.RPARAMETER)

        XPROCEDURE = "[FJFQ0304_KNIT_WORK]"

        xREPORT_NAME = "F_RPT_KNIT_AFTER_PRCCD_PREPARE_SCHEDULE_MANAGEMENT"
        Me.Text = Me.Text & " [" & Me.Name & "]"

        ' The layout must be opened before DATA_INIT writes header cells, or those cells would be
        ' overwritten by the loaded file.
        FORM_INIT()
        DATA_INIT()
        DATA_SEARCH01()

    End Sub

    Private Sub FORM_INIT()

        TLS_SET(tlsMain, {True, True, True, True, True}, {False, False, False, False, True})

        grpCondHide(vS1)

        grpCond.Visible = False
        Dim REPORT_FILE As String = ""
        ' When the startup folder is missing, no layout is opened and the sheet keeps its designer
        ' contents.
        If System.IO.Directory.Exists(Application.StartupPath & "\") = False Then
        Else
            REPORT_FILE = Application.StartupPath & "\" & xREPORT_NAME

            If REPORT_FILE = "" Then
                MsgBox("레포트가 없습니다.  확인 바랍니다.")

            Else
                REPORT_FILE = REPORT_FILE & ".xml"

                OpenSpreadFile(REPORT_FILE)

                ' The final True clears only data, so the template row keeps its formatting; the
                ' next call clears data and formatting from the rows below it.
                vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)

                ' If the layout has a shape named rectangle1, SIGN.PNG from the startup folder is
                ' stretched over it.
                If Not IsNothing(vS1.ActiveSheet.GetShape("rectangle1")) Then
                    CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage = _
                    New FarPoint.Win.Picture(Image.FromFile(IO.Path.Combine(Application.StartupPath, "SIGN.PNG")))
                    CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage.Style = _
                    FarPoint.Win.RenderStyle.Stretch


                End If

                vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 10, 0).Font = New Font("굴림", 4.5)

            End If

        End If
    End Sub

    Private Sub DATA_INIT()

        HEADER_SETTING("")

    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click


        ' Resetting RowCount to pROW + 1 drops the rows added by an earlier search, so only the
        ' template row remains to be copied.
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
        vS1.ActiveSheet.RowCount = pROW + 1
        If DATA_CHECK() = True Then
            DATA_SEARCH01()
        End If

        TLS_SET(tlsMain, Nothing, {False, False, False, False, True})

    End Sub

    Private Sub vS1_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs)
        Dim r As Integer = e.Row
        Dim c As Integer = e.Column

        ' Right clicks on vS1 reach an empty branch, so clicks have no effect.
        If sender.Equals(vS1) Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
            End If

        End If
    End Sub

    Private Sub vS1_GotFocus(sender As Object, e As EventArgs)
        Dim iROW As Integer = vS1.ActiveSheet.ActiveRow.Index
        ' Passes a state array whose third flag is True while the grid has focus; LostFocus passes
        ' it back as False.
        TLS_SET(tlsMain, Nothing, {False, False, True, False, True})

    End Sub

    Private Sub vS1_LostFocus(sender As Object, e As EventArgs)

        TLS_SET(tlsMain, Nothing, {False, False, False, False, True})

    End Sub

    Private Sub vS1_ActiveSheetChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vS1.ActiveSheetChanged
        ' VB converts the string "2" for the comparison, so the third sheet hides the YSNAME combo
        ' box and text box and every other sheet shows them.
        If vS1.ActiveSheetIndex = "2" Then
            Me.cboYSNAME.Visible = False
            Me.txtYSNAME.Visible = False
        Else
            Me.cboYSNAME.Visible = True
            Me.txtYSNAME.Visible = True
        End If

    End Sub

    Private Function DATA_SEARCH01() As Boolean

        Dim Code As String

        Try
            Dim tmp1 As DataRow = Nothing
            Dim row As Integer = 0

            vS1.SuspendLayout()
            Me.ProgressBar1.Visible = True
            Me.PanelP11.Visible = True

            Dim EndRow As Long = 1
            Dim CodeCount As Integer = 1
            Dim MidTotal As Integer = 0
            Dim TempRow As Integer = 0
            Dim StartRow As Integer = pROW
            Dim inN As Integer = 0
            Dim rowcomp As String = "0"
            Dim pleatcomp As String = "0"
            Dim partcomp As String = "0"
            Dim partname As String = ""
            Dim Partcode As String = ""

            ' Sheet numbering is one-based here: the first sheet gives 1.
            xSUB_GUBUN = vS1.ActiveSheetIndex + 1

            Dim tx_CellType As New FarPoint.Win.Spread.CellType.TextCellType
            tx_CellType.ShrinkToFit = True
            ' Shrink-to-fit is set on the template row so every copied row inherits it.
            vS1.ActiveSheet.Cells(pROW, 1, pROW, vS1.ActiveSheet.ColumnCount - 1).CellType = tx_CellType

            DS01 = PrcDS(XPROCEDURE, cn, New Object() {Param_Arr(0), Param_Arr(1)})

            ' With no rows, the header is redrawn and False returned without touching the grid
            ' further.
            If DS01.Tables(0).Rows.Count = 0 Then
                Me.ProgressBar1.Visible = False
                Me.PanelP11.Visible = False

                vS1.ResumeLayout(True)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.")
                HEADER_SETTING("")
                Return False
            Else
                Dsu01 = DS01.Tables(0).Rows.Count + 1
                If (Dsu01 > 10000) Then
                    PRG_SET(prg, Me, Dsu01)
                End If
                Me.ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1
            End If
            row = pROW
            TempRow = 0

            vS1.ActiveSheet.ClearRange(row, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 0, row, vS1.ActiveSheet.ColumnCount - 1).BackColor = Color.FromArgb(255, 255, 255)

            ' Column 0 merges adjacent cells with equal text; the space prefix added below keeps
            ' merges from crossing 60-row blocks.
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, FarPoint.Win.Spread.Model.MergePolicy.Always)

            row = pROW

            For Each tmp1 In DS01.Tables(0).Rows

                ' Code is the previous record's second column; CodeCount rises each time that
                ' value changes between consecutive records.
                If row > pROW And Code <> Trim(tmp1(TempRow + 1)) Then
                    CodeCount += 1
                End If

                ' The first record reuses the template row; each later record inserts a row,
                ' copies the template's formatting into it and clears the copied data.
                If row > pROW Then
                    vS1.ActiveSheet.AddRows(row, 1)

                    vS1.ActiveSheet.SetRowHeight(row, RHEIGHT)

                    vS1.ActiveSheet.CopyRange(pROW, 0, row, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.ClearRange(row, 0, 1, vS1.ActiveSheet.ColumnCount, True) '숫자열 클리어 범위 새로인식
                End If

                setData(vS1, 0, row, tmp1("JU"))
                setData(vS1, 1, row, tmp1("JOB_DATE"))
                ' Zero values are shown as "-" instead of 0; this rule holds for every plan, make
                ' and target column.
                setData(vS1, 2, row, IIf(tmp1("DYE_TGT") = 0, "-", tmp1("DYE_TGT")))
                setData(vS1, 3, row, IIf(tmp1("KNIT_TGT") = 0, "-", tmp1("KNIT_TGT")))
                setData(vS1, 4, row, IIf(tmp1("MIDAL_TGT") = 0, "-", tmp1("MIDAL_TGT")))
                setData(vS1, 5, row, IIf(tmp1("DAY_NEED") = 0, "-", tmp1("DAY_NEED")))

                setData(vS1, 6, row, IIf(tmp1("KNIT1_PLAN") = 0, "-", tmp1("KNIT1_PLAN")))
                setData(vS1, 7, row, IIf(tmp1("KNIT1_MAKE") = 0, "-", tmp1("KNIT1_MAKE")))

                ' The sign test reads column 8 by position while the text is read by the name
                ' KNIT1_MIDAL, so the procedure's column order must keep them the same field.
                ' Example: 3 shows "+3" in blue, -2 shows "-2" in red, 0 shows "-" in black.
                If CDec(tmp1(8)) > 0 Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 8, row, 8).ForeColor = Color.Blue
                    setData(vS1, 8, row, "+" & tmp1("KNIT1_MIDAL"))

                ElseIf CDec(tmp1(8) < 0) Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 8, row, 8).ForeColor = Color.Red
                    setData(vS1, 8, row, tmp1("KNIT1_MIDAL"))

                Else
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 8, row, 8).ForeColor = Color.Black
                    setData(vS1, 8, row, IIf(tmp1("KNIT1_MIDAL") = 0, "-", tmp1("KNIT1_MIDAL")))

                End If

                setData(vS1, 9, row, IIf(tmp1("KNIT2_PLAN") = 0, "-", tmp1("KNIT2_PLAN")))
                setData(vS1, 10, row, IIf(tmp1("KNIT2_MAKE") = 0, "-", tmp1("KNIT2_MAKE")))

                ' Same sign colouring for the KNIT2 difference, tested by position 11.
                If CDec(tmp1(11)) > 0 Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 11, row, 11).ForeColor = Color.Blue
                    setData(vS1, 11, row, "+" & tmp1("KNIT2_MIDAL"))

                ElseIf CDec(tmp1(11) < 0) Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 11, row, 11).ForeColor = Color.Red
                    setData(vS1, 11, row, tmp1("KNIT2_MIDAL"))

                Else
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 11, row, 11).ForeColor = Color.Black
                    setData(vS1, 11, row, IIf(tmp1("KNIT2_MIDAL") = 0, "-", tmp1("KNIT2_MIDAL")))

                End If

                setData(vS1, 12, row, IIf(tmp1("KNIT_PLAN") = 0, "-", tmp1("KNIT_PLAN")))
                setData(vS1, 13, row, IIf(tmp1("KNIT_MAKE") = 0, "-", tmp1("KNIT_MAKE")))

                ' Same sign colouring for the combined knit difference, tested by position 14.
                If CDec(tmp1(14)) > 0 Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 14, row, 14).ForeColor = Color.Blue
                    setData(vS1, 14, row, "+" & tmp1("KNIT_MIDAL"))

                ElseIf CDec(tmp1(14) < 0) Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 14, row, 14).ForeColor = Color.Red
                    setData(vS1, 14, row, tmp1("KNIT_MIDAL"))

                Else
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 14, row, 14).ForeColor = Color.Black
                    setData(vS1, 14, row, IIf(tmp1("KNIT_MIDAL") = 0, "-", tmp1("KNIT_MIDAL")))

                End If

                setData(vS1, 15, row, IIf(tmp1("DYE_PLAN") = 0, "-", tmp1("DYE_PLAN")))
                setData(vS1, 16, row, IIf(tmp1("DYE_MAKE") = 0, "-", tmp1("DYE_MAKE")))

                ' Same sign colouring for the dye difference, tested by position 17.
                If CDec(tmp1(17)) > 0 Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 17, row, 17).ForeColor = Color.Blue
                    setData(vS1, 17, row, "+" & tmp1("DYE_MIDAL"))

                ElseIf CDec(tmp1(17) < 0) Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 17, row, 17).ForeColor = Color.Red
                    setData(vS1, 17, row, tmp1("DYE_MIDAL"))

                Else
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 17, row, 17).ForeColor = Color.Black
                    setData(vS1, 17, row, IIf(tmp1("DYE_MIDAL") = 0, "-", tmp1("DYE_MIDAL")))

                End If

                ' Rows with JOB_DATE "주계" are shaded from column 1 onward, leaving the merged
                ' column 0 as it is; rows with JU "누계" are shaded across all columns and column 0
                ' is blanked.
                If Trim(tmp1("JOB_DATE")) = "주계" Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 1, row, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT7
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 1, row, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center

                ElseIf Trim(tmp1("JU")) = "누계" Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 0, row, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT9
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(row, 0, row, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    setData(vS1, 0, row, "")
                End If

                Code = Trim(tmp1(TempRow + 1))

                ' Closes a block every 60 rows. With pROW = 17 the first block ends at row 76,
                ' since 76 - 17 + 1 = 60. Even-numbered blocks get a leading space in column 0, so
                ' equal values in neighbouring blocks differ and the column merge breaks at the
                ' block edge.
                If row > pROW And ((row - pROW) + 1) Mod 60 = 0 Then
                    Dim sTEMP As String = ""
                    If inN Mod 2 = 0 Then
                        sTEMP = " "

                        For irowpop As Integer = StartRow To row
                            setData(vS1, 0, irowpop, sTEMP & getData(vS1, 0, irowpop))
                        Next irowpop
                    Else
                        For irowpop As Integer = StartRow To row
                            setData(vS1, 0, irowpop, getData(vS1, 0, irowpop))
                        Next irowpop

                    End If
                    ' The next block starts after the current row; inN alternates the prefix
                    ' between blocks.
                    StartRow = row + 1
                    inN += 1

                End If
                row += 1
            Next

            ' Applies the same alternation to the final, shorter block, which ends at the last
            ' filled row (row - 1 after the loop).
            If row > pROW Then

                Dim sTEMP As String = ""
                If inN Mod 2 = 0 Then
                    sTEMP = " "

                    For irowpop As Integer = StartRow To row - 1
                        setData(vS1, 0, irowpop, sTEMP & getData(vS1, 0, irowpop))
                    Next irowpop
                Else
                    For irowpop As Integer = StartRow To row - 1
                        setData(vS1, 0, irowpop, getData(vS1, 0, irowpop))
                    Next irowpop

                End If
                StartRow = row + 1
                inN += 1

            End If

            ' Reapplies the row height from pROW through the last row that holds data.
            For row = pROW To vS1.ActiveSheet.NonEmptyRowCount - 1
                vS1.ActiveSheet.SetRowHeight(row, RHEIGHT)
            Next

            ' The header is rewritten after filling, so the title and left header cells always
            ' reflect the current parameters.
            Call HEADER_SETTING()

            Me.ProgressBar1.Visible = False
            Me.PanelP11.Visible = False
            vS1.ResumeLayout(True)
            SPR_END(vS1)

            Return True
        Catch ex As Exception
            Me.ProgressBar1.Visible = False
            Me.PanelP11.Visible = False
            vS1.ResumeLayout(True)
            MsgLogBox(ex)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Writes the bold, underlined title into row 9, column 4, after LEFT_HEADER_SET has filled the
    ''' left header cells.
    ''' </summary>
    Private Sub HEADER_SETTING(Optional ByVal xTITLE As String = "")

        Dim c_Sheet As FarPoint.Win.Spread.Cell

        Call LEFT_HEADER_SET()

        Dim CC As Integer = 4
        Dim RR As Integer = 9
        setData(vS1, CC, RR, "본작업 자체.외주 A조.B조 편직부 후공정 대비 편직생산 스케줄관리")

        c_Sheet = vS1.Sheets(vS1.ActiveSheetIndex).Cells(RR, CC, RR, CC)

        c_Sheet.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        c_Sheet.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        c_Sheet.Font = New System.Drawing.Font("굴림", 12, Drawing.FontStyle.Bold Or Drawing.FontStyle.Underline)

        c_Sheet = Nothing


    End Sub

    ''' <summary>
    ''' Fills rows 9 to 12 of column 0 with the site name, the date range from Param_Arr(0) and
    ''' Param_Arr(1), the current server time, and the reporter from Param_Arr(2), then sets small
    ''' left-aligned text on rows 0 to 12 of that column.
    ''' </summary>
    Private Sub LEFT_HEADER_SET()
        Dim tmpCODE As String = ""
        Dim tmpNAME As String = ""

        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 4, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left

        setData(vS1, 0, 9, "사업장 : " & cSJNAME)
        setData(vS1, 0, 10, "기준일 : " & DATE2STRINGDATE2(Param_Arr(0)) & "~" & DATE2STRINGDATE2(Param_Arr(1)))
        setData(vS1, 0, 11, "출력일 : " & SQLServer_Now_Word)
        setData(vS1, 0, 12, "보고자 : " & Param_Arr(2))

        vS1.ActiveSheet.Cells(0, 0, 12, 0).CellPadding.Top = 0
        vS1.ActiveSheet.Cells(0, 0, 12, 0).Font = New Font("굴림", 6)
        vS1.ActiveSheet.Cells(0, 0, 12, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left

    End Sub

    ''' <summary>
    ''' The body performs no test, so btnSearch_Click always goes on to DATA_SEARCH01.
    ''' </summary>
    Private Function DATA_CHECK() As Boolean

        Try
            DATA_CHECK = True
        Catch ex As Exception
            MsgLogBox(ex)
            DATA_CHECK = False
        End Try

    End Function


    Dim Param_Arr As New List(Of String)
    ''' <summary>
    ''' Splits the string on "^" and appends each piece to Param_Arr in order; a string with fewer
    ''' than three pieces makes the Param_Arr(2) read in LEFT_HEADER_SET throw.
    ''' </summary>
    Private Function Parameter(ByVal tmpStr As String) As List(Of String)
        Dim temp_arr As String() = Split(tmpStr, "^")
        For i = 0 To UBound(temp_arr)
            Param_Arr.Add(temp_arr(i))
        Next i

        Return Param_Arr

    End Function

    Public Overrides Sub tlbMain_Click(ByVal btn As System.Windows.Forms.ToolStripSplitButton)
        Dim iROW As Integer = vS1.ActiveSheet.ActiveRow.Index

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

        ' Print settings must be assigned to the sheet before PrintSheet, since PrintSheet uses
        ' the sheet's PrintInfo.
        If btn.Equals(tsbMain5) Then
            form_print_setting_VS1()
            vS1.PrintSheet(vS1.ActiveSheetIndex)
        End If


    End Sub

    ''' <summary>
    ''' Loads the layout file into vS1; any failure is shown as a message and the sheet is left as
    ''' it was.
    ''' </summary>
    Private Sub OpenSpreadFile(ByVal filename As String)

        Dim file As String = filename

        Try

            Dim tmp As Boolean

            tmp = vS1.Open(file)

        Catch ex As Exception

            MsgBoxEx(ex.Message).ToString()

        End Try

    End Sub

    Private Sub form_print_setting_VS1()

        Try

            ' When no settings row matches xREPORT_NAME, pi is not rebuilt or assigned, so
            ' printing uses whatever PrintInfo the sheet already has.
            If T_REPORT.SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") = False Then
                Exit Sub
            End If

            '프린트 설정
            Dim sprSmartPrintRule As New FarPoint.Win.Spread.SmartPrintRulesCollection

            '화면크기에 맞춤
            sprSmartPrintRule.Add(New FarPoint.Win.Spread.ScaleRule(FarPoint.Win.Spread.ResetOption.None, 1.0F, 0.1F, 0.01F))
            ' The smart-print rules scale down, best-fit columns and switch to landscape as needed
            ' to fit the page.
            sprSmartPrintRule.Add(New FarPoint.Win.Spread.BestFitColumnRule(FarPoint.Win.Spread.ResetOption.None))
            sprSmartPrintRule.Add(New FarPoint.Win.Spread.LandscapeRule(FarPoint.Win.Spread.ResetOption.None))

            pi.SmartPrintRules = sprSmartPrintRule
            pi.ZoomFactor = 1
            pi.FirstPageNumber = 1
            pi.PrintType = FarPoint.Win.Spread.PrintType.All
            pi.PageOrder = FarPoint.Win.Spread.PrintPageOrder.OverThenDown
            pi.BestFitCols = False
            pi.BestFitRows = False

            ' -1 for both start and end means no page range limit, so all pages are printed.
            pi.PageStart = -1
            pi.PageEnd = -1

            pi.Preview = True   '미리보기
            pi.ShowBorder = False
            pi.ShowGrid = False
            pi.ShowColor = True
            pi.ShowShadows = True

            pi.ShowColumnHeader = FarPoint.Win.Spread.PrintHeader.Default
            pi.ShowRowHeader = FarPoint.Win.Spread.PrintHeader.Default

            pi.ShowColumnFooter = FarPoint.Win.Spread.PrintHeader.Hide
            pi.ShowColumnFooterEachPage = True

            pi.ShowTitle = FarPoint.Win.Spread.PrintTitle.Hide
            pi.ShowSubtitle = FarPoint.Win.Spread.PrintTitle.Hide

            pi.ShowPrintDialog = False

            pi.UseMax = True
            pi.UseSmartPrint = True
            pi.Opacity = 255

            '노트, 도형 등의 출력
            pi.PrintNotes = FarPoint.Win.Spread.PrintNotes.None
            pi.PrintShapes = True

            '컬럼, 열 고정
            pi.RepeatColStart = -1
            pi.RepeatColEnd = -1
            pi.RepeatRowStart = 0   '바닥글 과 중복될때

            '인쇄시 스마트 페이지 수
            pi.SmartPrintPagesTall = 500
            ' One page wide with up to 500 pages tall: columns are fitted to the paper width while
            ' rows flow down across pages.
            pi.SmartPrintPagesWide = 1

            pi.HeaderHeight = -1
            pi.FooterHeight = 10
            pi.PrintToPdf = False
            pi.PdfWriteMode = FarPoint.Win.Spread.PdfWriteMode.Overwrite
            pi.PdfWriteTo = FarPoint.Win.Spread.PdfWriteTo.File

            ' Margins, the repeated row range, orientation and centering come from the settings
            ' row loaded by SEARCH_REPORT.
            pi.Margin.Top = T_REPORT.D_REPORT.MARGIN_TOP
            pi.Margin.Bottom = T_REPORT.D_REPORT.MARGIN_BOTTON
            pi.RepeatRowEnd = T_REPORT.D_REPORT.REPEATROWEND     '바닥글 과 중복될때

            '화면크기에 맞춤
            pi.Orientation = T_REPORT.D_REPORT.ORIENTATION

            pi.Centering = T_REPORT.D_REPORT.CENTERING

            ' Footer control codes give a right-aligned, 8-point "Page n of m".
            pi.Footer = "/r /fz" & """8""" & " Page /p of /pc"

            ' This later assignment overrides the False set above, so the print dialog is shown.
            pi.ShowPrintDialog = True

            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi
        Catch ex As Exception
            MsgLogBox(ex)

        End Try
    End Sub
End Class
