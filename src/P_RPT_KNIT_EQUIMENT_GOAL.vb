' Builds and prints a daily knitting equipment target report in a FarPoint Spread grid from a
' caret-separated parameter string. On load the string is split into Param_Arr, and Param_Arr(6)
' chooses which XML sheet layout is opened. Header captions are then written, and DATA_SEARCH01
' runs the stored procedure and lays its rows out from template row pROW downward in 60-row
' blocks, each block with an equipment image spanning the left columns. HEADER_SETTING and
' LEFT_HEADER_SET fill the title and info cells after each search. Printing goes through
' tlbMain_Click, which applies page settings looked up by report name before sending the active
' sheet to the printer.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType

Public Class P_RPT_KNIT_EQUIMENT_GOAL
    ''' <summary>
    ''' Result row count plus one from the last search; above 10000 it is also passed to PRG_SET.
    ''' </summary>
    Dim Dsu01 As Integer
    '출력하기 인쇄하기 , 화면 설정하기 
    Dim pi As New FarPoint.Win.Spread.PrintInfo

    'LAYOUT : PRINT
    Dim xREPORT_NAME As String = ""
    ''' <summary>
    ''' Index of the template data row in the loaded layout. Captions are written to row 14 and
    ''' DATA_SEARCH01 reads column captions at row pROW - 3, so this value must agree with the XML
    ''' layout.
    ''' </summary>
    Dim pROW As Object = 15
    Dim xSUB_GUBUN As Object = ""
    Dim REPORT_GUBN As String = ""

    Dim xGNAME As String
    ''' <summary>
    ''' Row height given to every generated data row.
    ''' </summary>
    Dim RHEIGHT As Object = 10
    Dim XPROCEDURE As String
    ''' <summary>
    ''' Filled once by Parameter on load. Indexes 0 to 7 are read by this form, so the parameter
    ''' string needs at least eight parts or an index lookup throws.
    ''' </summary>
    Dim Param_Arr As New List(Of String)

    ''' <summary>
    ''' Order matters here. Param_Arr must be filled before the report name is picked, and the
    ''' report name before FORM_INIT builds the layout path. The layout must be opened before
    ''' DATA_INIT and the search write into it, because opening the file replaces the sheet
    ''' contents.
    ''' </summary>
    Private Sub P_RPT_KNIT_EQUIMENT_GOAL_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        '파라메타 변수 컨트롤 A^B^C

        Dim i As Integer = 0

        Call Parameter(M_L_VAR.Pub.RPARAMETER)

        ' Stored procedure run by DATA_SEARCH01, with Param_Arr(0) to Param_Arr(6) as its
        ' arguments.
        XPROCEDURE = "[FJFQ0304_MACH_SULBI]"

        'Param_Arr(0) = 기준일 
        'Param_Arr(1) = 과

        If Param_Arr(6) = "" Then
            xREPORT_NAME = "F_RPT_KNIT_EQUIMENT_GOAL_ALL"
        Else
            xREPORT_NAME = "F_RPT_KNIT_EQUIMENT_GOAL"
        End If

        Me.Text = Me.Text & " [" & Me.Name & "]"

        FORM_INIT()
        DATA_INIT()

        Call DATA_SEARCH01()

    End Sub

    ''' <summary>
    ''' Opens the XML layout named by xREPORT_NAME from the application folder and resets the data
    ''' area to its template row. It puts SIGN.PNG into the rectangle1 shape when the layout has
    ''' one, then writes captions on row 14 to match the column order DATA_SEARCH01 uses for the
    ''' same Param_Arr(4) and Param_Arr(6).
    ''' </summary>
    Private Sub FORM_INIT()
        Call TLS_SET(tlsMain, New Boolean() {True, True, True, True, True}, New Boolean() {False, False, False, False, True}, Nothing)
        Call grpCondHide(vS1)
        grpCond.Visible = False

        Dim xRPTName As String = ""
        If Not IO.Directory.Exists(Application.StartupPath & "\") Then
            Exit Sub
        End If
        xRPTName = Application.StartupPath & "\" & xREPORT_NAME

        If xRPTName = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Exit Sub
        End If

        xRPTName = xRPTName & ".xml"

        Call OpenSpreadFile(xRPTName)
        ' Only the data of row pROW is cleared, so its formatting survives and it can serve as the
        ' template copied onto every generated row. All rows below it are cleared including their
        ' formatting.
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)

        If Not IsNothing(vS1.ActiveSheet.GetShape("rectangle1")) Then
            CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage = New FarPoint.Win.Picture(Image.FromFile(IO.Path.Combine(Application.StartupPath, "SIGN.PNG")))
            CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage.Style = FarPoint.Win.RenderStyle.Stretch
        End If

        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 10, 0).Font = New Font("굴림", 4.5)

        ' Captions for columns 19 to 21 follow the grouping code: "1" puts 생산과 first, "2" puts 품목
        ' first, and any other value lists 호기, 품목, 개인. DATA_SEARCH01 fills these columns in the
        ' same order.
        If Param_Arr(4) = "1" Then
            setData(vS1, 19, 14, "생산과", "", False)
            setData(vS1, 20, 14, "품목", "", False)
            setData(vS1, 21, 14, "호기", "", False)
        ElseIf Param_Arr(4) = "2" Then
            setData(vS1, 19, 14, "품목", "", False)
            setData(vS1, 20, 14, "생산과", "", False)
            setData(vS1, 21, 14, "호기", "", False)
        Else
            setData(vS1, 19, 14, "호기", "", False)
            setData(vS1, 20, 14, "품목", "", False)
            setData(vS1, 21, 14, "개인", "", False)
        End If

        ' With an empty Param_Arr(6), the _ALL layout keeps its own captions for columns 25 and 26
        ' as loaded.
        If Param_Arr(6) = "1" Then '량 
            setData(vS1, 25, 14, "목표량", "", False)
        ElseIf Param_Arr(6) = "2" Then '금
            setData(vS1, 25, 14, "목표금", "", False)
        End If

    End Sub

    Private Sub DATA_INIT()
        Call HEADER_SETTING()

    End Sub

    ''' <summary>
    ''' Cuts the grid back to the header rows plus the single template row before searching again,
    ''' because DATA_SEARCH01 adds rows below pROW each time it runs.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As System.EventArgs) Handles btnSearch.Click
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
        vS1.ActiveSheet.RowCount = pROW + 1
        If DATA_CHECK() = True Then
            Call DATA_SEARCH01()
        End If
        Call TLS_SET(tlsMain, Nothing, New Boolean() {False, False, False, False, True}, Nothing)
    End Sub

    Private Sub vS1_CellClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs)
        Dim lRow As Integer = e.Row
        Dim lCol As Integer = e.Column
        If sender.Equals(vS1) Then
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
            End If
        End If
    End Sub

    Private Sub vS1_GotFocus(sender As Object, e As System.EventArgs)
        Dim irow As Integer = vS1.ActiveSheet.ActiveRow.Index

        Call TLS_SET(tlsMain, Nothing, New Boolean() {False, False, True, False, True}, Nothing)
    End Sub

    Private Sub vS1_LostFocus(sender As Object, e As System.EventArgs)
        Call TLS_SET(tlsMain, Nothing, New Boolean() {False, False, False, False, True}, Nothing)
    End Sub

    Private Sub vS1_ActiveSheetChanged(sender As Object, e As System.EventArgs) Handles vS1.ActiveSheetChanged
        If vS1.ActiveSheetIndex = "2" Then '총괄표 
            Me.cboYSNAME.Visible = False
            Me.txtYSNAME.Visible = False
        Else
            Me.cboYSNAME.Visible = True
            Me.txtYSNAME.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Runs XPROCEDURE and lays the result on the active sheet starting at pROW. The data area is
    ''' padded to a whole number of 60-row blocks. Each block gets the department's equipment image
    ''' in a span over columns 0 to 18, and the data goes into columns 19 to 26. On no data or on
    ''' any exception it returns False, after hiding the progress controls and resuming layout.
    ''' </summary>
    Private Function DATA_SEARCH01() As Boolean

        Dim iRow As Integer '
        Dim Merge_Row As Integer 'MERGE ROW

        Dim iRow2 As Integer

        Dim Sum_WORK_RATE As Long

        Dim Conting As Integer

        Dim iCol As Integer

        Dim j As Integer

        Dim i As Integer

        Dim SW As Integer

        Dim dr01 As DataRow

        Dim FILENAME As String

        Dim SQL_Gbn1 As String = ""
        Dim SQL_Gbn2 As String = ""
        Dim SQL_Gbn3 As String = "0"
        Dim SQL_Gbn4 As String = "0"
        Dim SQL_Gbn5 As String = "0"
        Dim iFg1 As String

        Try
            dr01 = Nothing '변수 초기화..
            iRow = 0 '변수 초기화
            vS1.SuspendLayout()

            ProgressBar1.Visible = True
            PanelP11.Visible = True

            Sum_WORK_RATE = 1
            Conting = 1

            iCol = 0
            iRow2 = 0
            Merge_Row = pROW
            SW = 0

            xSUB_GUBUN = vS1.ActiveSheetIndex + 1
            FILENAME = ""

            ' Codes "01" to "06" each pick their own image; any other value, including an empty
            ' one, uses SULBI_7.jpg. The path is relative to the application folder.
            If Param_Arr(1) = "01" Then
                FILENAME = "\IMAGE\SULBI_1.jpg"
            ElseIf Param_Arr(1) = "02" Then
                FILENAME = "\IMAGE\SULBI_2.jpg"
            ElseIf Param_Arr(1) = "03" Then
                FILENAME = "\IMAGE\SULBI_3.jpg"
            ElseIf Param_Arr(1) = "04" Then
                FILENAME = "\IMAGE\SULBI_4.jpg"
            ElseIf Param_Arr(1) = "05" Then
                FILENAME = "\IMAGE\SULBI_5.jpg"
            ElseIf Param_Arr(1) = "06" Then
                FILENAME = "\IMAGE\SULBI_6.jpg"
            Else
                FILENAME = "\IMAGE\SULBI_7.jpg"
            End If

            SQL_Gbn2 = "00" & Me.cboYSNAME.SelectedIndex
            If Me.cboYSNAME.SelectedIndex = 0 Then
                SQL_Gbn2 = ""
            End If

            '%단위로 표시할것 체크..
            For iCol = 0 To vS1.ActiveSheet.ColumnCount - 1
                If Replace(Replace(getData(vS1, iCol, pROW - 3), vbCrLf, ""), vbLf, "") = "S/#개수" Then '
                    vS1.ActiveSheet.Cells(pROW, iCol).HorizontalAlignment = CellHorizontalAlignment.Right
                End If
            Next

            ' Also applied to the template row before copying, so long text shrinks to fit in
            ' every generated row.
            Dim textCellType1 As New TextCellType
            textCellType1.ShrinkToFit = True
            vS1.ActiveSheet.Cells(pROW, 0, pROW, vS1.ActiveSheet.ColumnCount - 1).CellType = textCellType1

            SQL_Gbn2 = "00" & Me.cboYSNAME.SelectedIndex
            If Me.cboYSNAME.SelectedIndex = 0 Then
                SQL_Gbn2 = ""
            End If

            DS01 = PrcDS(XPROCEDURE, cn, _
                         Param_Arr(0), _
                         Param_Arr(1), _
                         Param_Arr(2), _
                         Param_Arr(3), _
                         Param_Arr(4), _
                         Param_Arr(5), _
                         Param_Arr(6))

            ' An empty result still rewrites the headers for the current parameters, then returns
            ' False without building any rows.
            If DS01.Tables(0).Rows.Count = 0 Then
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                vS1.ResumeLayout(True)
                Call MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", M_CTR._MSG_STYLE.OKOnly, Nothing, Nothing, Nothing, "", "", "")
                Call HEADER_SETTING()
                DATA_SEARCH01 = False
                Exit Function
            End If

            Dsu01 = DS01.Tables(0).Rows.Count + 1 '총자료수..

            If Dsu01 > 10000 Then Call PRG_SET(prg, Me, Dsu01)

            ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1

            iRow = pROW
            iRow2 = 0
            Call vS1.ActiveSheet.ClearRange(iRow, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            ' This white background on the template row is carried to all generated rows by the
            ' copy loop below.
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(iRow, 0, iRow, vS1.ActiveSheet.ColumnCount - 1).BackColor = System.Drawing.Color.FromArgb(255, 255, 255)

            ' Column 19 merges equal adjacent values on its own. Column 20 merges only inside
            ' ranges where column 19 is merged, so the same name under two different column 19
            ' groups is not joined.
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(19, MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(20, MergePolicy.Restricted)
            '마지막 60줄 다음에 주석을 위하여 
            Dim cal1 As Integer '몫 
            Dim cal2 As Integer '나머지 

            ' Quotient and remainder of the row count by the 60-row block size.
            cal1 = DS01.Tables(0).Rows.Count \ 60
            cal2 = DS01.Tables(0).Rows.Count Mod 60

            Dim cal3 As Integer
            Dim cal4 As Integer
            ' cal3 is the row count rounded up to a whole multiple of 60, so the last image block
            ' is full height. For 130 rows: cal1 = 2, cal2 = 10, cal3 = 3 * 60 - 0 = 180. For 120
            ' rows: cal2 = 0, so cal3 = 180 - 60 = 120.
            cal3 = (cal1 + 1) * 60 - IIf(cal2 = 0, 60, 0)
            cal4 = DS01.Tables(0).Rows.Count

            ' Adding cal3 - 1 rows after the template gives exactly cal3 data rows. Each pass
            ' copies the template's formatting and data onto the row, then clears only the data,
            ' so formatting carries down while values stay empty. On the first pass the template
            ' is copied onto itself.
            vS1.ActiveSheet.AddRows(iRow + 1, cal3 - 1)
            For i = 0 To cal3 - 1
                vS1.ActiveSheet.SetRowHeight(iRow, RHEIGHT)

                vS1.ActiveSheet.CopyRange(pROW, 0, _
                                       iRow, 0, 1, vS1.ActiveSheet.ColumnCount, False)

                vS1.ActiveSheet.ClearRange(iRow, 0, 1, vS1.ActiveSheet.ColumnCount, True)

                iRow = iRow + 1
            Next

            Dim img9 As New ImageCellType()
            img9.Style = FarPoint.Win.RenderStyle.Stretch
            ' Every 60th row starts a block: columns 0 to 18 are spanned across its 60 rows, and
            ' the top-left cell shows the image stretched. With pROW 15, blocks begin at rows 15,
            ' 75, 135 and so on.
            For i = 0 To cal3 - 1
                If (i Mod 60) = 0 Then  '60행단위로 잘라준다

                    '이미지자리에 머지를 걸어준다.
                    vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(pROW + i, 0, 60, 19)

                    '이미지행에 이미지를 입력한다.
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(pROW + i, 0).CellType = img9
                    ' The image is loaded from disk again for each block; a missing file throws
                    ' and sends the method to the Catch.
                    Dim bb As Image = Image.FromFile((Application.StartupPath & FILENAME).Replace("\"c, IO.Path.DirectorySeparatorChar))

                    vS1.ActiveSheet.Cells(pROW + i, 0).Value = bb
                End If


            Next

            '머지시킨 셀안의 내용을 지운다.
            For i = DS01.Tables(0).Rows.Count + pROW To (cal3 + (pROW - 1))
                ' Padding rows after the last data row, from pROW plus the row count up to pROW +
                ' cal3 - 1, get a single space in columns 19 to 26.
                setData(vS1, 19, i, " ", "", False)
                setData(vS1, 20, i, " ", "", False)
                setData(vS1, 21, i, " ", "", False)
                setData(vS1, 22, i, " ", "", False)
                setData(vS1, 23, i, " ", "", False)
                setData(vS1, 24, i, " ", "", False)
                setData(vS1, 25, i, " ", "", False)
                setData(vS1, 26, i, " ", "", False)
            Next

            cal4 = DS01.Tables(0).Rows.Count

            ' Each of columns 21 to 24 is spanned over the padding rows as one cell; the padding
            ' height is cal3 - cal4, for example 180 - 130 = 50 rows.
            vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(cal4 + pROW, 21, (cal3 - cal4), 1)
            vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(cal4 + pROW, 22, (cal3 - cal4), 1)
            vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(cal4 + pROW, 23, (cal3 - cal4), 1)
            vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(cal4 + pROW, 24, (cal3 - cal4), 1)
            ' When both targets are shown, columns 25 and 26 get separate spans; with one target,
            ' column 25 spans two columns wide over the padding.
            If Param_Arr(6) = "" Then
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(cal4 + pROW, 25, (cal3 - cal4), 1)
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(cal4 + pROW, 26, (cal3 - cal4), 1)
            Else
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(cal4 + pROW, 25, (cal3 - cal4), 2)
            End If

            iRow = pROW
            ' iRow starts at pROW and moves down one row per result row, so result row n lands on
            ' sheet row pROW + n.
            For Each dr01 In DS01.Tables(0).Rows '아이템 길이만큼 LOOP를 반복
                ' The column order for 19 to 21 matches the captions FORM_INIT wrote for the same
                ' Param_Arr(4) value.
                If Param_Arr(4) = "1" Then '과별 
                    setData(vS1, 19, iRow, dr01.Item("FT_NAME"), "", False)
                    setData(vS1, 20, iRow, dr01.Item("TG_NAME"), "", False)
                    setData(vS1, 21, iRow, dr01.Item("MACH_NAME"), "", False)
                ElseIf Param_Arr(4) = "2" Then '품목별 
                    setData(vS1, 19, iRow, dr01.Item("TG_NAME"), "", False)
                    setData(vS1, 20, iRow, dr01.Item("FT_NAME"), "", False)
                    setData(vS1, 21, iRow, dr01.Item("MACH_NAME"), "", False)
                Else
                    setData(vS1, 19, iRow, dr01.Item("MACH_NAME"), "", False)
                    setData(vS1, 20, iRow, dr01.Item("TG_NAME"), "", False)
                    setData(vS1, 21, iRow, dr01.Item("KNAME"), "", False)
                End If

                setData(vS1, 22, iRow, dr01.Item("INCH"), "", False)
                setData(vS1, 23, iRow, dr01.Item("FEEDER"), "", False)
                setData(vS1, 24, iRow, dr01.Item("WORK_RATE"), "", False)

                If Param_Arr(6) = "" Then
                    ' Total rows (합계, 소계 in column 19, 계 in column 20) always show their value, even 0. Detail
                    ' rows show a blank instead of 0.
                    If Trim(getData(vS1, 19, iRow)) = "합계" Or Trim(getData(vS1, 19, iRow)) = "소계" Or Trim(getData(vS1, 20, iRow)) = "계" Then
                        setData(vS1, 25, iRow, dr01.Item("TARGET_QTY"), "", False)
                        setData(vS1, 26, iRow, dr01.Item("TARGET_AMT"), "", False)
                    Else
                        setData(vS1, 25, iRow, IIf(dr01.Item("TARGET_QTY") = 0, "", dr01.Item("TARGET_QTY")), "", False)
                        setData(vS1, 26, iRow, IIf(dr01.Item("TARGET_AMT") = 0, "", dr01.Item("TARGET_AMT")), "", False)
                    End If
                ElseIf Param_Arr(6) = "1" Then
                    If Trim(getData(vS1, 19, iRow)) = "합계" Or Trim(getData(vS1, 19, iRow)) = "소계" Or Trim(getData(vS1, 20, iRow)) = "계" Then
                        setData(vS1, 25, iRow, dr01.Item("TARGET_QTY"), "", False)
                    Else
                        setData(vS1, 25, iRow, IIf(dr01.Item("TARGET_QTY") = 0, "", dr01.Item("TARGET_QTY")), "", False)
                    End If

                Else
                    If Trim(getData(vS1, 19, iRow)) = "합계" Or Trim(getData(vS1, 19, iRow)) = "소계" Or Trim(getData(vS1, 20, iRow)) = "계" Then
                        setData(vS1, 25, iRow, dr01.Item("TARGET_AMT"), "", False)
                    Else
                        setData(vS1, 25, iRow, IIf(dr01.Item("TARGET_AMT") = 0, "", dr01.Item("TARGET_AMT")), "", False)
                    End If
                End If


                ' Row colour depends on which field carries the total marker for the grouping.
                ' With "1", a 계 in TG_NAME colours from column 20 rightward with cRPTETOT7, while
                ' 소계 and 합계 in FT_NAME colour from column 19 with cRPTETOT8 and cRPTETOT9. "2"
                ' swaps the two fields. The marker cell is centred in each case.
                If Param_Arr(4) = "1" Then
                    If Trim(dr01.Item("TG_NAME")) = "계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(iRow, 20, iRow, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT7
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(iRow, 20, iRow, 20).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(dr01.Item("FT_NAME")) = "소계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(iRow, 19, iRow, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT8
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(iRow, 19, iRow, 19).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(dr01.Item("FT_NAME")) = "합계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(iRow, 19, iRow, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT9
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(iRow, 19, iRow, 19).HorizontalAlignment = CellHorizontalAlignment.Center
                    End If
                ElseIf Param_Arr(4) = "2" Then
                    If Trim(dr01.Item("FT_NAME")) = "계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(iRow, 20, iRow, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT7
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(iRow, 20, iRow, 20).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(dr01.Item("TG_NAME")) = "소계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(iRow, 19, iRow, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT8
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(iRow, 19, iRow, 19).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(dr01.Item("TG_NAME")) = "합계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(iRow, 19, iRow, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT9
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(iRow, 19, iRow, 19).HorizontalAlignment = CellHorizontalAlignment.Center
                    End If
                Else
                    ' In the machine grouping, the only row colouring is for a row whose TG_NAME
                    ' is empty: it gets cRPTETOT9 from column 19 rightward.
                    If Trim(dr01.Item("TG_NAME")) = "" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(iRow, 19, iRow, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT9
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(iRow, 19, iRow, 19).HorizontalAlignment = CellHorizontalAlignment.Center
                    End If
                End If

                iFg1 = Trim(dr01.Item(iRow2 + 1))

                ' True on the last row of each 60-row block; with pROW 15, iRow 74 gives 74 - 15 +
                ' 1 = 60. SW alternates per block, and on even blocks a space is appended to every
                ' column 19 value from Merge_Row to iRow. Equal names in neighbouring blocks then
                ' differ by that space, so the Always merge on column 19 stops at the block
                ' boundary instead of running across two images.
                If iRow > pROW And (iRow - pROW + 1) Mod 60 = 0 Then
                    FILENAME = ""
                    If SW Mod 2 = 0 Then
                        FILENAME = " "
                        For j = Merge_Row To iRow
                            setData(vS1, 19, j, getData(vS1, 19, j) & FILENAME, "", False)
                        Next

                    Else
                        For j = Merge_Row To iRow
                            setData(vS1, 19, j, getData(vS1, 19, j), "", False)
                        Next
                    End If

                    ' The next block starts on the row after this one.
                    Merge_Row = iRow + 1

                    SW = SW + 1

                End If

                iRow = iRow + 1

            Next

            'MARGE 안한것 SPAN 시킨다.
            If iRow > pROW Then
                ' Treats the final, possibly partial, block the same way, ending at the last
                ' filled row, iRow - 1. SW carries over from the loop, so this block's marking
                ' still alternates with the block before it.
                FILENAME = ""
                If SW Mod 2 = 0 Then
                    FILENAME = " "
                    For j = Merge_Row To iRow - 1
                        setData(vS1, 19, j, getData(vS1, 19, j) & FILENAME, "", False)
                    Next

                Else
                    For j = Merge_Row To iRow - 1
                        setData(vS1, 19, j, getData(vS1, 19, j), "", False)
                    Next
                End If

                Merge_Row = iRow + 1

                SW = SW + 1

            End If

            For j = pROW To vS1.ActiveSheet.NonEmptyRowCount - 1
                vS1.ActiveSheet.SetRowHeight(j, RHEIGHT)
            Next

            ' Headers are rewritten after the layout work so the title and info cells reflect the
            ' current parameters.
            Call HEADER_SETTING()

            ProgressBar1.Visible = False
            PanelP11.Visible = False

            vS1.ResumeLayout(True)
            Call SPR_END(vS1)

            DATA_SEARCH01 = True

        Catch ex As Exception

            ' Same cleanup as the success path, so the progress panel does not stay visible after
            ' a failure.
            ProgressBar1.Visible = False
            PanelP11.Visible = False
            vS1.ResumeLayout(True)
            MsgLogBox(ex)
            DATA_SEARCH01 = False

        End Try

    End Function

    ''' <summary>
    ''' Calls LEFT_HEADER_SET, then builds the title in row 9, column 4 from Param_Arr(3), (5), (1),
    ''' (4) and (6) and styles it bold and underlined. For example, "1", "A", "03", "1", "1" gives
    ''' 본작업 자체 A조 생산3과 설비 과별 일목표량.
    ''' </summary>
    Private Sub HEADER_SETTING(Optional ByVal xTITLE As String = "")

        Call LEFT_HEADER_SET()

        Dim H_Col As Integer = 4
        Dim H_Row As Integer = 9

        Dim T_TITLE1 As String
        Dim T_TITLE2 As String

        Dim FT_TG As String

        Dim BDV2 As String
        Dim SoHw As String

        ' Only the second character of the code is used, so "03" becomes 생산3과; an empty code uses
        ' 편직부.
        If Param_Arr(1) <> "" Then
            SoHw = "생산" & Mid(Param_Arr(1), 2, 1) & "과"
        Else
            SoHw = "편직부"
        End If

        If Param_Arr(3) = "1" Then
            T_TITLE1 = "본작업"
        ElseIf Param_Arr(3) = "2" Then
            T_TITLE1 = "샘플"
        Else
            T_TITLE1 = "샘플.본작업"
        End If

        If Param_Arr(4) = "1" Then
            T_TITLE2 = "과별"
        ElseIf Param_Arr(4) = "2" Then
            T_TITLE2 = "품목별"
        Else
            T_TITLE2 = "호기별개인"
        End If

        If Param_Arr(5) = "A" Then
            FT_TG = "A조"
        ElseIf Param_Arr(5) = "B" Then
            FT_TG = "B조"
        Else
            FT_TG = "A조.B조"
        End If

        If Param_Arr(6) = "1" Then
            BDV2 = "일목표량"
        ElseIf Param_Arr(6) = "2" Then
            BDV2 = "일목표금"
        Else
            BDV2 = "일목표량.일목표금"
        End If

        Call setData(vS1, H_Col, H_Row, T_TITLE1 & " 자체 " & FT_TG & " " & SoHw & " 설비 " & T_TITLE2 & " " & BDV2, "", False)

        With vS1.Sheets(vS1.ActiveSheetIndex).Cells(H_Row, H_Col, H_Row, H_Col)
            .HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            .VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
            .Font = New Font("굴림", 12, FontStyle.Bold Or FontStyle.Underline)
        End With
    End Sub

    ''' <summary>
    ''' Fills the info block in column 0, rows 9 to 12. It holds the site name from M_CTR.cSJNAME,
    ''' the base date from Param_Arr(0), the value of SQLServer_Now_Word, and Param_Arr(7) after the
    ''' 보고자 label, all in a small left-aligned font.
    ''' </summary>
    Private Sub LEFT_HEADER_SET()

        Dim SDATE As String = ""
        Dim SCUSCD As String = ""

        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 4, 0).HorizontalAlignment = CellHorizontalAlignment.Left
        setData(vS1, 0, 9, "사업장 : " & M_CTR.cSJNAME, "", False)
        setData(vS1, 0, 10, "기준일 : " & DATE2STRINGDATE2(Param_Arr(0), ""), "", False)
        setData(vS1, 0, 11, "출력일 : " & SQLServer_Now_Word(), "", False)
        setData(vS1, 0, 12, "보고자 : " & Param_Arr(7), "", False)
        vS1.ActiveSheet.Cells(0, 0, 12, 0).CellPadding.Top = 0
        vS1.ActiveSheet.Cells(0, 0, 12, 0).Font = New Font("굴림", 6)
        vS1.ActiveSheet.Cells(0, 0, 12, 0).HorizontalAlignment = CellHorizontalAlignment.Left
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
    ''' Splits the string on "^" and appends every part to Param_Arr in order, returning that same
    ''' list. Because it appends, a second call would add after the existing entries, which is why
    ''' it runs only once, on load.
    ''' </summary>
    Private Function Parameter(tmpStr As String) As List(Of String)
        Dim Param_Cnt() As String '분할된 문자열보관배열
        Dim i As Integer

        Param_Cnt = Split(tmpStr, "^")

        For i = 0 To UBound(Param_Cnt)
            Param_Arr.Add(Param_Cnt(i))
        Next

        Return Param_Arr
    End Function


    ''' <summary>
    ''' Only tsbMain5 does work here: it applies the print settings to the active sheet and then
    ''' prints it.
    ''' </summary>
    Public Overrides Sub tlbMain_Click(ByVal btn As System.Windows.Forms.ToolStripSplitButton)

        Dim iRow As Integer
        '현재위치 저장..
        iRow = vS1.ActiveSheet.ActiveRow.Index

        If btn.Equals(tsbMain1) Then '인쇄하기 
            Try

            Catch ex As Exception
                MsgLogBox(ex)
            End Try
        End If
        If btn.Equals(tsbMain2) Then '화면설정 
            Try
            Catch ex As Exception
                MsgLogBox(ex)
            End Try
        End If
        If btn.Equals(tsbMain3) Then '행삽입 
            Try
            Catch ex As Exception
                MsgLogBox(ex)
            End Try
        End If
        ' PrintSheet also runs when form_print_setting_VS1 found no settings row and returned
        ' early; in that case the sheet's existing PrintInfo is used.
        If btn.Equals(tsbMain5) Then '화면결정 
            Call form_print_setting_VS1()
            vS1.PrintSheet(vS1.ActiveSheetIndex)
        End If

    End Sub

    ''' <summary>
    ''' Loads the XML layout into vS1. A load failure is shown as a message and swallowed, so
    ''' FORM_INIT carries on with whatever the control held before.
    ''' </summary>
    Private Sub OpenSpreadFile(ByVal filename As String)

        Dim filepath As String = filename

        Try
            Dim ret As Boolean = vS1.Open(filepath)
        Catch ex As Exception
            MsgBoxEx(ex.Message, M_CTR._MSG_STYLE.OKOnly, Nothing, Nothing, Nothing, "", "", "").ToString()
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the stored page settings for xREPORT_NAME and, if they are found, builds the print
    ''' options in the shared pi and assigns them to the active sheet. Smart printing tries scales
    ''' from 1.0 down to 0.1 in 0.01 steps, fits columns, and includes a landscape rule.
    ''' </summary>
    Private Sub form_print_setting_VS1()

        Try

            ' T_REPORT.D_REPORT supplies the margins, repeated rows, orientation and centring set
            ' below, so this lookup must succeed before they are read.
            If T_REPORT.SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") = False Then
                Exit Sub
            End If

            Dim pi1 As New FarPoint.Win.Spread.SmartPrintRulesCollection()

            pi1.Add(New FarPoint.Win.Spread.ScaleRule(FarPoint.Win.Spread.ResetOption.None, 1.0F, 0.1F, 0.01F))
            pi1.Add(New FarPoint.Win.Spread.BestFitColumnRule(FarPoint.Win.Spread.ResetOption.None))
            pi1.Add(New FarPoint.Win.Spread.LandscapeRule(FarPoint.Win.Spread.ResetOption.None))

            ' The rule collection is rebuilt on each call and replaces the previous one on the
            ' shared pi.
            pi.SmartPrintRules = pi1

            With pi
                .ZoomFactor = 1.0F
                .FirstPageNumber = 1
                .PrintType = FarPoint.Win.Spread.PrintType.CellRange
                .PageOrder = PrintPageOrder.OverThenDown
                .BestFitCols = False '컬럼의 너비를 자동 조절하여 출력 
                .BestFitRows = False '행의 높이를 자동 조절하여 출력 
                .PageStart = -1
                .PageEnd = -1
                .Preview = True
                .ShowBorder = False '테두리선 출력여부 
                .ShowGrid = False '그리드선 출력여부 
                .ShowColor = True '스프레드의 색상 출력여부 
                .ShowShadows = True '그림자선 출력 여부 
                .ShowColumnHeader = PrintHeader.Hide '열헤더 표시줄의 출력여부 
                .ShowRowHeader = PrintHeader.Hide '행헤더 표시줄의 출력여부 
                .ShowColumnFooter = PrintHeader.Inherit '열푸터 표시줄의 출력여부 
                .ShowColumnFooterEachPage = True
                .ShowTitle = PrintTitle.Hide '인쇄물의 제목출력여부 
                .ShowSubtitle = PrintTitle.Hide '인쇄물의 서브타이틀 출력 여부 
                .ShowPrintDialog = False
                .UseMax = True ' true일 경우 SheetView.PrintInfo.PageEnd 대신 SheetView.RowCount가 사용됨 
                .UseSmartPrint = True ' true일 경우 인쇄 영역을 설정 , SheetView.PrintInfo.SmartPrintCallback 
                .Opacity = 255 ' 배경 출력시 투명도 설정 . 0 투명 ,255 불투명 
                .PrintNotes = FarPoint.Win.Spread.PrintNotes.None ' 셀메모 출력시 출력하지않음
                .PrintShapes = True
                .RepeatColStart = -1
                .RepeatColEnd = -1
                .RepeatRowStart = 0
                ' The output fits one page wide and up to 500 pages tall, so in practice only the
                ' width is constrained.
                .SmartPrintPagesTall = 500 '행에 대한 Fit
                .SmartPrintPagesWide = 1 '열에 대한 Fit
                .HeaderHeight = -1
                .FooterHeight = 10
                .PrintToPdf = False
                .PdfWriteMode = PdfWriteMode.[New]
                .PdfWriteTo = PdfWriteTo.File
                .Margin.Top = T_REPORT.D_REPORT.MARGIN_TOP
                .Margin.Bottom = T_REPORT.D_REPORT.MARGIN_BOTTON
                .RepeatRowEnd = T_REPORT.D_REPORT.REPEATROWEND

                .Orientation = T_REPORT.D_REPORT.ORIENTATION
                .Centering = T_REPORT.D_REPORT.CENTERING
                ' Footer codes: right-aligned, font size 8, showing Page n of total pages.
                .Footer = "/r /fz""8"" Page /p of /pc"
                ' This later assignment overrides the False set above, so the print dialog is
                ' shown.
                .ShowPrintDialog = True
            End With

            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi

        Catch ex As Exception
            MsgLogBox(ex)
        End Try

    End Sub
End Class
