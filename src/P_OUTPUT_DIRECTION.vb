' Builds a shipment direction report in a FarPoint Spread grid. The grid starts from an XML
' template in the executable's folder and is filled from one stored-procedure call whose nine
' arguments come from a caret-separated parameter string. On load, the template is opened and the
' parameters are split into Param_Arr before DATA_SEARCH01 runs, so that order matters.
' DATA_SEARCH01 copies the first result table below template row pROW, sums five numeric columns
' into a totals row, and marks 43-row page blocks so that column 0 merges stop at block edges. It
' then builds header text from the second and third tables through HEADER_SETTING. Printing goes
' through form_print_setting_VS1, which takes margins and orientation from a stored report record.
Imports FarPoint.Win

Public Class P_OUTPUT_DIRECTION : Inherits Peace.B_PFP1

    Private Dsu01 As Integer
    ''' <summary>
    ''' Print settings filled by form_print_setting_VS1 and assigned to the active sheet before
    ''' printing; held at form level, so values set by one print stay for the next.
    ''' </summary>
    Dim pi As New FarPoint.Win.Spread.PrintInfo
    ''' <summary>
    ''' Base name of both the XML template file and the report record used for print settings; set
    ''' in the Load handler before anything reads it.
    ''' </summary>
    Dim xREPORT_NAME As String = ""
    ''' <summary>
    ''' Height given to every inserted data row and to the totals row.
    ''' </summary>
    Dim rHEIGHT = 14
    Dim rHEIGHT2 = 28 ''사업자번호, 배,목,환이더높아서임
    Dim GAP_NOMALETC(10) As Double
    Dim DROWS(10) As Integer
    Dim H_FLAG(9) As Integer
    ''' <summary>
    ''' Filled from the caret-separated parameter string at load; DATA_SEARCH01 reads indexes 0 to 8
    ''' and HEADER_SETTING reads 0, 6 and 7, so the string needs at least nine parts.
    ''' </summary>
    Dim Param_Arr As List(Of String) = New List(Of String)()
    ''' <summary>
    ''' Offset used only when testing a value's sign; at 0 the tested field is the same one being
    ''' written.
    ''' </summary>
    Dim FCOL As Integer = 0
    ''' <summary>
    ''' Index of the template data row; rows above it hold the header, and every inserted data row
    ''' copies this row's formatting.
    ''' </summary>
    Dim pROW As Integer = 7
    ''' <summary>
    ''' First row of the current 43-row page block; moved past each block as it closes.
    ''' </summary>
    Dim srow As Integer = pROW
    ''' <summary>
    ''' Number of page blocks closed so far; its parity decides whether a block gets the extra space
    ''' in column 0.
    ''' </summary>
    Dim count As Integer = 0
    ''' <summary>
    ''' Running sums of columns 13 to 17 in indexes 0 to 4, written into the totals row.
    ''' </summary>
    Dim TOTAL(4) As Decimal
    ''' <summary>
    ''' Header pieces built by appending over result rows, which is why each search clears them
    ''' first.
    ''' </summary>
    Dim xBSEL As String = ""
    Dim xPART As String = ""
    Dim xTEAM As String = ""
    Dim xUSEL As String = ""

    Private Sub P_OUTPUT_DIRECTION_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The name must be set before FORM_INIT opens the template by it, and DATA_INIT must come
        ' after FORM_INIT because the search needs the parameters split there.
        xREPORT_NAME = "F_RPT_DYE_OUTPUT_DIRECTION"
        Me.Text = Me.Text & " [" & Me.Name & "]"
        FORM_INIT()
        DATA_INIT()
    End Sub

    Private Sub FORM_INIT()
        Call M_L_CTRL.TLS_SET(Me.tlsMain, New Boolean() {True, True, True, True, True}, New Boolean() {False, False, False, False, True}, Nothing)
        Call grpCondHide(New Control() {Me.vS1})
        Me.grpCond.Visible = False
        ' Loads the template and fills Param_Arr, which DATA_SEARCH01 indexes directly.
        Call CLREAD_REPORT_SPREAD()
    End Sub

    Private Sub DATA_INIT()
        Call DATA_SEARCH01()
    End Sub

    Private Sub CLREAD_REPORT_SPREAD()
        Dim xREPORT_FULLNAME As String = ""
        ' If this check fails the method returns before Parameter runs, so Param_Arr stays empty
        ' and the search's first index throws, which its Catch logs before exiting.
        If Not System.IO.Directory.Exists(System.Windows.Forms.Application.StartupPath() & "\") Then
            Exit Sub
        End If
        xREPORT_FULLNAME = Application.StartupPath & "\" & xREPORT_NAME
        If xREPORT_FULLNAME = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Exit Sub
        End If
        ' Template path is the executable folder, the report name and ".xml".
        xREPORT_FULLNAME = xREPORT_FULLNAME & ".xml"
        OpenSpreadFile(xREPORT_FULLNAME)
        Call Parameter(M_L_VAR.Pub.RPARAMETER)
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' The header strings are rebuilt by appending, TOTAL accumulates, and srow and count hold
        ' the page block, so all must be reset before a new search. The sheet is cut back to the
        ' template rows plus row pROW, whose data is cleared while its formatting stays.
        TOTAL = {0, 0, 0, 0, 0} : xBSEL = "" : xPART = "" : xTEAM = "" : xUSEL = "" : srow = pROW : count = 0
        vS1.ActiveSheet.RowCount = pROW + 1
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        DATA_SEARCH01()
    End Sub

    Private Sub vS1_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs)
        Dim rowV As Integer = e.Row, colV As Integer = e.Column
        If sender.Equals(vS1) Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
            End If
        End If
    End Sub

    Private Sub vS1_GotFocus(sender As Object, e As System.EventArgs)
        Dim curRow As Integer = Me.vS1.ActiveSheet.ActiveRow.Index
        ' While the grid has focus the third flag of the second array is on; LostFocus passes the
        ' same flags with it off.
        Call M_L_CTRL.TLS_SET(Me.tlsMain, Nothing, New Boolean() {False, False, True, False, True}, Nothing)
    End Sub

    Private Sub vS1_LostFocus(sender As Object, e As System.EventArgs)
        Call M_L_CTRL.TLS_SET(Me.tlsMain, Nothing, New Boolean() {False, False, False, False, True}, Nothing)
    End Sub

    Private Sub vS1_ActiveSheetChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles vS1.ActiveSheetChanged
        ' Clears the input controls and reruns the whole search, so switching sheets rebuilds the
        ' report on the newly active sheet with counters reset.
        Call M_L_CTRL.CTR_CLEAR(Me.pnlTop)
        Call M_L_CTRL.CTR_CLEAR(Me.grpCond)
        Call btnSearch_Click(sender, e)
    End Sub

    Private Function DATA_SEARCH01() As Boolean
        Try
            Dim txtcType As New FarPoint.Win.Spread.CellType.TextCellType() : txtcType.ShrinkToFit = True ''글자자동축소
            Dim imgcType As New FarPoint.Win.Spread.CellType.ImageCellType : imgcType.Style = FarPoint.Win.RenderStyle.Stretch
            Dim dRow As DataRow = Nothing, eRow As DataRow = Nothing
            Dim tRowCnt As Integer = 0, colCnt As Integer = 0
            Dim seq As String = ""
            Dim half_yearly As String = ""

            Me.vS1.Enabled = False

            ' The nine parameters go to the procedure in order; the result must hold at least
            ' three tables: data rows, BSEL values and USELNAME values.
            DS01 = PrcDS("[USP_RPT_OUTPUT_DIRECTION_VER1]", cn, Param_Arr(0), Param_Arr(1), Param_Arr(2), Param_Arr(3), Param_Arr(4), Param_Arr(5), Param_Arr(6), Param_Arr(7), Param_Arr(8))
            ' Column 0 merges any run of equal adjacent values; columns 1 to 11 merge only inside
            ' runs already merged to their left, so breaks in column 0 end all merges.
            Call vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, FarPoint.Win.Spread.Model.MergePolicy.Always)
            Call vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            Call vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(2, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            Call vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(3, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            Call vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(4, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            Call vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(5, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            Call vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(6, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            Call vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(7, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            Call vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(8, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            Call vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(9, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            Call vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(10, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            Call vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(11, FarPoint.Win.Spread.Model.MergePolicy.Restricted)

            ' With no data rows a message is shown, the header is still written, and the
            ' application exits.
            If DS01.Tables(0).Rows.Count = 0 Then
                H_FLAG(0) = 1 : ProgressBar1.Visible = False : PanelP11.Visible = False
                Call SPR_END(vS1)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", 0, Nothing, Nothing, Nothing, "", "", "")
                Call HEADER_SETTING("", 0, Nothing)
                Application.Exit()
                Exit Function
            Else
                H_FLAG(0) = 1 : Dsu01 = DS01.Tables(0).Rows.Count + 1
            End If
            Me.vS1.Enabled = True : Me.vS1.Visible = False
            vS1.SuspendLayout() ''속도때문
            ' colCnt is a sheet row index despite its name; it starts on the template row and
            ' grows by one per data row.
            colCnt = pROW

            For Each dRow In DS01.Tables(0).Rows
                ' The first data row reuses the template row; each later one is inserted below,
                ' given the template's formatting by copy, then cleared of the copied values.
                If colCnt > pROW Then
                    vS1.ActiveSheet.AddRows(colCnt, 1)
                    vS1.ActiveSheet.SetRowHeight(colCnt, rHEIGHT)
                    vS1.ActiveSheet.CopyRange(pROW, 0, colCnt, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.ClearRange(colCnt, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                End If
                ' tRowCnt walks sheet columns and reads the field at the same index, so the result
                ' table needs at least as many columns as the sheet.
                For tRowCnt = 0 To vS1.ActiveSheet.ColumnCount - 1 ''해당필드
                    ' Blank fields are written as a single space.
                    If Trim(dRow(tRowCnt)) = "" Then
                        Call setData(vS1, tRowCnt, colCnt, " ", "", False)
                    ElseIf IsNumeric(dRow(tRowCnt)) Then
                        ' Negative numbers are shown red and others black; the color is set each
                        ' time because the row's formatting came from the template.
                        If dRow(tRowCnt + FCOL) < 0 Then ''출고수량이 음수이면 빨갛게 표시
                            ' Columns 13 and 14 are written without decimals and other numeric
                            ' columns with two, so 1234 becomes "1,234" in column 13 and
                            ' "1,234.00" in column 15.
                            If (tRowCnt = 13 Or tRowCnt = 14) Then
                                Call setData(vS1, tRowCnt, colCnt, Trim(Format(dRow(tRowCnt), "###,##0")), "", False)
                            Else
                                Call setData(vS1, tRowCnt, colCnt, Trim(Format(dRow(tRowCnt), "###,##0.00")), "", False)
                            End If
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(colCnt, tRowCnt, colCnt, tRowCnt).ForeColor = Color.Red
                        Else
                            If (tRowCnt = 13 Or tRowCnt = 14) Then
                                Call setData(vS1, tRowCnt, colCnt, Trim(Format(dRow(tRowCnt), "###,##0")), "", False)
                            Else
                                Call setData(vS1, tRowCnt, colCnt, Trim(Format(dRow(tRowCnt), "###,##0.00")), "", False)
                            End If
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(colCnt, tRowCnt, colCnt, tRowCnt).ForeColor = Color.Black
                        End If
                        ' Only columns 13 to 17 feed the totals, column 13 into TOTAL(0); the
                        ' trimmed text converts to Decimal on addition.
                        If tRowCnt >= 13 And tRowCnt <= 17 Then
                            TOTAL(tRowCnt - 13) += Trim(dRow(tRowCnt)) ''마지막줄 합계에 더해
                        End If
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(colCnt, tRowCnt, colCnt, tRowCnt).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                    Else
                        Call setData(vS1, tRowCnt, colCnt, Trim(dRow(tRowCnt)), "", False)
                    End If

                Next ''tRowCnt = 0

                If colCnt > pROW Then
                    ' Closes a block every 43 rows counted from the template row. With pROW 7, (49
                    ' - 7 + 1) = 43, so the first block covers rows 7 to 49 and srow becomes 50.
                    If (colCnt - pROW + 1) Mod 43 = 0 Then
                        Dim bSEL As String = ""
                        ' Even blocks get a trailing space on each column 0 value, while odd
                        ' blocks keep their text. Equal values in adjacent blocks then differ, and
                        ' the column 0 merge breaks at the block edge.
                        If count Mod 2 = 0 Then '짝수 
                            bSEL = " "
                            For X = srow To colCnt
                                Call setData(vS1, 0, X, getData(vS1, 0, X) & bSEL, "", False)
                            Next
                        Else
                            For X = srow To colCnt
                                Call setData(vS1, 0, X, getData(vS1, 0, X), "", False)
                            Next
                        End If
                        srow = colCnt + 1
                        count += 1
                    End If
                End If
                colCnt += 1 ''cRow= 2이면 3이됨
            Next '''For Each rRow
            ' After the loop colCnt is one past the last data row; the totals row goes there with
            ' the template's formatting and a tinted background.
            vS1.ActiveSheet.AddRows(colCnt, 1)          '행삽입 
            vS1.ActiveSheet.SetRowHeight(colCnt, rHEIGHT)
            vS1.ActiveSheet.CopyRange(pROW, 0, colCnt, 0, 1, vS1.ActiveSheet.ColumnCount, False)
            vS1.ActiveSheet.ClearRange(colCnt, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(colCnt, 0, colCnt, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT1 ''엷은갈색
            ' Totals use the same formats as their columns: whole numbers for 13 and 14, two
            ' decimals for 15 and 17.
            setData(vS1, 13, colCnt, Format(TOTAL(0), "###,##0"), "", False)
            setData(vS1, 14, colCnt, Format(TOTAL(1), "###,##0"), "", False)
            setData(vS1, 15, colCnt, Format(TOTAL(2), "###,##0.00"), "", False)
            setData(vS1, 17, colCnt, Format(TOTAL(4), "###,##0.00"), "", False)
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(colCnt, 13, colCnt, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(colCnt, 14, colCnt, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(colCnt, 15, colCnt, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(colCnt, 17, colCnt, 17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            ' The last, possibly partial block is closed the same way, but only up to colCnt - 1,
            ' so the totals row keeps its text.
            If colCnt > pROW Then
                Dim aSEL As String = ""
                If count Mod 2 = 0 Then '짝수 
                    aSEL = " "
                    For X = srow To colCnt - 1
                        Call setData(vS1, 0, X, getData(vS1, 0, X) & aSEL, "", False)
                    Next
                Else
                    For X = srow To colCnt - 1
                        Call setData(vS1, 0, X, getData(vS1, 0, X), "", False)
                    Next
                End If
                srow = colCnt + 1
                count += 1
            End If
            ' An empty BSEL table is handled like an empty data table, ending the application.
            If DS01.Tables(1).Rows.Count = 0 Then
                H_FLAG(0) = 1 : ProgressBar1.Visible = False : PanelP11.Visible = False
                Call SPR_END(vS1)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", 0, Nothing, Nothing, Nothing, "", "", "")
                Call HEADER_SETTING("", 0, Nothing)
                Application.Exit()
                Exit Function
            End If
            For Each dRow In DS01.Tables(1).Rows
                ' BSEL values are joined with dots in row order; rows "A" and "B" give "A.B".
                If xBSEL = "" Then
                    xBSEL = dRow("BSEL")
                Else
                    xBSEL = xBSEL & "." & dRow("BSEL")
                End If
            Next
            If DS01.Tables(2).Rows.Count = 0 Then
                H_FLAG(0) = 1 : ProgressBar1.Visible = False : PanelP11.Visible = False
                Call SPR_END(vS1)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", 0, Nothing, Nothing, Nothing, "", "", "")
                Call HEADER_SETTING("", 0, Nothing)
                Application.Exit()
                Exit Function
            End If
            ' USELNAME values are trimmed and joined with " / ".
            For Each dRow In DS01.Tables(2).Rows
                If xUSEL = "" Then
                    xUSEL = Trim(dRow("USELNAME"))
                Else
                    xUSEL = Trim(xUSEL) & " / " & Trim(dRow("USELNAME"))
                End If
            Next
            ' The joined names go in column 14 of the row just above the template row.
            Call setData(vS1, 14, pROW - 1, xUSEL, "", False)
            ' Runs only after xBSEL is built, since the title uses it.
            Call HEADER_SETTING("", 0, Nothing)
            vS1.ResumeLayout(True)
            Me.vS1.Enabled = True : Me.vS1.Visible = True
            Call SPR_END(vS1)
            Return True
        Catch ex As Exception
            ' Any exception is logged and the application exits.
            Call MsgLogBox(ex)
            Application.Exit()
        End Try
    End Function

    Private Sub HEADER_SETTING(Optional ByVal xTITLE As String = "", Optional ByVal FLAG As Integer = 0, Optional ByVal H_FLAG() As Integer = Nothing)
        Dim pOS As String
        Dim pPRT As String = ""

        ' With no matching code, xPART keeps its earlier value, which btnSearch_Click clears; the
        ' team below falls back to empty.
        Select Case Param_Arr(6) ''영업부
            Case "001"
                xPART = "영업 1부"
            Case "002"
                xPART = "영업 2부"
            Case "003"
                xPART = "영업 3부"
            Case "004"
                xPART = "영업 4부"
        End Select
        Select Case Param_Arr(7) ''영업팀
            Case "001"
                xTEAM = "1팀"
            Case "002"
                xTEAM = "2팀"
            Case Else
                xTEAM = ""
        End Select
        pOS = " 출고(선적) 지시서"
        ' Title goes in row 0, column 4: the BSEL text, then department and team, each with a
        ' leading space only when set, then the fixed title. xBSEL "A" with codes "002" and "009"
        ' gives "A 영업 2부 출고(선적) 지시서".
        Call setData(vS1, 4, 0, xBSEL & IIf(Not xPART = "", " " & xPART, "") & IIf(Not xTEAM = "", " " & xTEAM, "") & pOS, "", False)

        Call setData(vS1, 0, 0, "사업장 : 샘플 ㈜한빛상사", "", False)
        ' Param_Arr(0) and Pub.DAT are read as yyyymmdd by fixed positions: characters 1–4 year,
        ' 5–6 month, 7–8 day.
        Call setData(vS1, 0, 1, "기준일 : " & Mid(Param_Arr(0), 1, 4) & "년 " & Mid(Param_Arr(0), 5, 2) & "월 " & Mid(Param_Arr(0), 7, 2) & "일", "", False)
        Call setData(vS1, 0, 2, "작성일 : " & Mid(Pub.DAT, 1, 4) & "년 " & Mid(Pub.DAT, 5, 2) & "월 " & Mid(Pub.DAT, 7, 2) & "일", "", False)
        ' When Pub.SAN is "000000", a fixed name is shown instead of Pub.NAM.
        Call setData(vS1, 0, 3, "보고자 : " & IIf(Pub.SAN = "000000", "새봄시스템", Pub.NAM), "", False)
    End Sub

    Private Function DATA_CHECK() As Boolean
        Try
            Return True
        Catch ex As Exception
            Call MsgLogBox(ex) : Return False
        End Try
    End Function

    Private Function Parameter(ByVal tmpStr As String) As List(Of String)
        Dim tmpArr As String()
        ' Split keeps empty fields, so "a^^b" adds three entries with an empty middle one; each
        ' call appends rather than replaces.
        tmpArr = Split(tmpStr, "^")
        For i As Integer = 0 To UBound(tmpArr)
            Param_Arr.Add(tmpArr(i))
        Next i
        Return Param_Arr
    End Function

#Region "TOOLSTRIP&SHORTCUTIPCONMENU"
    Public Overrides Sub tlbMain_Click(ByVal btn As System.Windows.Forms.ToolStripSplitButton)
        Dim rowV As Integer = Me.vS1.ActiveSheet.ActiveRow.Index
        ' Only tsbMain5 acts: it applies the print settings, then prints the active sheet, which
        ' opens a preview because Preview is set.
        If btn.Equals(Me.tsbMain1) Then
            Try
            Catch ex As Exception
                Call MsgLogBox(ex)
            End Try
        End If
        If btn.Equals(Me.tsbMain2) Then
            Try
            Catch ex As Exception
                Call MsgLogBox(ex)
            End Try
        End If
        If btn.Equals(Me.tsbMain3) Then
            Try
            Catch ex As Exception
                Call MsgLogBox(ex)
            End Try
        End If
        If btn.Equals(Me.tsbMain5) Then
            Call form_print_setting_VS1()
            vS1.PrintSheet(vS1.ActiveSheetIndex)
        End If
    End Sub

    Public Overrides Sub cmsMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

#End Region

#Region "CLASS/FUNCTION"
    Private Sub OpenSpreadFile(ByVal filename As String)
        Dim cstfilename As String = filename
        Try
            ' Open errors are shown in a message box and not rethrown, so loading goes on with the
            ' grid as it stands.
            Dim r As Boolean = vS1.Open(cstfilename)
        Catch ex As Exception
            MsgBoxEx(ex.Message, 0, Nothing, Nothing, Nothing, "", "", "").ToString()
        End Try
    End Sub

    Public Function STR2DATE_KOR(ByVal Text As String, Optional ByVal Mask As String = "") As String
        STR2DATE_KOR = ""
        ' Slashes, dashes and spaces are removed first; only an eight-character remainder gives
        ' output, and anything else returns empty with Mask not applied.
        Text = Text.Replace("/", "") : Text = Text.Replace("-", "") : Text = Text.Replace(" ", "")
        If Text.Length = 8 Then
            STR2DATE_KOR = Mid(Text, 1, 4) & "년 "
            STR2DATE_KOR = STR2DATE_KOR & Mid(Text, 5, 2) & "월 "
            STR2DATE_KOR = STR2DATE_KOR & Mid(Text, 7, 2) & "일"
        End If
        If STR2DATE_KOR <> "" And Mask <> "" Then STR2DATE_KOR = Format(STR2DATE_KOR, Mask)
    End Function

    Private Sub form_print_setting_VS1()
        Try
            ' If no report record matches, the method returns with pi unchanged, and tlbMain_Click
            ' still prints with it.
            If Not T_REPORT.SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") Then
                Exit Sub
            End If
            Dim SmartPrint As New FarPoint.Win.Spread.SmartPrintRulesCollection
            ' Smart printing first tries scale 1.0, stepping down by 0.01 to 0.1 to fit, then may
            ' switch to landscape.
            SmartPrint.Add(New FarPoint.Win.Spread.ScaleRule(FarPoint.Win.Spread.ResetOption.None, 1.0F, 0.1F, 0.01F))
            SmartPrint.Add(New FarPoint.Win.Spread.LandscapeRule(FarPoint.Win.Spread.ResetOption.None))
            pi.SmartPrintRules = SmartPrint
            With pi
                .ZoomFactor = 1.0
                .FirstPageNumber = 1
                .PrintType = FarPoint.Win.Spread.PrintType.CellRange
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
                .ShowColumnHeader = FarPoint.Win.Spread.PrintHeader.Show
                .ShowRowHeader = FarPoint.Win.Spread.PrintHeader.Show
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
                ' Rows 0 to REPEATROWEND repeat at the top of every printed page.
                .RepeatRowStart = 0
                .SmartPrintPagesTall = 100 ''' 세로
                ' Fits to one page wide and at most 100 pages tall.
                .SmartPrintPagesWide = 1
                .HeaderHeight = -1
                .FooterHeight = -1
                .PrintToPdf = False
                .PdfWriteMode = FarPoint.Win.Spread.PdfWriteMode.NewOrEditDocument
                .PdfWriteTo = FarPoint.Win.Spread.PdfWriteTo.File
                .Margin.Top = T_REPORT.D_REPORT.MARGIN_TOP
                .Margin.Bottom = T_REPORT.D_REPORT.MARGIN_BOTTON
                .RepeatRowEnd = T_REPORT.D_REPORT.REPEATROWEND
                .Orientation = T_REPORT.D_REPORT.ORIENTATION
                .Centering = T_REPORT.D_REPORT.CENTERING
                .Margin.Right = 10
                .Margin.Left = 20
                ' This later assignment replaces the False set above, so the print dialog is
                ' shown.
                .ShowPrintDialog = True
            End With
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi
        Catch ex As Exception
            Call MsgLogBox(ex)
        End Try
    End Sub
#End Region

    Private Sub vS1_ActiveSheetChanging(sender As Object, e As FarPoint.Win.Spread.ActiveSheetChangingEventArgs) Handles vS1.ActiveSheetChanging

    End Sub
End Class
