''' <summary>
''' Turns a caret-delimited parameter string into a printable spreadsheet report. The seventh
''' parameter chooses one of two XML layouts and column sets. Load must run in this order: Parameter
''' fills Param_Arr, which decides the layout name, the stored-procedure arguments and the header
''' text. FORM_INIT then loads the layout and clears everything below template row pROW.
''' DATA_SEARCH01 fills one sheet row per result row by copying that template row. After filling, it
''' rewrites the header, because the title depends on STYLE_NAME, which is set during the fill.
''' Print settings are read from T_REPORT by report name and applied only when toolbar button
''' tsbMain5 prints.
''' </summary>
Public Class P_RPT_KNIT_RUNNING_WEIGHT_MANAGEMENT
    ''' <summary>
    ''' Result row count plus one; when it exceeds 10000, PRG_SET is called before filling, so 12000
    ''' rows gives 12001 and triggers it.
    ''' </summary>
    Dim Dsu01 As Integer
    ''' <summary>
    ''' Shared print settings, refilled by form_print_setting_VS1 and assigned to the active sheet
    ''' before each print.
    ''' </summary>
    Dim pi As FarPoint.Win.Spread.PrintInfo = New FarPoint.Win.Spread.PrintInfo
    Dim xREPORT_NAME As String = ""
    ''' <summary>
    ''' Index of the template data row in the loaded layout: its formatting is kept and copied into
    ''' each added row, while rows after it are wiped.
    ''' </summary>
    Dim pROW As Object = 16
    Dim xSUB_GUBUN As Object = ""
    Dim REPORT_GUBN As String = ""
    Dim xGNAME As String
    ''' <summary>
    ''' Height applied to every inserted data row and again to all filled rows after the fill.
    ''' </summary>
    Dim RHEIGHT As Object = 10
    Dim XPROCEDURE As String
    ''' <summary>
    ''' Filled once by Parameter; indexes 0–6 go to the stored procedure, 0 and 3–7 also feed the
    ''' header, and 6 = "1" switches layout and columns, so the string needs at least eight pieces
    ''' or the index reads throw.
    ''' </summary>
    Dim Param_Arr As New List(Of String)
    ''' <summary>
    ''' Empty until a search in mode "1" returns rows; then holds the STYLE_NO of the last row read,
    ''' which the header title embeds.
    ''' </summary>
    Dim STYLE_NAME As String = ""

    Private Sub P_RPT_KNIT_RUNNING_WEIGHT_MANAGEMENT_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim Gstr As String = ""
        Dim GstrArr As String()

        ' Must run first: every later step reads Param_Arr. A second call would append after the
        ' existing items, leaving indexes 0–7 unchanged.
        Parameter(Pub.RPARAMETER)

        ' The same procedure serves both layouts; the mode travels as its seventh argument.
        XPROCEDURE = "[FJFQ0305_NET_STYLE]"

        ' Only the exact text "1" selects the style layout; any other value, including empty,
        ' selects the default one.
        If Param_Arr(6) = "1" Then
            xREPORT_NAME = "F_RPT_KNIT_RUNNING_WEIGHT_MANAGEMENT_STYLE"

        Else
            xREPORT_NAME = "F_RPT_KNIT_RUNNING_WEIGHT_MANAGEMENT"


        End If
        Me.Text = Me.Text & " [" & Me.Name & "]"

        FORM_INIT()

        DATA_INIT()

        DATA_SEARCH01()

    End Sub

    Private Sub FORM_INIT()
        Dim xFormFile As String

        TLS_SET(tlsMain, New Boolean() {True, True, True, True, True}, New Boolean() {False, False, False, False, True})

        grpCondHide(vS1)

        grpCond.Visible = False

        xFormFile = ""
        If System.IO.Directory.Exists(Application.StartupPath & "\") = False Then
            Exit Sub
        End If
        ' The layout file is the startup folder plus the report name plus ".xml", so each mode
        ' needs its own file there.
        xFormFile = Application.StartupPath & "\" & xREPORT_NAME
        If xFormFile = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Exit Sub
        Else
            xFormFile = xFormFile & ".xml"
            ' Load failures are shown in a message box inside OpenSpreadFile, so the clearing
            ' below still runs on whatever sheet is present.
            OpenSpreadFile(xFormFile)
        End If

        ' dataOnly = True: the template row loses its values but keeps its formatting and cell
        ' types, which later copies depend on.
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        ' dataOnly = False: every row below the template is cleared of data and formatting, so
        ' nothing from the layout leaks into the result area.
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)

        ' Runs only when the layout contains a shape named "rectangle1"; SIGN.PNG is read from the
        ' startup folder and stretched over it, and a missing file throws out of Load.
        If IsNothing(vS1.ActiveSheet.GetShape("rectangle1")) = False Then

            DirectCast(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage = New FarPoint.Win.Picture(Image.FromFile(IO.Path.Combine(Application.StartupPath, "SIGN.PNG")))
            DirectCast(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage.Style = FarPoint.Win.RenderStyle.Stretch
        End If

        ' Rows 0–10 of column 0 get a small font; LEFT_HEADER_SET later resets rows 0–12 of that
        ' column to size 6.
        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 10, 0).Font = New System.Drawing.Font("굴림", 4.5)

    End Sub

    Private Sub DATA_INIT()

        HEADER_SETTING()

    End Sub

    ''' <summary>
    ''' Resets the sheet to header plus the single template row, so rows added by a previous fill
    ''' are dropped before refilling.
    ''' </summary>
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
        ' RowCount = pROW + 1 keeps rows 0..pROW only, e.g. 17 rows when pROW is 16.
        vS1.ActiveSheet.RowCount = pROW + 1

        If DATA_CHECK() = True Then

            DATA_SEARCH01()
        End If

        TLS_SET(tlsMain, , New Boolean() {False, False, False, False, True})
    End Sub

    Private Sub vS1_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs)
        Dim Ri As Integer
        Dim Ci As Integer

        Ri = e.Row
        Ci = e.Column

        If sender.Equals(vS1) AndAlso e.Button = Windows.Forms.MouseButtons.Right Then

        End If
    End Sub

    ''' <summary>
    ''' The focus pair turns the third flag of the second toolbar array on while the grid has focus
    ''' and off when it loses it.
    ''' </summary>
    Private Sub vS1_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        Dim tRow As Integer = vS1.ActiveSheet.ActiveRow.Index

        TLS_SET(tlsMain, , New Boolean() {False, False, True, False, True})

    End Sub

    Private Sub vS1_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
        TLS_SET(tlsMain, , New Boolean() {False, False, False, False, True})
    End Sub

    ''' <summary>
    ''' The cboYSNAME/txtYSNAME pair is hidden only while the sheet at index 2 is active.
    ''' </summary>
    Private Sub vS1_ActiveSheetChanged(sender As Object, e As System.EventArgs) Handles vS1.ActiveSheetChanged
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
            Dim DR1 As DataRow = Nothing

            Dim SumErow As Integer
            Dim k As Integer
            Dim nCi As Integer

            SumErow = 0
            ' Every exit path below (empty result, success, exception) calls ResumeLayout(True),
            ' so layout is never left suspended.
            vS1.SuspendLayout()
            ProgressBar1.Visible = True
            PanelP11.Visible = True
            Dim RowCnt As Long = 1

            Dim cnt As Integer = 1
            Dim nCnt As Integer = 0
            Dim qCi As Integer = 0
            Dim pCHK As Integer = pROW
            Dim g As Integer = 0
            Dim SumTF01 As String = "0"
            Dim SumTF02 As String = "0"
            Dim SumTF03 As String = "0"

            Dim GstrP13 As String = ""
            Dim GstrP14 As String = ""
            Dim Celltype As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
            Celltype.ShrinkToFit = True

            ' The cell type is set on the template row before any copy, so every inserted row
            ' inherits shrink-to-fit text cells.
            vS1.ActiveSheet.Cells(pROW, 0, pROW, vS1.ActiveSheet.ColumnCount - 1).CellType = Celltype

            DS01 = PrcDS(XPROCEDURE, cn, Param_Arr(0), Param_Arr(1), Param_Arr(2), Param_Arr(3), Param_Arr(4), Param_Arr(5), Param_Arr(6))


            ' On an empty result the header is still rewritten so the title reflects the
            ' parameters, and False is returned with only the cleared template row left.
            If DS01.Tables(0).Rows.Count = 0 Then
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                vS1.ResumeLayout(True)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.")
                HEADER_SETTING()

                Return False
            Else
                Dsu01 = DS01.Tables(0).Rows.Count + 1

                If Dsu01 > 10000 Then
                    PRG_SET(prg, Me, Dsu01)
                End If

                ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1
            End If

            k = pROW
            nCi = 0

            vS1.ActiveSheet.ClearRange(k, 0, 1, vS1.ActiveSheet.ColumnCount, True)

            ' The template row is reset to white so copies start white; the marked total rows
            ' override this later.
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 0, k, vS1.ActiveSheet.ColumnCount - 1).BackColor = Color.FromArgb(255, 255, 255)


            ' Column 0 merges equal neighbours always; Restricted columns merge only where the
            ' column to their left is merged, so merging nests from column 0 through 7 (style
            ' mode) or 8.
            If Param_Arr(6) = "1" Then
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, FarPoint.Win.Spread.Model.MergePolicy.Always)
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(2, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(3, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(4, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(5, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(6, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(7, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            Else
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, FarPoint.Win.Spread.Model.MergePolicy.Always)
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(2, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(3, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(4, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(5, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(6, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(7, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
                vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(8, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            End If

            k = pROW

            ' The first result row is written into the template row itself; each later one is
            ' inserted below it and given a copy of the template row.
            For Each DR1 In DS01.Tables(0).Rows


                If k > pROW Then

                    vS1.ActiveSheet.AddRows(k, 1)
                    vS1.ActiveSheet.SetRowHeight(k, RHEIGHT)
                    ' dataOnly = False copies formatting, cell types and values from the template
                    ' row; the ClearRange that follows removes the copied values.
                    vS1.ActiveSheet.CopyRange(pROW, 0, k, 0, 1, vS1.ActiveSheet.ColumnCount, False)


                    vS1.ActiveSheet.ClearRange(k, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                End If
                setData(vS1, 0, k, DR1("TF_NAME"), , False)
                setData(vS1, 1, k, DR1("TFS_NAME"), , False)
                setData(vS1, 2, k, DR1("YARN_GUBUN"), , False)
                setData(vS1, 3, k, DR1("COMBO_NAME"), , False)
                setData(vS1, 4, k, DR1("LOT_NO"), , False)


                ' Style mode: columns 5–9 hold MACH_NAME and four numeric fields; outside the
                ' total row a zero is shown as a blank cell.
                If Param_Arr(6) = "1" Then
                    setData(vS1, 5, k, DR1("MACH_NAME"), , False)


                    ' Compares the TF_NAME just written to column 0; only the row marked "Z계"
                    ' keeps literal zeros.
                    If Trim(getData(vS1, 0, k)) = "Z계" Then
                        setData(vS1, 6, k, DR1("ROLL_KG"), , False)
                        setData(vS1, 7, k, DR1("THIS_COUNT"), , False)
                        setData(vS1, 8, k, DR1("WEIGHT"), , False)
                        setData(vS1, 9, k, DR1("ROLL_KG2"), , False)
                    Else
                        setData(vS1, 6, k, IIf(DR1("ROLL_KG") = 0, "", DR1("ROLL_KG")), , False)
                        setData(vS1, 7, k, IIf(DR1("THIS_COUNT") = 0, "", DR1("THIS_COUNT")), , False)
                        setData(vS1, 8, k, IIf(DR1("WEIGHT") = 0, "", DR1("WEIGHT")), , False)
                        setData(vS1, 9, k, IIf(DR1("ROLL_KG2") = 0, "", DR1("ROLL_KG2")), , False)
                    End If

                    ' Overwritten on every row, so the header ends up showing the STYLE_NO of the
                    ' last row.
                    STYLE_NAME = DR1("STYLE_NO")


                Else


                    ' Default mode: columns 5–9 take COM_NAME, a single space, STYLE_NO, FT_NAME2
                    ' and MACH_NAME.
                    setData(vS1, 5, k, DR1("COM_NAME"), , False)
                    setData(vS1, 6, k, " ", , False)
                    setData(vS1, 7, k, DR1("STYLE_NO"), , False)
                    setData(vS1, 8, k, DR1("FT_NAME2"), , False)
                    setData(vS1, 9, k, DR1("MACH_NAME"), , False)

                    ' Columns 10–15 share one rule. If the value has anything besides slashes and
                    ' spaces, it is left-aligned. Padding is 3 when the first "/" is at 1-based
                    ' position 6 or later, otherwise 7. "12345/6" gives position 6 and padding 3.
                    ' "12/3" gives 2, and a value with no slash gives 0; both get padding 7.
                    ' Values made only of slashes and spaces are centred with no padding.
                    If Replace(Replace(DR1("LL_F"), "/", ""), " ", "") <> "" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 10, k, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left


                        If InStr(1, DR1("LL_F"), "/") >= 6 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 10, k, 10).CellPadding.Left = 3
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 10, k, 10).CellPadding.Left = 7
                        End If


                        setData(vS1, 10, k, DR1("LL_F"), , False)
                    Else
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 10, k, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 10, k, 10).CellPadding.Left = 0
                        setData(vS1, 10, k, DR1("LL_F"), , False)
                    End If

                    ' Same alignment rule as column 10, applied to LL_T in column 11.
                    If Replace(Replace(DR1("LL_T"), "/", ""), " ", "") <> "" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 11, k, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left


                        If InStr(1, DR1("LL_T"), "/") >= 6 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 11, k, 11).CellPadding.Left = 3
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 11, k, 11).CellPadding.Left = 7
                        End If

                        setData(vS1, 11, k, DR1("LL_T"), , False)
                    Else
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 11, k, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 11, k, 11).CellPadding.Left = 0
                        setData(vS1, 11, k, DR1("LL_T"), , False)
                    End If


                    ' Same rule for LL_D in column 12.
                    If Replace(Replace(DR1("LL_D"), "/", ""), " ", "") <> "" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 12, k, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left

                        If InStr(1, DR1("LL_D"), "/") >= 6 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 12, k, 12).CellPadding.Left = 3
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 12, k, 12).CellPadding.Left = 7
                        End If

                        setData(vS1, 12, k, DR1("LL_D"), , False)
                    Else
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 12, k, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 12, k, 12).CellPadding.Left = 0
                        setData(vS1, 12, k, DR1("LL_D"), , False)
                    End If

                    ' Same rule for LL_C in column 13.
                    If Replace(Replace(DR1("LL_C"), "/", ""), " ", "") <> "" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 13, k, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left

                        If InStr(1, DR1("LL_C"), "/") >= 6 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 13, k, 13).CellPadding.Left = 3
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 13, k, 13).CellPadding.Left = 7
                        End If
                        setData(vS1, 13, k, DR1("LL_C"), , False)
                    Else
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 13, k, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 13, k, 13).CellPadding.Left = 0
                        setData(vS1, 13, k, DR1("LL_C"), , False)
                    End If

                    ' Same rule for LL_B in column 14.
                    If Replace(Replace(DR1("LL_B"), "/", ""), " ", "") <> "" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 14, k, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left

                        If InStr(1, DR1("LL_B"), "/") >= 6 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 14, k, 14).CellPadding.Left = 3
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 14, k, 14).CellPadding.Left = 7
                        End If
                        setData(vS1, 14, k, DR1("LL_B"), , False)
                    Else
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 14, k, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 14, k, 14).CellPadding.Left = 0
                        setData(vS1, 14, k, DR1("LL_B"), , False)
                    End If

                    ' Same rule for T_SP in column 15.
                    If Replace(Replace(DR1("T_SP"), "/", ""), " ", "") <> "" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 15, k, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left


                        If InStr(1, DR1("T_SP"), "/") >= 6 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 15, k, 15).CellPadding.Left = 3
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 15, k, 15).CellPadding.Left = 7
                        End If

                        setData(vS1, 15, k, DR1("T_SP"), , False)
                    Else
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 15, k, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 15, k, 15).CellPadding.Left = 0
                        setData(vS1, 15, k, DR1("T_SP"), , False)
                    End If

                    ' Columns 16–17 show THIS_COUNT and WEIGHT, blanked when zero except on the
                    ' marked total row.
                    If Trim(getData(vS1, 0, k)) = "Z계" Then
                        setData(vS1, 16, k, DR1("THIS_COUNT"), , False)
                        setData(vS1, 17, k, DR1("WEIGHT"), , False)

                    Else
                        setData(vS1, 16, k, IIf(DR1("THIS_COUNT") = 0, "", DR1("THIS_COUNT")), , False)
                        setData(vS1, 17, k, IIf(DR1("WEIGHT") = 0, "", DR1("WEIGHT")), , False)
                    End If
                End If

                ' The marked row is coloured across all columns and relabelled "계". Its label
                ' spans 5 columns in style mode (0–4) and 9 otherwise (0–8). In default mode
                ' column 8 is blanked because the span covers it.
                If Trim(DR1("TF_NAME")) = "Z계" Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 0, k, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT11
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(k, 0, k, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    setData(vS1, 0, k, "계", , False)
                    If Param_Arr(6) = "1" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(k, 0, 1, 5)
                    Else
                        vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(k, 0, 1, 9)
                    End If

                    If Param_Arr(6) <> "1" Then setData(vS1, 8, k, " ", , False)
                End If

                GstrP13 = Trim(DR1(g + 1))

                ' Rows are grouped in blocks of 60 counted from pROW: with pROW 16 the first block
                ' ends at k = 75, since (75 - 16 + 1) Mod 60 = 0, and the next at 135.
                If k > pROW And ((k - pROW) + 1) Mod 60 = 0 Then
                    Dim itvb As String = ""

                    ' Even-numbered blocks get a trailing space appended to column 0, odd ones
                    ' keep their text; equal labels in adjacent blocks then differ, so the Always
                    ' merge of column 0 breaks at each block boundary.
                    If nCnt Mod 2 = 0 Then
                        itvb = " "

                        For nCi = pCHK To k
                            setData(vS1, 0, nCi, getData(vS1, 0, nCi) & itvb, , False)
                        Next

                    Else

                        For nCi = pCHK To k
                            setData(vS1, 0, nCi, getData(vS1, 0, nCi), , False)
                        Next

                    End If
                    ' The next block starts on the row after this one.
                    pCHK = k + 1
                    nCnt += 1
                End If
                k = k + 1

            Next

            ' Handles the last, partial block; k is now one past the last written row, so the
            ' range ends at k - 1. When the row count is an exact multiple of 60, pCHK equals k
            ' and the loop does nothing.
            If k > pROW Then
                Dim itvb As String = ""

                If nCnt Mod 2 = 0 Then
                    itvb = " "

                    For nCi = pCHK To k - 1
                        setData(vS1, 0, nCi, getData(vS1, 0, nCi) & itvb, , False)
                    Next

                Else

                    For nCi = pCHK To k - 1
                        setData(vS1, 0, nCi, getData(vS1, 0, nCi), , False)
                    Next

                End If


                pCHK = k + 1
                nCnt += 1
            End If


            ' Heights are reapplied from the template row down to the last non-empty row, covering
            ' the first row, which was never inserted.
            For i As Integer = pROW To vS1.ActiveSheet.NonEmptyRowCount - 1
                vS1.ActiveSheet.SetRowHeight(i, RHEIGHT)
            Next


            ' Rewritten after the fill because the style-mode title contains STYLE_NAME taken from
            ' the data.
            HEADER_SETTING()

            ProgressBar1.Visible = False
            PanelP11.Visible = False
            vS1.ResumeLayout(True)

            SPR_END(vS1)

            Return True

        Catch ex As Exception

            ' On any exception the progress UI is hidden and layout resumed; rows already written
            ' stay on the sheet.
            ProgressBar1.Visible = False
            PanelP11.Visible = False
            vS1.ResumeLayout(True)
            MsgLogBox(ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes the report title into row 9, column 2, after LEFT_HEADER_SET writes the left-hand
    ''' labels in column 0.
    ''' </summary>
    Private Sub HEADER_SETTING(Optional xTITLE As String = "")
        Dim x As Integer
        Dim y As Integer

        LEFT_HEADER_SET()

        x = 2
        y = 9

        Dim Gstr2 As String

        ' A non-empty Param_Arr(3) contributes its second character, e.g. "A1" gives "생산1과"; empty
        ' gives "편직부".
        If Param_Arr(3) <> "" Then
            Gstr2 = "생산" & Mid(Param_Arr(3), 2, 1) & "과"
        Else
            Gstr2 = "편직부"
        End If

        Dim Gstr3 As String

        If Param_Arr(4) <> "" Then
            ' Looks up TG_NAME for the code in Param_Arr(4), doubling single quotes so the code
            ' stays inside the SQL literal.
            MK_TEXTILE_GROUP.SEARCH_MK_TEXTILE_GROUP(True, "WHERE TG_CODE = '" & Replace(Param_Arr(4), "'", "''") & "'")
            Gstr3 = " " & MK_TEXTILE_GROUP.D_MK_TEXTILE_GROUP.TG_NAME
        Else
            Gstr3 = ""
        End If


        Dim Gstr5 As String

        ' "A" and "B" name one shift; any other value, including empty, names both.
        If Param_Arr(5) = "A" Then
            Gstr5 = "A조"
        ElseIf Param_Arr(5) = "B" Then
            Gstr5 = "B조"
        Else
            Gstr5 = "A조.B조"
        End If


        ' Style mode puts STYLE_NAME in the title; default mode puts the department text from
        ' Gstr2 there instead.
        If Param_Arr(6) = "1" Then
            setData(vS1, x, y, "본작업 자체 " & Gstr5 & " 가동" & Gstr3 & " S/#." & STYLE_NAME & " 일절중량관리", , False)
        Else
            setData(vS1, x, y, "본작업 자체 " & Gstr5 & " " & Gstr2 & " 가동" & Gstr3 & " 일절중량관리", , False)
        End If

        With vS1.Sheets(vS1.ActiveSheetIndex).Cells(y, x, y, x)
            .HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            .VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
            .Font = New System.Drawing.Font("굴림", 12, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        End With
    End Sub

    ''' <summary>
    ''' Fills rows 9–12 of column 0 with site name, formatted base date from Param_Arr(0), current
    ''' server time and Param_Arr(7), then formats rows 0–12 of that column.
    ''' </summary>
    Private Sub LEFT_HEADER_SET()

        Dim rCnt As Integer
        Dim gTEXT As String = ""
        Dim GTEXT2 As String = ""


        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 4, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        setData(vS1, 0, 9, "사업장 : " & cSJNAME, , False)
        setData(vS1, 0, 10, "기준일 : " & DATE2STRINGDATE2(Param_Arr(0)), , False)
        setData(vS1, 0, 11, "출력일 : " & SQLServer_Now_Word(), , False)
        setData(vS1, 0, 12, "보고자 : " & Param_Arr(7), , False)

        vS1.ActiveSheet.Cells(0, 0, 12, 0).CellPadding.Top = 0
        vS1.ActiveSheet.Cells(0, 0, 12, 0).Font = New System.Drawing.Font("굴림", 6)
        vS1.ActiveSheet.Cells(0, 0, 12, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left

    End Sub

    Private Function DATA_CHECK() As Boolean
        Try

            Return True

        Catch ex As Exception

            MsgLogBox(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Splits on "^" and appends every piece, empty ones included, so "a^^b" adds three entries. It
    ''' returns the same shared list rather than a new one.
    ''' </summary>
    Private Function Parameter(ByVal tmpStr As String) As List(Of String)
        Dim strArr As String()

        strArr = Split(tmpStr, "^")

        For jRow As Integer = 0 To UBound(strArr)
            Param_Arr.Add(strArr(jRow))
        Next

        Return Param_Arr
    End Function

    ''' <summary>
    ''' Of the toolbar buttons checked here, only tsbMain5 does anything: it builds print settings
    ''' and prints the active sheet.
    ''' </summary>
    Public Overrides Sub tlbMain_Click(ByVal btn As System.Windows.Forms.ToolStripSplitButton)
        Dim tRow As Integer = vS1.ActiveSheet.ActiveRow.Index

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

            ' Settings must be applied before PrintSheet; if the report lookup fails they are not
            ' assigned and the sheet prints with whatever PrintInfo it already has.
            form_print_setting_VS1()

            vS1.PrintSheet(vS1.ActiveSheetIndex)

        End If

    End Sub

    ''' <summary>
    ''' Errors from opening the layout are shown to the user rather than rethrown, so the caller
    ''' continues.
    ''' </summary>
    Private Sub OpenSpreadFile(ByVal filename As String)
        Dim fileName1 As String = filename

        Try
            Dim bResult As Boolean = vS1.Open(fileName1)
        Catch ex As Exception
            MsgBoxEx(ex.Message()).ToString()

        End Try

    End Sub
    ''' <summary>
    ''' Builds print settings for the active sheet from the T_REPORT row whose REPORT_NAME equals
    ''' xREPORT_NAME; it exits without changes when no such row is found.
    ''' </summary>
    Private Sub form_print_setting_VS1()

        Dim schrule As FarPoint.Win.Spread.SmartPrintRulesCollection

        Try
            If T_REPORT.SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") = False Then Exit Sub

            schrule = New FarPoint.Win.Spread.SmartPrintRulesCollection
            ' Smart print may scale from 1.0 down to 0.1 in 0.01 steps, best-fit columns and
            ' switch to landscape to fit the page.
            Call schrule.Add(New FarPoint.Win.Spread.ScaleRule(FarPoint.Win.Spread.ResetOption.None, 1.0F, 0.1F, 0.01F))
            Call schrule.Add(New FarPoint.Win.Spread.BestFitColumnRule(FarPoint.Win.Spread.ResetOption.None))
            Call schrule.Add(New FarPoint.Win.Spread.LandscapeRule(FarPoint.Win.Spread.ResetOption.None))

            pi.SmartPrintRules = schrule
            With pi
                .ZoomFactor = 1.0F
                .FirstPageNumber = CLng(1)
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
                .ShowColumnHeader = FarPoint.Win.Spread.PrintHeader.Hide
                .ShowRowHeader = FarPoint.Win.Spread.PrintHeader.Hide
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
                ' Rows 0 through REPEATROWEND from the report row repeat at the top of each
                ' printed page.
                .RepeatRowStart = 0
                .SmartPrintPagesTall = 500

                ' Forces the output one page wide while allowing up to 500 pages tall.
                .SmartPrintPagesWide = 1
                .HeaderHeight = -1
                .FooterHeight = 10

                .PrintToPdf = False
                .PdfWriteMode = FarPoint.Win.Spread.PdfWriteMode.New
                .PdfWriteTo = FarPoint.Win.Spread.PdfWriteTo.File

                .Margin.Top = CInt(T_REPORT.D_REPORT.MARGIN_TOP)
                .Margin.Bottom = CInt(T_REPORT.D_REPORT.MARGIN_BOTTON)

                .RepeatRowEnd = CInt(T_REPORT.D_REPORT.REPEATROWEND)
                .Orientation = CInt(T_REPORT.D_REPORT.ORIENTATION)
                .Centering = CInt(T_REPORT.D_REPORT.CENTERING)

                ' FarPoint footer codes: right-aligned, font size 8, showing "Page" with the
                ' current page number and the page count.
                .Footer = "/r /fz""8"" Page /p" & " " & "of" & " " & "/pc"

                ' This later assignment overrides the False set above, so the print dialog is
                ' shown, along with the preview enabled earlier.
                .ShowPrintDialog = True

            End With
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi

        Catch ex As Exception
            MsgLogBox(ex)

        End Try

    End Sub

End Class
