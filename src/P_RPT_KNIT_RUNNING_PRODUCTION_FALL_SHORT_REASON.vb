' Loads a spreadsheet report layout from an XML file, fills it with the rows of one stored
' procedure, and prints it. On Load the caret-separated parameter string is split into Param_Arr.
' Then FORM_INIT opens the layout and writes column headings, DATA_INIT writes the header text,
' and DATA_SEARCH01 copies procedure rows into the sheet from row pROW downward. Param_Arr(4)
' picks which grouping column comes first, and Param_Arr(5) picks between two layouts whose
' quantity columns sit one column apart. The print button rebuilds the shared PrintInfo from
' report settings loaded by name, then prints the active sheet.
Imports FarPoint.Win.Spread
Public Class P_RPT_KNIT_RUNNING_PRODUCTION_FALL_SHORT_REASON
    Inherits B_PFP1
    ''' <summary>
    ''' Record count plus one, set after a search; progress setup through PRG_SET happens only when
    ''' it exceeds 10000.
    ''' </summary>
    Dim Dsu01 As Integer                            'DS 건수
    ''' <summary>
    ''' One PrintInfo kept for the form's lifetime and refilled by form_print_setting_VS1 before
    ''' each print.
    ''' </summary>
    Dim pi As New FarPoint.Win.Spread.PrintInfo
    ''' <summary>
    ''' Chosen in Load from Param_Arr(5); used both as the layout file name (plus ".xml") and as the
    ''' key for the print-settings lookup.
    ''' </summary>
    Dim xREPORT_NAME As String = ""
    ''' <summary>
    ''' First data row, which also serves as the template row for every later data row; column
    ''' headings go one row above it (14), and header text sits in rows 9 to 12.
    ''' </summary>
    Dim pROW = 15
    Dim xSUB_GUBUN = ""
    Dim REPORT_GUBN As String = ""
    Dim xGNAME As String
    ''' <summary>
    ''' Height applied to every data row, both when rows are inserted and again after the fill.
    ''' </summary>
    Dim RHEIGHT = 10
    Dim XPROCEDURE As String
    ''' <summary>
    ''' Filled by Parameter and then read by index 0 through 8 across the form; Parameter only
    ''' appends, so it must run exactly once per form.
    ''' </summary>
    Dim Param_Arr As New List(Of String)
    Private Sub P_RPT_KNIT_RUNNING_PRODUCTION_FALL_SHORT_REASON_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim i As Integer

        ' Must run before anything else here, because the next line and all three init steps read
        ' Param_Arr.
        Parameter(M_L_VAR.Pub.RPARAMETER)

        XPROCEDURE = "[FJFQ0304_MACH_WORK]"

        ' An empty group code selects the cover layout, whose extra "AB" column shifts the
        ' quantity columns one place right; HEADER_SETTING labels this case "A조.B조".
        If Param_Arr(5) = "" Then
            xREPORT_NAME = "F_RPT_KNIT_RUNNING_PRODUCTION_FALL_SHORT_REASON_COVER"
        Else
            xREPORT_NAME = "F_RPT_KNIT_RUNNING_PRODUCTION_FALL_SHORT_REASON"
        End If

        Text = Text & " [" & Me.Name & "]"

        ' Order matters: the layout must be opened before headings, header text and data are
        ' written into it.
        FORM_INIT()

        DATA_INIT()

        DATA_SEARCH01()

    End Sub

    Private Sub FORM_INIT()

        Dim ReportFile As String = ""

        'TOOLBAR
        TLS_SET(tlsMain, New Boolean() {True, True, True, True, True}, New Boolean() {False, False, False, False, True})
        '추가 버튼 숨기기
        grpCondHide(vS1)
        grpCond.Visible = False

        '레포트 파일 체크하기
        ReportFile = ""
        ' If the startup folder is missing, nothing is opened and the headings below are never
        ' written.
        If Not System.IO.Directory.Exists(Application.StartupPath & "\") Then
            Exit Sub
        Else
            ReportFile = Application.StartupPath & "\" & xREPORT_NAME
        End If


        If ReportFile = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Exit Sub
        End If

        ' The layout name has no extension, so ".xml" is added here, e.g. the cover layout becomes
        ' "...FALL_SHORT_REASON_COVER.xml".
        ReportFile = ReportFile & ".xml"

        OpenSpreadFile(ReportFile)

        ' Clears only the values of the template row so its formatting survives; DATA_SEARCH01
        ' copies that formatting into each new row.
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        ' Everything below the template row is cleared, formatting included, so a reopened layout
        ' starts with just the template.
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)

        ' Only layouts that contain the shape "rectangle1" get the stretched SIGN.PNG image from
        ' the startup folder.
        If Not IsNothing(vS1.ActiveSheet.GetShape("rectangle1")) Then
            CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage = New FarPoint.Win.Picture(Image.FromFile(IO.Path.Combine(Application.StartupPath, "SIGN.PNG")))
            CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage.Style = FarPoint.Win.RenderStyle.Stretch
        End If

        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 10, 0).Font = New Font("굴림", 4.5)

        ' Heading order must match the data order in DATA_SEARCH01: "1" puts the department first,
        ' "2" the item first, and any other value the person first.
        If Param_Arr(4) = "1" Then
            M_SPREAD.setData(vS1, 0, pROW - 1, "생산과", "", False)
            M_SPREAD.setData(vS1, 1, pROW - 1, "품목", "", False)
            M_SPREAD.setData(vS1, 2, pROW - 1, "호기", "", False)
        ElseIf Param_Arr(4) = "2" Then
            M_SPREAD.setData(vS1, 0, pROW - 1, "품목", "", False)
            M_SPREAD.setData(vS1, 1, pROW - 1, "생산과", "", False)
            M_SPREAD.setData(vS1, 2, pROW - 1, "호기", "", False)
        Else
            M_SPREAD.setData(vS1, 0, pROW - 1, "개인", "", False)
            M_SPREAD.setData(vS1, 1, pROW - 1, "품목", "", False)
            M_SPREAD.setData(vS1, 2, pROW - 1, "호기", "", False)
        End If

        ' Cover layout: target, produced and shortfall sit in columns 10 to 12; the other layout
        ' has no "AB" column, so they sit in 9 to 11.
        If Param_Arr(5) = "" Then
            M_SPREAD.setData(vS1, 10, pROW - 1, "목표량", "", False)
            M_SPREAD.setData(vS1, 11, pROW - 1, "생산량", "", False)
            M_SPREAD.setData(vS1, 12, pROW - 1, "미달량", "", False)
        Else
            M_SPREAD.setData(vS1, 9, pROW - 1, "목표량", "", False)
            M_SPREAD.setData(vS1, 10, pROW - 1, "생산량", "", False)
            M_SPREAD.setData(vS1, 11, pROW - 1, "미달량", "", False)
        End If

    End Sub

    Private Sub DATA_INIT()
        ' Only the header text is rebuilt here; the data itself is loaded by DATA_SEARCH01 in
        ' Load.
        HEADER_SETTING()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        ' Clears the template row's values and everything below it, then cuts the sheet back to
        ' pROW+1 rows so a new search starts from the template alone.
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
        vS1.ActiveSheet.RowCount = pROW + 1

        '데이터 체크 후 데이터 검색
        If DATA_CHECK() Then DATA_SEARCH01()
        '조회 후 툴바 작업
        TLS_SET(tlsMain, Nothing, New Boolean() {False, False, False, False, True})


    End Sub

    ''' <summary>
    ''' Uses the clicked row and column; a right click on vS1 falls into a branch with no
    ''' statements.
    ''' </summary>
    Private Sub vS1_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs)
        Dim pROW As Integer = e.Row
        Dim pCOL As Integer = e.Column

        '오른쪽 클릭 
        If sender.Equals(vS1) Then
            If e.Button = Windows.Forms.MouseButtons.Right Then


            End If
        End If


    End Sub

    Private Sub vS1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pROW_IDX As Integer = vS1.ActiveSheet.ActiveRow.Index

        'TOOLBAR
        TLS_SET(tlsMain, Nothing, New Boolean() {False, False, True, False, True})


    End Sub

    Private Sub vS1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        'TOOLBAR
        TLS_SET(tlsMain, Nothing, New Boolean() {False, False, False, False, True})


    End Sub

    Private Sub vS1_ActiveSheetChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles vS1.ActiveSheetChanged

        ' ActiveSheetIndex is compared with "2" after implicit conversion, so the third sheet
        ' (index 2) hides the cboYSNAME and txtYSNAME controls and every other sheet shows them.
        If vS1.ActiveSheetIndex = "2" Then
            cboYSNAME.Visible = False
            txtYSNAME.Visible = False
        Else
            cboYSNAME.Visible = True
            txtYSNAME.Visible = True
        End If

    End Sub

    '-----------------------------------------------------------------------
    'DATA SEARCH
    '-----------------------------------------------------------------------
    Private Function DATA_SEARCH01() As Boolean

        Try
            Dim DataROW As DataRow = Nothing
            Dim rowindex As Integer = 0

            ' Layout is suspended during the fill; each exit path (no rows, success, exception)
            ' resumes it and hides the progress controls.
            vS1.SuspendLayout()
            ProgressBar1.Visible = True
            PanelP11.Visible = True

            Dim datarowindex As Long = 1
            Dim CELL As Integer = 1
            Dim i As Integer = 0
            Dim SROW As Integer = 0
            Dim xROW As Integer = pROW
            Dim cellcnt As Integer = 0

            Dim BEFORE_GROUP As String = "0"
            Dim BEFORE_GROUP2 As String = "0"
            Dim BEFORE_GROUP3 As String = "0"
            Dim BEFORE_ITEM As String = ""
            Dim BEFORE_PACKNO As String = ""
            Dim pARITH_NAME As String
            Dim iROW As Integer

            ' Shrink-to-fit text cells are set on the template row, so every copied row inherits
            ' them.
            Dim TXC As New FarPoint.Win.Spread.CellType.TextCellType
            TXC.ShrinkToFit = True

            vS1.ActiveSheet.Cells(pROW, 0, pROW, vS1.ActiveSheet.ColumnCount - 1).CellType = TXC
            ' Param_Arr(0) to (7) go to the procedure in order; Param_Arr(8) is used only for the
            ' reporter label. The result is stored in the shared M_L_VAR.DS01.
            M_L_VAR.DS01 = M_G_DB.PrcDS(XPROCEDURE, cn, Param_Arr(0), Param_Arr(1), Param_Arr(2), Param_Arr(3), Param_Arr(4), Param_Arr(5), Param_Arr(6), Param_Arr(7))
            ' With no rows, the user is told no data matches, the header is redrawn, and False is
            ' returned without touching the template row.
            If DS01.Tables(0).Rows.Count = 0 Then
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                vS1.ResumeLayout(True)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.")
                Call HEADER_SETTING()
                Return False
            Else
                Dsu01 = DS01.Tables(0).Rows.Count + 1
                If Dsu01 > 10000 Then
                    Call PRG_SET(prg, Me, Dsu01)
                End If
            End If

            ProgressBar1.Maximum = M_L_VAR.DS01.Tables(0).Rows.Count + 1

            rowindex = pROW
            SROW = 0
            vS1.ActiveSheet.ClearRange(rowindex, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 0, rowindex, vS1.ActiveSheet.ColumnCount - 1).BackColor = Color.FromArgb(255, 255, 255)

            ' Column 0 merges equal neighbouring values freely; columns 1 and 2 use Restricted, so
            ' their repeated values merge only inside a block that is merged in the column to
            ' their left.
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, FarPoint.Win.Spread.Model.MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(2, FarPoint.Win.Spread.Model.MergePolicy.Restricted)

            rowindex = pROW
            For Each DataROW In M_L_VAR.DS01.Tables(0).Rows

                ' The first record is written into the template row itself. Each later record
                ' inserts a row, copies the template's formatting into it, then clears values
                ' only, so every data row looks like the template.
                If rowindex > pROW Then
                    vS1.ActiveSheet.AddRows(rowindex, 1)
                    vS1.ActiveSheet.SetRowHeight(rowindex, RHEIGHT)
                    vS1.ActiveSheet.CopyRange(pROW, 0, rowindex, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.ClearRange(rowindex, 0, 1, vS1.ActiveSheet.ColumnCount, True)

                End If

                ' Same three-way order as the headings in FORM_INIT; mismatched order here would
                ' put names under the wrong headings.
                If Param_Arr(4) = "1" Then
                    M_SPREAD.setData(vS1, 0, rowindex, DataROW("FT_NAME"), "", False)
                    M_SPREAD.setData(vS1, 1, rowindex, DataROW("TG_NAME"), "", False)
                    M_SPREAD.setData(vS1, 2, rowindex, DataROW("MACH_NAME"), "", False)
                ElseIf Param_Arr(4) = "2" Then
                    M_SPREAD.setData(vS1, 0, rowindex, DataROW("TG_NAME"), "", False)
                    M_SPREAD.setData(vS1, 1, rowindex, DataROW("FT_NAME"), "", False)
                    M_SPREAD.setData(vS1, 2, rowindex, DataROW("MACH_NAME"), "", False)
                Else
                    M_SPREAD.setData(vS1, 0, rowindex, DataROW("EMP_KNAME"), "", False)
                    M_SPREAD.setData(vS1, 1, rowindex, DataROW("TG_NAME"), "", False)
                    M_SPREAD.setData(vS1, 2, rowindex, DataROW("MACH_NAME"), "", False)
                End If

                ' Cover layout: columns 3 to 8 are descriptive fields including "AB", 9 is RPM, 10
                ' target, 11 produced, 12 shortfall and 13 the remark.
                If Param_Arr(5) = "" Then
                    M_SPREAD.setData(vS1, 3, rowindex, DataROW("AB"), "", False)
                    M_SPREAD.setData(vS1, 4, rowindex, DataROW("COM_NAME"), "", False)
                    M_SPREAD.setData(vS1, 5, rowindex, DataROW("STYLE_NO"), "", False)
                    M_SPREAD.setData(vS1, 6, rowindex, DataROW("BODY_GUBN"), "", False)
                    M_SPREAD.setData(vS1, 7, rowindex, DataROW("WS_SNAME"), "", False)
                    M_SPREAD.setData(vS1, 8, rowindex, DataROW("GUBUN_NAME"), "", False)

                    ' A total row is recognised by "합계" or "소계" in column 0 or "계" in column 1,
                    ' read back from what was just written; total rows show zero target and
                    ' produced values, while detail rows show zero as blank.
                    If Trim(M_SPREAD.getData(vS1, 0, rowindex)) = "합계" Or Trim(M_SPREAD.getData(vS1, 0, rowindex)) = "소계" Or Trim(M_SPREAD.getData(vS1, 1, rowindex)) = "계" Then
                        M_SPREAD.setData(vS1, 9, rowindex, IIf(DataROW("RPM") = 0, "", DataROW("RPM")), "", False)
                        M_SPREAD.setData(vS1, 10, rowindex, DataROW("TARGET_QTY"), "", False)
                        M_SPREAD.setData(vS1, 11, rowindex, DataROW("MAKE_QTY"), "", False)

                        ' The colour comes from the column at position 12 in the result, while the
                        ' text comes from "MIDAL_QTY". A value of 25 shows as "+25" in blue, -10
                        ' as "-10" in red, and 0 in black.
                        If CDec(DataROW(12)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 12, rowindex, 12).ForeColor = Color.Blue
                            M_SPREAD.setData(vS1, 12, rowindex, "+" & DataROW("MIDAL_QTY"), "", False)
                        ElseIf CDec(DataROW(12) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 12, rowindex, 12).ForeColor = Color.Red
                            M_SPREAD.setData(vS1, 12, rowindex, DataROW("MIDAL_QTY"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 12, rowindex, 12).ForeColor = Color.Black
                            M_SPREAD.setData(vS1, 12, rowindex, DataROW("MIDAL_QTY"), "", False)
                        End If
                    Else
                        M_SPREAD.setData(vS1, 9, rowindex, IIf(DataROW("RPM") = 0, "", DataROW("RPM")), "", False)
                        M_SPREAD.setData(vS1, 10, rowindex, IIf(DataROW("TARGET_QTY") = 0, "", DataROW("TARGET_QTY")), "", False)
                        M_SPREAD.setData(vS1, 11, rowindex, IIf(DataROW("MAKE_QTY") = 0, "", DataROW("MAKE_QTY")), "", False)

                        If CDec(DataROW(12)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 12, rowindex, 12).ForeColor = Color.Blue
                            M_SPREAD.setData(vS1, 12, rowindex, "+" & DataROW("MIDAL_QTY"), "", False)
                        ElseIf CDec(DataROW(12) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 12, rowindex, 12).ForeColor = Color.Red
                            M_SPREAD.setData(vS1, 12, rowindex, DataROW("MIDAL_QTY"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 12, rowindex, 12).ForeColor = Color.Black
                            ' Only detail rows blank out a zero shortfall; total rows above keep
                            ' the 0.
                            M_SPREAD.setData(vS1, 12, rowindex, IIf(DataROW("MIDAL_QTY") = 0, "", DataROW("MIDAL_QTY")), "", False)
                        End If

                    End If

                    M_SPREAD.setData(vS1, 13, rowindex, DataROW("REMK"), "", False)
                Else
                    ' Non-cover layout: everything moves one column left because there is no "AB"
                    ' field, so shortfall lands in 11 and the remark in 12.
                    M_SPREAD.setData(vS1, 3, rowindex, DataROW("COM_NAME"), "", False)
                    M_SPREAD.setData(vS1, 4, rowindex, DataROW("STYLE_NO"), "", False)
                    M_SPREAD.setData(vS1, 5, rowindex, DataROW("BODY_GUBN"), "", False)
                    M_SPREAD.setData(vS1, 6, rowindex, DataROW("WS_SNAME"), "", False)
                    M_SPREAD.setData(vS1, 7, rowindex, DataROW("GUBUN_NAME"), "", False)
                    If Trim(M_SPREAD.getData(vS1, 0, rowindex)) = "합계" Or Trim(M_SPREAD.getData(vS1, 0, rowindex)) = "소계" Or Trim(M_SPREAD.getData(vS1, 1, rowindex)) = "계" Then
                        M_SPREAD.setData(vS1, 8, rowindex, IIf(DataROW("RPM") = 0, "", DataROW("RPM")), "", False)
                        M_SPREAD.setData(vS1, 9, rowindex, DataROW("TARGET_QTY"), "", False)
                        M_SPREAD.setData(vS1, 10, rowindex, DataROW("MAKE_QTY"), "", False)

                        If CDec(DataROW(12)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 11, rowindex, 11).ForeColor = Color.Blue
                            M_SPREAD.setData(vS1, 11, rowindex, "+" & DataROW("MIDAL_QTY"), "", False)
                        ElseIf CDec(DataROW(12) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 11, rowindex, 11).ForeColor = Color.Red
                            M_SPREAD.setData(vS1, 11, rowindex, DataROW("MIDAL_QTY"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 11, rowindex, 11).ForeColor = Color.Black
                            M_SPREAD.setData(vS1, 11, rowindex, DataROW("MIDAL_QTY"), "", False)
                        End If
                    Else
                        M_SPREAD.setData(vS1, 8, rowindex, IIf(DataROW("RPM") = 0, "", DataROW("RPM")), "", False)
                        M_SPREAD.setData(vS1, 9, rowindex, IIf(DataROW("TARGET_QTY") = 0, "", DataROW("TARGET_QTY")), "", False)
                        M_SPREAD.setData(vS1, 10, rowindex, IIf(DataROW("MAKE_QTY") = 0, "", DataROW("MAKE_QTY")), "", False)

                        If CDec(DataROW(12)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 11, rowindex, 11).ForeColor = Color.Blue
                            M_SPREAD.setData(vS1, 11, rowindex, "+" & DataROW("MIDAL_QTY"), "", False)
                        ElseIf CDec(DataROW(12) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 11, rowindex, 11).ForeColor = Color.Red
                            M_SPREAD.setData(vS1, 11, rowindex, DataROW("MIDAL_QTY"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 11, rowindex, 11).ForeColor = Color.Black
                            M_SPREAD.setData(vS1, 11, rowindex, IIf(DataROW("MIDAL_QTY") = 0, "", DataROW("MIDAL_QTY")), "", False)
                        End If

                    End If

                    M_SPREAD.setData(vS1, 12, rowindex, DataROW("REMK"), "", False)
                End If

                ' Shading follows the grouping mode. In mode "1" a TG_NAME of "계" marks a
                ' department total, shaded from column 1 and centred there; FT_NAME "소계" and "합계"
                ' mark item subtotals and the grand total, shaded across the whole row. Mode "2"
                ' swaps the two fields.
                If Param_Arr(4) = "1" Then
                    '생산과 계
                    If Trim(DataROW("TG_NAME")) = "계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 1, rowindex, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT7
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 1, rowindex, 1).HorizontalAlignment = CellHorizontalAlignment.Center
                        '품목 소계
                    ElseIf Trim(DataROW("FT_NAME")) = "소계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 0, rowindex, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT8
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 0, rowindex, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                        '전체 합계
                    ElseIf Trim(DataROW("FT_NAME")) = "합계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 0, rowindex, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT11
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 0, rowindex, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                    End If
                ElseIf Param_Arr(4) = "2" Then
                    If Trim(DataROW("FT_NAME")) = "계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 1, rowindex, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT7
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 1, rowindex, 1).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(DataROW("TG_NAME")) = "소계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 0, rowindex, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT8
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 0, rowindex, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(DataROW("TG_NAME")) = "합계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 0, rowindex, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT11
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 0, rowindex, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                    End If
                ElseIf Trim(DataROW("TG_NAME")) = "계" Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 1, rowindex, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT7
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 1, rowindex, 1).HorizontalAlignment = CellHorizontalAlignment.Center
                ElseIf Trim(DataROW("EMP_KNAME")) = "소계" Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 0, rowindex, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT8
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 0, rowindex, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                ElseIf Trim(DataROW("EMP_KNAME")) = "합계" Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 0, rowindex, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT11
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(rowindex, 0, rowindex, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                End If


                pARITH_NAME = Trim(DataROW(SROW + 1))

                ' Fires after each 60 data rows: with pROW 15, at rowindex 74, 134 and so on.
                ' Even-numbered blocks (cellcnt 0, 2, ...) get a trailing space added to column 0
                ' and odd blocks are rewritten unchanged, so equal text on either side of a block
                ' boundary differs and the column 0 merge, with the restricted merges beside it,
                ' does not run across 60-row blocks.
                If rowindex > pROW And (rowindex - pROW + 1) Mod 60 = 0 Then

                    Dim gANGSI As String = ""
                    If cellcnt Mod 2 = 0 Then
                        gANGSI = " "
                        For iROW = xROW To rowindex
                            M_SPREAD.setData(vS1, 0, iROW, M_SPREAD.getData(vS1, 0, iROW) & gANGSI, "", False)
                        Next
                    Else
                        For iROW = xROW To rowindex
                            M_SPREAD.setData(vS1, 0, iROW, M_SPREAD.getData(vS1, 0, iROW), "", False)
                        Next
                    End If

                    ' The next block starts right after this one, and cellcnt flips the space rule
                    ' for that block.
                    xROW = rowindex + 1
                    cellcnt += 1
                End If

                rowindex += 1
            Next

            ' Handles the last partial block; rowindex is already one past the final written row,
            ' hence rowindex - 1.
            If rowindex > pROW Then
                Dim gANGSI As String = ""
                If cellcnt Mod 2 = 0 Then
                    gANGSI = " "
                    For iROW = xROW To rowindex - 1
                        M_SPREAD.setData(vS1, 0, iROW, M_SPREAD.getData(vS1, 0, iROW) & gANGSI, "", False)
                    Next
                Else
                    For iROW = xROW To rowindex - 1
                        M_SPREAD.setData(vS1, 0, iROW, M_SPREAD.getData(vS1, 0, iROW), "", False)
                    Next
                End If

                xROW = rowindex + 1
                cellcnt += 1
            End If

            ' Heights are set again for every used row from the template row down, covering the
            ' template row, which AddRows never touched.
            For rowindex = pROW To vS1.ActiveSheet.NonEmptyRowCount - 1
                vS1.ActiveSheet.SetRowHeight(rowindex, RHEIGHT)
            Next

            ' The header is written after the fill so the title cell and labels reflect the
            ' current Param_Arr.
            Call HEADER_SETTING()

            'ProgBar를 초기화 시킵니다.
            ProgressBar1.Visible = False

            PanelP11.Visible = False
            'WorkSheet의 화면출력을 원상복구 시킵니다.
            vS1.ResumeLayout(True)

            SPR_END(vS1)

            Return True

        Catch ex As Exception
            ProgressBar1.Visible = False
            PanelP11.Visible = False
            vS1.ResumeLayout(True)
            MsgLogBox(ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes the report title into the cell at row bs (9), column ts (4), built from the
    ''' department, work type, grouping mode and shift group in Param_Arr.
    ''' </summary>
    Private Sub HEADER_SETTING(Optional xTITLE As String = "")
        Call LEFT_HEADER_SET()

        Dim ts As Integer = 4
        Dim p_REMK1 As String
        Dim bs As Integer = 9
        Dim p_REMK2 As String
        Dim xDEPT_NAME As String

        ' Mid is 1-based, so the second character of the department code becomes the number: "X2"
        ' gives "생산2과". An empty code means the whole department, "편직부".
        If Param_Arr(1) <> "" Then
            xDEPT_NAME = "생산" & Mid(Param_Arr(1), 2, 1) & "과"
        Else
            xDEPT_NAME = "편직부"
        End If


        ' "1" gives regular work, "2" samples, and any other value labels both.
        If Param_Arr(3) = "1" Then
            p_REMK1 = "본작업"
        ElseIf Param_Arr(3) = "2" Then
            p_REMK1 = "샘플"
        Else
            p_REMK1 = "샘플.본작업"
        End If

        ' Mode "1" is per department and "2" per item. Any other mode is per person, and
        ' Param_Arr(7) = "5" only changes its wording.
        If Param_Arr(4) = "1" Then
            p_REMK2 = "과별"
        ElseIf Param_Arr(4) = "2" Then
            p_REMK2 = "품목별"
        Else
            If Param_Arr(7) = "5" Then
                p_REMK2 = "호기별개인"
            Else
                p_REMK2 = "개인별호기"
            End If
        End If

        Dim xGUBON As String
        If Param_Arr(5) = "A" Then
            xGUBON = "A조"
        ElseIf Param_Arr(5) = "B" Then
            xGUBON = "B조"
        Else
            xGUBON = "A조.B조"
        End If

        ' The pieces are joined with spaces into one title line, e.g. "본작업 자체 A조 생산2과 가동 과별 일생산
        ' 미달사유".
        M_SPREAD.setData(vS1, ts, bs, p_REMK1 & " 자체 " & xGUBON & " " & xDEPT_NAME & " 가동 " & p_REMK2 & " 일생산 미달사유", "", False)

        With vS1.Sheets(vS1.ActiveSheetIndex).Cells(bs, ts, bs, ts)
            .HorizontalAlignment = CellHorizontalAlignment.Center
            .VerticalAlignment = CellVerticalAlignment.Bottom
            .Font = New Font("굴림", 12, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline)
        End With

    End Sub

    ''' <summary>
    ''' Fills rows 9 to 12 of column 0 with the site, base date (Param_Arr(0)), the server's current
    ''' time and the reporter (Param_Arr(8)).
    ''' </summary>
    Private Sub LEFT_HEADER_SET()
        Dim xGUBUN As String = ""
        Dim xTITLE As String = ""

        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 4, 0).HorizontalAlignment = CellHorizontalAlignment.Left
        M_SPREAD.setData(vS1, 0, 9, "사업장 : " & cSJNAME, "", False)

        M_SPREAD.setData(vS1, 0, 10, "기준일 : " & M_G_CONV.DATE2STRINGDATE2(Param_Arr(0), ""), "", False)
        M_SPREAD.setData(vS1, 0, 11, "출력일 : " & M_G_DB.SQLServer_Now_Word, "", False)
        M_SPREAD.setData(vS1, 0, 12, "보고자 : " & Param_Arr(8), "", False)


        ' The 6-point font applied to rows 0 to 12 replaces the 4.5-point font FORM_INIT set on
        ' rows 0 to 10.
        vS1.ActiveSheet.Cells(0, 0, 12, 0).CellPadding.Top = 0
        vS1.ActiveSheet.Cells(0, 0, 12, 0).Font = New Font("굴림", 6)
        vS1.ActiveSheet.Cells(0, 0, 12, 0).HorizontalAlignment = CellHorizontalAlignment.Left

    End Sub


    ''' <summary>
    ''' Has no checks and returns True, so btnSearch_Click always goes on to search.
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
    ''' Splits on "^" and appends each piece in order; adjacent carets give empty entries, e.g.
    ''' "a^^1" yields "a", "", "1". The string needs at least nine pieces, since index 8 is read
    ''' later.
    ''' </summary>
    Private Function Parameter(tmpStr As String) As List(Of String)
        Dim tmpArr() As String = Split(tmpStr, "^")
        For i = 0 To UBound(tmpArr)
            Param_Arr.Add(tmpArr(i))
        Next
        Return Param_Arr
    End Function

    '----------------------------------------------------------------------------
    'TOOLBAR 클릭
    '----------------------------------------------------------------------------
    Public Overrides Sub tlbMain_Click(btn As System.Windows.Forms.ToolStripSplitButton)
        ' Only the print button (tsbMain5) does any work; the other three buttons run empty Try
        ' blocks.
        Dim pROW As Integer = vS1.ActiveSheet.ActiveRow.Index

        '신규
        If btn.Equals(tsbMain1) Then
            Try

            Catch ex As Exception
                MsgLogBox(ex)
            End Try
        End If

        '수정
        If btn.Equals(tsbMain2) Then
            Try

            Catch ex As Exception
                MsgLogBox(ex)
            End Try
        End If


        '삭제
        If btn.Equals(tsbMain3) Then
            Try

            Catch ex As Exception
                MsgLogBox(ex)
            End Try
        End If


        '출력
        If btn.Equals(tsbMain5) Then
            ' Settings must be rebuilt before PrintSheet so the printout uses this report's stored
            ' margins, repeat rows and orientation.
            form_print_setting_VS1()
            vS1.PrintSheet(vS1.ActiveSheetIndex)
        End If


    End Sub

    ''' <summary>
    ''' An exception from Open is shown as a message and the caller carries on with whatever the
    ''' sheet holds.
    ''' </summary>
    Private Sub OpenSpreadFile(ByVal filename As String)
        Dim ReportFile As String = filename
        Dim bRet As Boolean
        Try
            bRet = vS1.Open(ReportFile)
        Catch ex As Exception
            MsgBoxEx(ex.Message).ToString()
        End Try

    End Sub

    Private Sub form_print_setting_VS1()


        Dim SM As FarPoint.Win.Spread.SmartPrintRulesCollection

        Try


            ' Loads this report's stored print settings into D_REPORT; if nothing is found, the
            ' sheet's PrintInfo is left as it was and printing still goes ahead.
            If SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") = False Then Exit Sub


            SM = New FarPoint.Win.Spread.SmartPrintRulesCollection
            ' Smart print tries scale factors from 1 down to 0.1 in steps of 0.01, then best-fit
            ' columns, then landscape, to fit the page limits set below.
            SM.Add(New FarPoint.Win.Spread.ScaleRule(FarPoint.Win.Spread.ResetOption.All, 1, 0.1, 0.01))
            SM.Add(New FarPoint.Win.Spread.BestFitColumnRule(FarPoint.Win.Spread.ResetOption.All))
            SM.Add(New FarPoint.Win.Spread.LandscapeRule(FarPoint.Win.Spread.ResetOption.All))

            pi.SmartPrintRules = SM

            With pi
                .ZoomFactor = 1
                .FirstPageNumber = 1
                .PrintType = FarPoint.Win.Spread.PrintType.All
                '문서내의 페이지 위치
                .PageOrder = FarPoint.Win.Spread.PrintPageOrder.OverThenDown
                .BestFitCols = False
                .BestFitRows = False
                ' -1 for start and end prints every page.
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
                ' Overridden by the assignment at the end of this block, so the print dialog is
                ' shown.
                .ShowPrintDialog = False
                .UseMax = True
                .UseSmartPrint = True
                .Opacity = 255
                .PrintNotes = FarPoint.Win.Spread.PrintNotes.None
                .PrintShapes = True
                .RepeatColStart = -1
                .RepeatColEnd = -1
                ' With RepeatRowEnd taken from the stored settings, rows 0 to that row repeat at
                ' the top of each printed page.
                .RepeatRowStart = 0 'HEADER ROW START

                ' Forces the output to one page wide and lets it run up to 500 pages tall.
                .SmartPrintPagesTall = 500
                .SmartPrintPagesWide = 1
                .HeaderHeight = -1
                .FooterHeight = 10

                .PrintToPdf = False
                .PdfWriteMode = PdfWriteMode.[New]
                .PdfWriteTo = PdfWriteTo.File

                'DB값에 따른 변화
                .Margin.Top = D_REPORT.MARGIN_TOP
                .Margin.Bottom = D_REPORT.MARGIN_BOTTON
                .RepeatRowEnd = D_REPORT.REPEATROWEND
                .Orientation = D_REPORT.ORIENTATION
                .Centering = D_REPORT.CENTERING

                ' Spread header/footer codes: right-aligned, 8-point, e.g. "Page 3 of 7".
                .Footer = "/r /fz" & Chr(34) & "8" & Chr(34) & " Page /p of /pc"
                .ShowPrintDialog = True
            End With

            ' Assigned to the active sheet, the same one PrintSheet prints right after.
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi

        Catch ex As Exception
            MsgLogBox(ex)

        End Try


    End Sub


End Class
