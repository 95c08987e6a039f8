' Builds a daily remaining-amount report on a Spread grid. On load the caret-separated parameter
' string is split into Param_Arr, a saved .xml layout is opened from the application folder,
' header text is written, and a stored procedure is run whose rows are written downward from
' template row 15. Each result row fills three side-by-side column blocks (0–15, 16–26, 27–33)
' that repeat the identifying fields, and summary rows are recognised by fixed labels and
' coloured. The search button clears back to the template row and reruns the query. The fifth
' toolbar button applies print settings read from a report table and prints the active sheet.
' Param_Arr, pROW and xREPORT_NAME are shared by every step, so Parameter must run before any
' header or query code.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Public Class P_RPT_KNIT_DAILY_REMAININGAMOUNT_MANAGEMENT

    ''' <summary>
    ''' Result row count plus one; above 10000 it triggers PRG_SET during a search.
    ''' </summary>
    Private Dsu01 As Integer

    ''' <summary>
    ''' One PrintInfo instance kept for the form's lifetime and reassigned to the active sheet each
    ''' time print settings are applied.
    ''' </summary>
    Private pi As New FarPoint.Win.Spread.PrintInfo()
    ''' <summary>
    ''' Serves both as the base name of the .xml layout file opened from the startup folder and as
    ''' the REPORT_NAME key looked up in the report settings before printing.
    ''' </summary>
    Dim xREPORT_NAME As String = ""
    ''' <summary>
    ''' Row index of the template row: the first data row is written here, and every later row is
    ''' inserted below and formatted by copying this row.
    ''' </summary>
    Dim pROW = 15
    Dim xSUB_GUBUN = ""
    Dim REPORT_GUBN As String = ""
    Dim xGNAME As String
    ''' <summary>
    ''' Height applied to every inserted data row and, again, to all filled rows once a search
    ''' finishes.
    ''' </summary>
    Dim RHEIGHT = 10
    Private XPROCEDURE As String
    ''' <summary>
    ''' Filled once by Parameter from the '^'-split parameter string; positions 0–14 are the stored
    ''' procedure arguments and positions 0, 1, 2, 8 and 15 also feed the header text.
    ''' </summary>
    Private Param_Arr As New List(Of String)

    Private Sub P_RPT_KNIT_DAILY_REMAININGAMOUNT_MANAGEMENT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim V_TYPE As Integer
        V_TYPE = 0

        ' Must come first because HEADER_SETTING and DATA_SEARCH01 index into Param_Arr.
        Parameter(Pub.RPARAMETER)

        XPROCEDURE = "[FJFQ0107_6_JAN]" '//조회 PROC

        ' Set before FORM_INIT, which builds the layout file name from it.
        xREPORT_NAME = "F_RPT_OUTBOUND_DAILY_REMAINING_AMOUNT_MANAGEMENT"
        Me.Text = Me.Text & " [" & Me.Name & "]"
        Call FORM_INIT()
        ' DATA_INIT writes the header cells after FORM_INIT has opened the layout, so the header
        ' is not overwritten by the loaded file.
        Call DATA_INIT()
        Call DATA_SEARCH01()
    End Sub

    Private Sub FORM_INIT()
        Dim sFileName As String = ""
        Call TLS_SET(tlsMain, New Boolean() {True, True, True, True, True}, New Boolean() {False, False, False, False, True}, Nothing)

        grpCondHide(vS1)
        grpCond.Visible = False

        sFileName = ""

        ' If the startup folder cannot be found, no layout is loaded and the rest of the grid
        ' setup is skipped.
        If (System.IO.Directory.Exists(Application.StartupPath & "\")) = False Then
            Exit Sub
        End If

        sFileName = Application.StartupPath & "\" & xREPORT_NAME
        If sFileName = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Exit Sub
        End If

        ' The layout is expected at <startup
        ' folder>\F_RPT_OUTBOUND_DAILY_REMAINING_AMOUNT_MANAGEMENT.xml.
        sFileName = sFileName & ".xml"
        Call OpenSpreadFile(sFileName)  '그리드에 스프레드 파일 OPEN

        ' The template row keeps its formatting (dataOnly = True) and loses only its values, while
        ' every row below it is fully cleared, so leftover layout content does not mix with query
        ' results.
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
        ' When the layout contains a shape named rectangle1, SIGN.PNG from the startup folder is
        ' stretched into it as a background image.
        If IsNothing(vS1.ActiveSheet.GetShape("rectangle1")) = False Then
            DirectCast(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage = New FarPoint.Win.Picture(System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "SIGN.PNG")))
            DirectCast(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage.Style = FarPoint.Win.RenderStyle.Stretch
        End If
        ' LEFT_HEADER_SET later reapplies a 6-point font to rows 0–12 of column 0, which replaces
        ' this 4.5-point setting for rows 0–10.
        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 10, 0).Font = New Font("굴림", 4.5!)
    End Sub

    Private Sub DATA_INIT()
        Call HEADER_SETTING()

    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Same clearing as at load, and the row count is then cut back so only rows 0..pROW remain
        ' before the grid is refilled.
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
        vS1.ActiveSheet.RowCount = pROW + 1
        If DATA_CHECK() = True Then
            Call DATA_SEARCH01()
        End If
        Call TLS_SET(tlsMain, Nothing, New Boolean() {False, False, False, False, True}, Nothing)

    End Sub

    Private Sub vS1_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs)
        Dim iRow As Integer = e.Row
        Dim iColumn As Integer = e.Column
        If sender.Equals(vS1) = True Then
            If e.Button = Windows.Forms.MouseButtons.Right Then

            End If
        End If
    End Sub

    Private Sub vS1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim nRow As Integer
        nRow = vS1.ActiveSheet.ActiveRow.Index

        Call TLS_SET(tlsMain, Nothing, New Boolean() {False, False, True, False, True}, Nothing)
    End Sub

    Private Sub vS1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Call TLS_SET(tlsMain, Nothing, New Boolean() {False, False, False, False, True}, Nothing)

    End Sub

    Private Sub vS1_ActiveSheetChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vS1.ActiveSheetChanged
        ' ActiveSheetIndex is an Integer, so the string is converted for the comparison: the two
        ' name controls are hidden only on the third sheet (index 2).
        If vS1.ActiveSheetIndex = "2" Then
            cboYSNAME.Visible = False
            txtYSNAME.Visible = False
        Else
            cboYSNAME.Visible = True
            txtYSNAME.Visible = True
        End If
    End Sub
    Private Function DATA_SEARCH01() As Boolean
        Try
            Dim dr As DataRow = Nothing
            Dim nRow As Integer = 0
            vS1.SuspendLayout()
            ProgressBar1.Visible = True
            PanelP11.Visible = True
            Dim jsum As Long = 1
            Dim jcnt As Integer = 1
            Dim jrow As Integer = 0
            Dim lrow As Integer = pROW
            Dim sGROUP As String
            Dim KCNT As Integer = 0
            Dim VAR1 = "0"
            Dim VAR2 = "0"
            Dim VAR3 = "0"
            Dim iRow As Integer

            Dim xDAY_CHECK As String = ""
            Dim xGBN As String = ""

            ' Stores the active sheet's 1-based number.
            xSUB_GUBUN = vS1.ActiveSheetIndex + 1
            ' A shrink-to-fit text type goes on the template row, on columns 0–1 and 3 through the
            ' second-to-last column, so inserted rows inherit it via CopyRange.
            Dim TextCell1 As New FarPoint.Win.Spread.CellType.TextCellType()

            TextCell1.ShrinkToFit = True
            vS1.ActiveSheet.Cells(pROW, 0, pROW, 1).CellType = TextCell1
            vS1.ActiveSheet.Cells(pROW, 3, pROW, vS1.ActiveSheet.ColumnCount - 2).CellType = TextCell1

            ' Passes exactly Param_Arr(0) through Param_Arr(14) to the stored procedure, in list
            ' order.
            DS01 = PrcDS(XPROCEDURE, cn, Param_Arr(0), Param_Arr(1), Param_Arr(2), Param_Arr(3), Param_Arr(4), Param_Arr(5), Param_Arr(6), _
            Param_Arr(7), Param_Arr(8), Param_Arr(9), Param_Arr(10), Param_Arr(11), Param_Arr(12), Param_Arr(13), Param_Arr(14))
            ' With no rows, the progress display is removed, the header is redrawn and False is
            ' returned without touching the grid rows.
            If DS01.Tables(0).Rows.Count = 0 Then
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                vS1.ResumeLayout(True)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", 0, Nothing, Nothing, Nothing, "", "", "")
                Call HEADER_SETTING()

                Return False
            End If
            Dsu01 = DS01.Tables(0).Rows.Count + 1

            If Dsu01 > 10000 Then
                Call PRG_SET(prg, Me, Dsu01)
            End If

            ' The extra 1 over the row count matches Dsu01.
            ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1
            nRow = pROW
            KCNT = 0
            vS1.ActiveSheet.ClearRange(nRow, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            ' Only the template row is reset to white, and later rows copy their formatting from
            ' it.
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(nRow, 0, nRow, vS1.ActiveSheet.ColumnCount - 1).BackColor = Color.FromArgb(255, 255, 255)
            ' Columns 0, 16 and 27 merge equal adjacent values unconditionally, and the Restricted
            ' columns to their right merge only where the column on their left is also merged.
            ' Each of the three blocks is therefore grouped from its leftmost column; columns
            ' 10–15 are not given a merge policy here.
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(1, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(2, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(3, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(4, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(5, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(6, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(7, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(8, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(9, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(16, MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(17, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(18, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(19, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(20, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(21, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(22, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(23, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(24, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(25, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(26, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(27, MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(28, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(29, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(30, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(31, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(32, MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(33, MergePolicy.Restricted)
            nRow = pROW
            For Each dr In DS01.Tables(0).Rows

                '''''''''''''''assign''''''''''''''''
                If nRow > pROW And sGROUP <> Trim(dr(KCNT + 1)) Then jcnt = jcnt + 1
                ' The first result row reuses the template row itself. Each later row is inserted
                ' at nRow, receives the template's data and formatting, and then has only its data
                ' cleared, so it starts blank but styled.
                If nRow > pROW Then
                    vS1.ActiveSheet.AddRows(nRow, 1)

                    'row heigt

                    vS1.ActiveSheet.SetRowHeight(nRow, RHEIGHT)
                    vS1.ActiveSheet.CopyRange(pROW, 0, nRow, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.ClearRange(nRow, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                End If '---------------------------------------------------------------------
                setData(vS1, 0, nRow, dr("NUM"), "", False)
                setData(vS1, 1, nRow, dr("COM_NAME"), "", False)
                setData(vS1, 2, nRow, dr("TG_NAME"), "", False)
                setData(vS1, 3, nRow, dr("BUYER"), "", False)
                setData(vS1, 4, nRow, dr("STYLE_NO"), "", False)
                setData(vS1, 5, nRow, dr("BODY_GUBN"), "", False)
                setData(vS1, 6, nRow, dr("WS_NAME"), "", False)
                setData(vS1, 7, nRow, dr("GUBUN_NAME"), "", False)
                setData(vS1, 8, nRow, dr("DELI_DATE"), "", False)
                setData(vS1, 9, nRow, dr("ALLOC_KG"), "", False)
                setData(vS1, 10, nRow, dr("LOT_NO"), "", False)
                setData(vS1, 11, nRow, dr("FT_NAME"), "", False)
                setData(vS1, 12, nRow, dr("HOKI"), "", False)
                ' A row counts as a summary row when one of columns 0–4 holds its label. On
                ' summary rows a zero amount is shown as 0, and on detail rows as blank; for
                ' example DAY_KG = 0 prints 0 on a subtotal row but leaves column 13 empty on an
                ' ordinary row.
                If Trim(getData(vS1, 0, nRow)) = "총계" Or Trim(getData(vS1, 1, nRow)) = "업체계" Or Trim(getData(vS1, 2, nRow)) = "합계" Or Trim(getData(vS1, 3, nRow)) = "소계" Or Trim(getData(vS1, 4, nRow)) = "계" Then
                    setData(vS1, 13, nRow, IIf(dr("DAY_KG") = 0, 0, dr("DAY_KG")), "", False)
                    setData(vS1, 14, nRow, IIf(dr("TOT_KG") = 0, 0, dr("TOT_KG")), "", False)

                    setData(vS1, 15, nRow, IIf(dr("BAD_TOT") = 0, 0, dr("BAD_TOT")), "", False)
                Else
                    setData(vS1, 13, nRow, IIf(dr("DAY_KG") = 0, "", dr("DAY_KG")), "", False)
                    setData(vS1, 14, nRow, IIf(dr("TOT_KG") = 0, "", dr("TOT_KG")), "", False)
                    setData(vS1, 15, nRow, IIf(dr("BAD_TOT") = 0, "", dr("BAD_TOT")), "", False)
                End If

                setData(vS1, 16, nRow, dr("NUM"), "", False)
                setData(vS1, 17, nRow, dr("COM_NAME"), "", False)
                setData(vS1, 18, nRow, dr("TG_NAME"), "", False)
                setData(vS1, 19, nRow, dr("BUYER"), "", False)
                setData(vS1, 20, nRow, dr("STYLE_NO"), "", False)
                setData(vS1, 21, nRow, dr("BODY_GUBN"), "", False)
                setData(vS1, 22, nRow, dr("WS_NAME"), "", False)
                setData(vS1, 23, nRow, dr("GUBUN_NAME"), "", False)
                setData(vS1, 24, nRow, dr("DELI_DATE"), "", False)
                setData(vS1, 25, nRow, IIf(dr("ALLOC_KG") = 0, "", dr("ALLOC_KG")), "", False)
                ' Colour and sign of column 26 are chosen from the seventeenth result column by
                ' position, while the value shown is JAN_KG. A positive value is shown blue with a
                ' leading '+', a negative one red, and zero in black.
                If CDec(dr(16)) > 0 Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(nRow, 26, nRow, 26).ForeColor = Color.Blue
                    setData(vS1, 26, nRow, "+" & dr("JAN_KG"), "", False)
                ElseIf CDec(dr(16) < 0) Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(nRow, 26, nRow, 26).ForeColor = Color.Red
                    setData(vS1, 26, nRow, dr("JAN_KG"), "", False)
                Else
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(nRow, 26, nRow, 26).ForeColor = Color.Black
                    ' Zero follows the same rule as columns 13–15: 0 on summary rows, blank
                    ' otherwise.
                    If Trim(getData(vS1, 0, nRow)) = "총계" Or Trim(getData(vS1, 1, nRow)) = "업체계" Or Trim(getData(vS1, 2, nRow)) = "합계" Or Trim(getData(vS1, 3, nRow)) = "소계" Or Trim(getData(vS1, 4, nRow)) = "계" Then
                        setData(vS1, 26, nRow, IIf(dr("JAN_KG") = 0, 0, dr("JAN_KG")), "", False)
                    Else
                        setData(vS1, 26, nRow, IIf(dr("JAN_KG") = 0, "", dr("JAN_KG")), "", False)
                    End If
                End If

                setData(vS1, 27, nRow, dr("NUM"), "", False)
                setData(vS1, 28, nRow, dr("COM_NAME"), "", False)
                setData(vS1, 29, nRow, dr("TG_NAME"), "", False)
                setData(vS1, 30, nRow, dr("BUYER"), "", False)
                setData(vS1, 31, nRow, dr("STYLE_NO"), "", False)
                setData(vS1, 32, nRow, dr("BODY_GUBN"), "", False)
                setData(vS1, 33, nRow, IIf(dr("SOYO_MEMO") = "", " ", dr("SOYO_MEMO")), "", False)
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If Trim(dr("STYLE_NO")) = "계" Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(nRow, 4, nRow, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT7
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(nRow, 4, nRow, 4).HorizontalAlignment = CellHorizontalAlignment.Center
                Else
                    If Trim(dr("BUYER")) = "소계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(nRow, 3, nRow, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT4
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(nRow, 3, nRow, 3).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(dr("TG_NAME")) = "합계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(nRow, 2, nRow, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT8
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(nRow, 2, nRow, 2).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(dr("COM_NAME")) = "업체계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(nRow, 0, nRow, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT10
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(nRow, 0, nRow, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                        ' On company-total rows the NUM cell in column 0 is replaced by a space
                        ' while columns 16 and 27 keep NUM.
                        setData(vS1, 0, nRow, " ", "", False)
                    ElseIf Trim(dr("NUM")) = "총계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(nRow, 0, nRow, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT11
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(nRow, 0, nRow, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                    End If
                End If
                ''''''''''''''''''buyer''''''''''''''''''''''''''''
                sGROUP = Trim(dr(KCNT + 1))
                '''''''''''''''''''''''''''''''''''''''''''''''''''
                If nRow > pROW And ((nRow - pROW) + 1) Mod 60 = 0 Then
                    VAR1 = ""
                    If jrow Mod 2 = 0 Then
                        VAR1 = " "
                        ' Because neighbouring blocks then differ by that leading space (for
                        ' example " 1" against "1"), the Always-merged columns and the Restricted
                        ' columns that depend on them cannot merge across a 60-row boundary.
                        For iRow = lrow To nRow
                            setData(vS1, 0, iRow, VAR1 & getData(vS1, 0, iRow), "", False)
                            setData(vS1, 16, iRow, VAR1 & getData(vS1, 16, iRow), "", False)
                            setData(vS1, 27, iRow, VAR1 & getData(vS1, 27, iRow), "", False)
                        Next
                    Else
                        For iRow = lrow To nRow
                            setData(vS1, 0, iRow, getData(vS1, 0, iRow), "", False)
                            setData(vS1, 16, iRow, getData(vS1, 16, iRow), "", False)
                            setData(vS1, 27, iRow, getData(vS1, 27, iRow), "", False)
                        Next
                    End If
                    ' The next block starts on the row after the boundary, and jrow flips the
                    ' prefix choice for it.
                    lrow = nRow + 1
                    jrow = jrow + 1
                End If
                nRow = nRow + 1
            Next
            ' Applies the same alternating prefix to the final, shorter block from lrow up to the
            ' last written row (nRow - 1).
            If nRow > pROW Then
                VAR1 = ""
                If jrow Mod 2 = 0 Then
                    VAR1 = " "
                    For iRow = lrow To (nRow - 1)
                        setData(vS1, 0, iRow, VAR1 & getData(vS1, 0, iRow), "", False)
                        setData(vS1, 16, iRow, VAR1 & getData(vS1, 16, iRow), "", False)
                        setData(vS1, 27, iRow, VAR1 & getData(vS1, 27, iRow), "", False)
                    Next
                Else
                    For iRow = lrow To (nRow - 1)
                        setData(vS1, 0, iRow, getData(vS1, 0, iRow), "", False)
                        setData(vS1, 16, iRow, getData(vS1, 16, iRow), "", False)
                        setData(vS1, 27, iRow, getData(vS1, 27, iRow), "", False)
                    Next
                End If
                lrow = nRow + 1
                jrow = jrow + 1
            End If
            ' Row heights are set again for every filled row, including the template row, which
            ' was never given RHEIGHT inside the loop.
            For nRow = pROW To vS1.ActiveSheet.NonEmptyRowCount - 1
                vS1.ActiveSheet.SetRowHeight(nRow, RHEIGHT)

            Next
            ' The header is redrawn after filling so its cells carry the current parameters and a
            ' fresh output time.
            Call HEADER_SETTING()
            ProgressBar1.Visible = False
            PanelP11.Visible = False
            vS1.ResumeLayout(True)

            Call SPR_END(vS1)
            Return True
        Catch ex As Exception
            ' On any error, the progress display is hidden, layout is resumed, the failure is
            ' logged and the function returns False.
            ProgressBar1.Visible = False
            PanelP11.Visible = False
            vS1.ResumeLayout(True)
            MsgLogBox(ex)
            Return False
        End Try
    End Function
    Private Sub HEADER_SETTING(Optional ByVal xTITLE As String = "")

        LEFT_HEADER_SET()
        Dim COL As Integer = 4
        Dim ROW As Integer = 9
        Dim SOP_NAME As String
        Dim CUST_NAME As String
        ' An empty customer code falls back to a generic label. Otherwise TSL15 is searched by
        ' that code, with single quotes doubled so the value stays inside the SQL literal.
        If Trim(Param_Arr(1)) <> "" Then
            TSL15.SEARCH_TSL15(True, "WHERE CODE = '" & Replace(Param_Arr(1), "'", "''") & "'")
            CUST_NAME = TSL15.D_TSL15.SNAME

        Else
            CUST_NAME = "업체"
        End If

        Dim TG_NAME As String
        ' Same lookup pattern for the item group in Param_Arr(2), with a fixed label when the code
        ' is empty.
        If Trim(Param_Arr(2)) <> "" Then
            MK_TEXTILE_GROUP.SEARCH_MK_TEXTILE_GROUP(True, "WHERE TG_CODE = '" & Replace(Param_Arr(2), "'", "''") & "'")
            TG_NAME = MK_TEXTILE_GROUP.D_MK_TEXTILE_GROUP.TG_NAME
        Else
            TG_NAME = "품목별"
        End If

        'Outhouse gubn

        If Param_Arr(8) = "1" Then
            SOP_NAME = "자체"
        ElseIf Param_Arr(8) = "2" Then
            SOP_NAME = "외주"
        Else
            SOP_NAME = "자체.외주"
        End If


        ' The assembled title goes to row 9, column 4, beside the left header block written by
        ' LEFT_HEADER_SET into rows 9–12 of column 0.
        setData(vS1, COL, ROW, "본작업 " & SOP_NAME & " A조.B조 편직부 " & CUST_NAME & " " & TG_NAME & " 일잔량관리    ", "", False)

        With vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW, COL, ROW, COL)
            .HorizontalAlignment = CellHorizontalAlignment.Center
            .VerticalAlignment = CellVerticalAlignment.Bottom
            .Font = New Font("굴림", 12, FontStyle.Bold Or FontStyle.Underline)
        End With
    End Sub


    Private Sub LEFT_HEADER_SET()
        Dim COL As Integer
        Dim ROW As Integer
        Dim xTITLE As String = ""
        Dim xSUB_TITLE As String = ""


        ' Only rows 0–4 are left-aligned here; the wider rows 0–12 get the same alignment at the
        ' end of this method.
        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 4, 0).HorizontalAlignment = CellHorizontalAlignment.Left

        COL = 0 : ROW = 9
        setData(vS1, COL, ROW, "사업장 : " & cSJNAME, "", False)

        ROW = ROW + 1
        ' The base date comes from Param_Arr(0), the same value passed as the procedure's first
        ' argument.
        setData(vS1, COL, ROW, "기준일 : " & DATE2STRINGDATE2(Param_Arr(0), ""), "", False)

        ROW = ROW + 1
        ' The print time is read from the database server, not the local clock.
        setData(vS1, COL, ROW, "출력일 : " & SQLServer_Now_Word(), "", False)

        ROW = ROW + 1
        setData(vS1, COL, ROW, "보고자 : " & Param_Arr(15), "", False)

        ' Runs after the four header rows are written, so rows 0–12 of column 0 end with no top
        ' padding, a 6-point font and left alignment.
        vS1.ActiveSheet.Cells(0, 0, 12, 0).CellPadding.Top = 0
        vS1.ActiveSheet.Cells(0, 0, 12, 0).Font = New Font("굴림", 6)
        vS1.ActiveSheet.Cells(0, 0, 12, 0).HorizontalAlignment = CellHorizontalAlignment.Left

    End Sub
    ''' <summary>
    ''' Has no checks, so every search proceeds to DATA_SEARCH01.
    ''' </summary>
    Private Function DATA_CHECK() As Boolean
        Try
            Return True
        Catch ex As Exception
            MsgLogBox(ex)
            Return False
        End Try
    End Function

    Private Function Parameter(ByVal tmpStr As String) As List(Of String)
        Dim Param_Temp() As String
        Dim iLoop As Integer
        '//파라메터 값 분리
        Param_Temp = Split(tmpStr, "^")
        For iLoop = 0 To UBound(Param_Temp)
            ' Entries are appended to the field, so a second call would add a second set after the
            ' first.
            Param_Arr.Add(Param_Temp(iLoop))
        Next

        Return Param_Arr
    End Function

    Public Overrides Sub tlbMain_Click(ByVal btn As System.Windows.Forms.ToolStripSplitButton)
        Dim nRow As Integer = vS1.ActiveSheet.ActiveRow.Index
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

        ' The fifth toolbar button is the only one with an action: it applies the stored print
        ' settings to the active sheet and then prints that sheet.
        If btn.Equals(tsbMain5) Then

            Call form_print_setting_VS1()

            vS1.PrintSheet(vS1.ActiveSheetIndex)

        End If
    End Sub
    Private Sub OpenSpreadFile(ByVal filename As String)

        Dim bExistFlag As Boolean
        Dim sFileName As String = filename
        Try
            ' Loading the .xml file replaces the grid's sheets with the saved layout; any failure
            ' is shown in a message box and the form continues with the current grid.
            bExistFlag = vS1.Open(sFileName)

        Catch ex As Exception
            MsgBoxEx(ex.Message, 0, Nothing, Nothing, Nothing, "", "", "").ToString()
        End Try

    End Sub
    Private Sub form_print_setting_VS1()
        ' 그리드 레포트 설정 
        Try

            ' When no report settings row matches xREPORT_NAME, the method returns before
            ' assigning pi. The active sheet keeps whatever PrintInfo it already had.
            If T_REPORT.SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") = False Then
                Exit Sub
            End If
            Dim RULES As New SmartPrintRulesCollection()
            ' Smart printing starts at full scale and reduces in steps of 0.01 down to 0.1,
            ' together with best-fit columns and landscape rules, to fit the sheet into one page
            ' wide (SmartPrintPagesWide = 1).
            RULES.Add(New ScaleRule(ResetOption.None, 1.0F, 0.1F, 0.01F))
            RULES.Add(New BestFitColumnRule(ResetOption.None))
            RULES.Add(New LandscapeRule(ResetOption.None))
            pi.SmartPrintRules = RULES

            With pi
                .ZoomFactor = 1.0F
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
                .ShowColumnHeader = PrintHeader.Hide
                .ShowRowHeader = PrintHeader.Hide
                .ShowColumnFooter = PrintHeader.Default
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
                ' Rows from 0 up to the stored REPEATROWEND are repeated at the top of each
                ' printed page.
                .RepeatRowStart = 0
                .SmartPrintPagesTall = 500
                .SmartPrintPagesWide = 1
                .HeaderHeight = -1
                .FooterHeight = 10
                .PrintToPdf = False
                .PdfWriteMode = PdfWriteMode.New
                .PdfWriteTo = PdfWriteTo.File
                .Margin.Top = T_REPORT.D_REPORT.MARGIN_TOP
                .Margin.Bottom = T_REPORT.D_REPORT.MARGIN_BOTTON
                .RepeatRowEnd = T_REPORT.D_REPORT.REPEATROWEND
                .Orientation = T_REPORT.D_REPORT.ORIENTATION
                .Centering = T_REPORT.D_REPORT.CENTERING
                ' Footer codes: right-aligned, 8-point font, "Page n of total".
                .Footer = "/r /fz""8"" Page /p of /pc"
                ' The later assignment wins, so the print dialog is shown along with the preview.
                .ShowPrintDialog = True
            End With

            ' The settings take effect only once this PrintInfo is assigned to the active sheet,
            ' which tlbMain_Click then prints.
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi
        Catch ex As Exception
            MsgLogBox(ex)

        End Try

    End Sub

End Class
