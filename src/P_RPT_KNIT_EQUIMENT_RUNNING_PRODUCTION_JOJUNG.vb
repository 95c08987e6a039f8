' Builds a printable production-adjustment report on the vS1 spread from a caret-separated
' parameter string. Load fills Param_Arr first, because every later step reads it. Load then picks
' one of three XML templates by the sixth parameter. The data search runs a stored procedure and
' writes one spread row per result row, starting at template row pROW. Each new row is a copy of
' that template row's formatting. HEADER_SETTING and LEFT_HEADER_SET write the title and the
' left-side info cells, and the print button applies page settings looked up under the same
' template name before printing the active sheet.
Imports System.IO
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports System.Drawing.Printing
Public Class P_RPT_KNIT_EQUIMENT_RUNNING_PRODUCTION_JOJUNG
    ''' <summary>
    ''' Result row count plus one, set on each successful search; it is handed to PRG_SET only when
    ''' it exceeds 10000.
    ''' </summary>
    Dim Dsu01 As Integer
    '=========================================================REPORT 관련 Part=========================================================↓
    Dim pi As New FarPoint.Win.Spread.PrintInfo
    ''' <summary>
    ''' Template file name without extension, chosen in Load from Param_Arr(6); it also serves as
    ''' the REPORT_NAME key for the print-settings lookup.
    ''' </summary>
    Dim xREPORT_NAME As String = ""
    ''' <summary>
    ''' First data row of every template: rows above it hold header content, and this row's
    ''' formatting is the pattern copied onto each added data row.
    ''' </summary>
    Dim pROW = 17
    Dim xSUB_GUBUN = ""
    Dim REPORT_GUBN As String = ""
    Dim xGNAME As String
    ''' <summary>
    ''' Height applied to every data row, both when a row is inserted and in the final pass over all
    ''' non-empty rows.
    ''' </summary>
    Dim RHEIGHT = 10
    '=========================================================REPORT 관련 Part=========================================================↑
    Dim XPROCEDURE As String
    ''' <summary>
    ''' Holds the parameter string split on "^", in order; indexes 0 to 8 are read across the form,
    ''' so a string with fewer than nine parts raises an index error once the header is built.
    ''' </summary>
    Dim Param_Arr As New List(Of String)

    Private Sub P_RPT_KNIT_EQUIMENT_RUNNING_PRODUCTION_JOJUNG_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim I As Integer = 0
        ' Must run before anything else, because the template choice below and every later method
        ' index into Param_Arr.
        Parameter(M_L_VAR.Pub.RPARAMETER)
        XPROCEDURE = "[FJFQ0304_MACH_WORK]"
        ' Empty selects the combined quantity-and-amount layout, "1" the quantity-only layout, and
        ' any other value the amount-only layout; DATA_SEARCH01 and HEADER_SETTING branch on the
        ' same value.
        If Param_Arr(6) = "" Then
            xREPORT_NAME = "F_RPT_KNIT_RUNNING_PRODUCTION_JOJUNG_ALL"
        ElseIf Param_Arr(6) = "1" Then
            xREPORT_NAME = "F_RPT_KNIT_RUNNING_PRODUCTION_JOJUNG_QTY"
        Else
            xREPORT_NAME = "F_RPT_KNIT_RUNNING_PRODUCTION_JOJUNG_AMT"
        End If
        Me.Text = Me.Text & " [" & Me.Name & "]"
        ' Order matters: FORM_INIT loads the template that DATA_INIT and DATA_SEARCH01 then write
        ' into, so the search runs once automatically on opening.
        Call FORM_INIT()
        Call DATA_INIT()
        Call DATA_SEARCH01()
    End Sub

    Private Sub FORM_INIT()
        Dim REPORT_NAME As String

        ' The second flag array keeps only its fifth entry True here and in the search and
        ' lost-focus handlers; the got-focus handler also sets the third.
        Call TLS_SET(Me.tlsMain, {True, True, True, True, True}, {False, False, False, False, True}, Nothing)
        Call grpCondHide(vS1)
        grpCond.Visible = False

        REPORT_NAME = ""
        ' The template is loaded only when the startup folder exists; otherwise the spread keeps
        ' whatever layout it already had.
        If (Directory.Exists(Application.StartupPath & "\")) Then
            REPORT_NAME = Application.StartupPath & "\" & xREPORT_NAME
            If REPORT_NAME = "" Then
                Call MsgBox("레포트가 없습니다.  확인 바랍니다.")
                Exit Sub
            End If
            ' Example: a startup folder of C:\App and the quantity layout give
            ' C:\App\F_RPT_KNIT_RUNNING_PRODUCTION_JOJUNG_QTY.xml.
            REPORT_NAME = REPORT_NAME & ".xml"
            Call OpenSpreadFile(REPORT_NAME)

            ' Clears only the data of the template row, keeping its formatting as the pattern for
            ' new rows, then clears data and formatting from every row below it.
            vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
            ' Only templates that contain a shape named rectangle1 get the SIGN.PNG image;
            ' Image.FromFile raises an exception if that file is absent, and nothing in this
            ' method catches it.
            If Not IsNothing(vS1.ActiveSheet.GetShape("rectangle1")) Then
                CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage = _
                New FarPoint.Win.Picture(Image.FromFile(IO.Path.Combine(Application.StartupPath, "SIGN.PNG")))
                CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage.Style = RenderStyle.Stretch
            End If
            ' Shrinks header rows 0 to 10 of column 0; LEFT_HEADER_SET later sets rows 0 to 12 to
            ' size 6, overriding this for those rows.
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 10, 0).Font = New Font("굴림", 4.5)
        End If
    End Sub

    Private Sub DATA_INIT()
        Call HEADER_SETTING()
    End Sub

    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        ' Same clearing as FORM_INIT, and RowCount is then cut back so that only the template row
        ' remains before the refill.
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
        vS1.ActiveSheet.RowCount = pROW + 1

        ' DATA_CHECK always returns True, so a search always follows.
        If DATA_CHECK() = True Then
            Call DATA_SEARCH01()
        End If
        Call TLS_SET(Me.tlsMain, Nothing, {False, False, False, False, True}, Nothing)
    End Sub

    Private Sub vS1_CellClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs)
        Dim ROW As Integer = 0
        Dim Column As Integer = 0
        ROW = e.Row
        Column = e.Column

        If sender.Equals(vS1) Then
            If e.Button = MouseButtons.Right Then
            End If
        End If
    End Sub

    Private Sub vS1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim intX As Integer = vS1.ActiveSheet.ActiveRow.Index
        Call TLS_SET(Me.tlsMain, Nothing, {False, False, True, False, True}, Nothing)
    End Sub

    Private Sub vS1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Call TLS_SET(Me.tlsMain, Nothing, {False, False, False, False, True}, Nothing)
    End Sub

    Private Sub vS1_ActiveSheetChanged(sender As Object, e As System.EventArgs) Handles vS1.ActiveSheetChanged
        ' ActiveSheetIndex is compared with the string "2" through implicit conversion, so the
        ' third sheet hides the two YSNAME controls and every other sheet shows them.
        If vS1.ActiveSheetIndex = "2" Then
            cboYSNAME.Visible = False
            txtYSNAME.Visible = False
        Else
            cboYSNAME.Visible = True
            txtYSNAME.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Fills the sheet from the stored procedure and returns True on success. It returns False on
    ''' no data or on any exception, and in both cases the progress display is hidden and layout is
    ''' resumed first.
    ''' </summary>
    Private Function DATA_SEARCH01() As Boolean
        Dim tmpWS_SNAME As String
        Dim DSR01 As DataRow = Nothing
        Dim xROW As Integer = 0
        Dim iCNT As Integer = 0
        Dim IROW As Integer = 0

        ' These locals are set again just inside the Try, so each call starts from the same state.
        Dim ROWCNT As Long = 1
        Dim PrintPage As Integer = 1
        '병합행
        Dim MROW As Integer = pROW
        ' Count of 60-row blocks finished so far; its parity decides whether a block's column-0
        ' text gets a trailing space.
        Dim o1 As Integer = 0

        Dim MK_SL As String = "0"
        Dim MK_GR As String = "0"
        Dim MK_SP As String = "0"
        Dim MK_YOBC As String = ""
        Dim M1_LJ As String = ""
        Dim o2 As Integer
        Dim tmpBUFF As String
        Dim CELL10 As FarPoint.Win.Spread.CellType.TextCellType

        Try
            DSR01 = Nothing

            Call vS1.SuspendLayout()
            ProgressBar1.Visible = True
            PanelP11.Visible = True

            ROWCNT = 1
            PrintPage = 1
            MROW = pROW
            o1 = 0

            MK_SL = "0"
            MK_GR = "0"
            MK_SP = "0"
            MK_YOBC = ""
            M1_LJ = ""

            ' Shrink-to-fit text cells on the template row are carried to every added row by the
            ' CopyRange in the loop.
            CELL10 = New FarPoint.Win.Spread.CellType.TextCellType
            CELL10.ShrinkToFit = True

            vS1.ActiveSheet.Cells(pROW, 0, pROW, vS1.ActiveSheet.ColumnCount - 1).CellType = CELL10

            ' Passes the first eight parameters positionally to the procedure; the result is kept
            ' in M_L_VAR.DS01, and only its first table is read.
            M_L_VAR.DS01 = PrcDS(XPROCEDURE, M_L_VAR.cn, Param_Arr(0), Param_Arr(1), Param_Arr(2), Param_Arr(3), Param_Arr(4), Param_Arr(5), Param_Arr(6), Param_Arr(7))
            ' Empty result: the header is still written so the sheet shows its title, and no rows
            ' are added.
            If M_L_VAR.DS01.Tables(0).Rows.Count = 0 Then
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                Call vS1.ResumeLayout(True)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", MsgBoxStyle.OkOnly)
                Call HEADER_SETTING()
                Return False
            End If

            ' ProgressBar1's maximum gets the same count-plus-one value.
            Dsu01 = M_L_VAR.DS01.Tables(0).Rows.Count + 1
            If Dsu01 > 10000 Then Call PRG_SET(prg, Me, Dsu01)
            ProgressBar1.Maximum = M_L_VAR.DS01.Tables(0).Rows.Count + 1

            xROW = pROW : IROW = 0
            vS1.ActiveSheet.ClearRange(xROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = Color.FromArgb(255, 255, 255)
            '///////////////////////////////////////////////////////
            '열병합
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, FarPoint.Win.Spread.Model.MergePolicy.Always)
            ' Columns 1 and 2 use Restricted merging, so they merge only within a span that column
            ' 0 has also merged; column 0 merges any equal neighbours.
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(2, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            '///////////////////////////////////////////////////////
            xROW = pROW

            ' The first result row is written straight into template row pROW; each later row is
            ' inserted at xROW, sized, given the template row's formatting by a full copy, and
            ' then emptied of copied data.
            For Each DSR01 In M_L_VAR.DS01.Tables(0).Rows
                If xROW > pROW Then
                    vS1.ActiveSheet.AddRows(xROW, 1)
                    vS1.ActiveSheet.SetRowHeight(xROW, RHEIGHT)
                    vS1.ActiveSheet.CopyRange(pROW, 0, xROW, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.ClearRange(xROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                End If
                ' Combined layout: text in columns 0 to 3 and 5 to 7, with column 4 left
                ' unwritten, then quantities in 8 to 13, amounts in 14 to 17 and adjustments in 18
                ' to 21.
                If Param_Arr(6) = "" Then
                    Call setData(vS1, 0, xROW, DSR01.Item("TG_NAME"))      '(팀명)
                    Call setData(vS1, 1, xROW, DSR01.Item("FT_NAME"))      '(반명)
                    Call setData(vS1, 2, xROW, DSR01.Item("MACH_NAME"))      '(기계호수)
                    Call setData(vS1, 3, xROW, DSR01.Item("COM_NAME"))      '(기종명)

                    Call setData(vS1, 5, xROW, DSR01.Item("STYLE_NO"))      '(Style No)
                    Call setData(vS1, 6, xROW, DSR01.Item("BODY_GUBN"))      '(길이)
                    Call setData(vS1, 7, xROW, DSR01.Item("WS_SNAME"))      '(거래처)
                    ' Total rows, marked 합계 or 소계 in column 0 or 계 in column 1, show every number
                    ' including zeros; detail rows in the Else branch show zero values as blank
                    ' cells.
                    If Trim(getData(vS1, 0, xROW) = "합계") Or Trim(getData(vS1, 0, xROW)) = "소계" Or _
                             Trim(getData(vS1, 1, xROW)) = "계" Then
                        Call setData(vS1, 8, xROW, DSR01.Item("UNIT_PRICE"))      '(단가)
                        Call setData(vS1, 9, xROW, DSR01.Item("TARGET_QTY"))      '(목표수량)
                        Call setData(vS1, 10, xROW, DSR01.Item("TARGET_RATE"))      '(목표율)
                        Call setData(vS1, 11, xROW, DSR01.Item("MAKE_QTY"))      '(실 생산량)
                        Call setData(vS1, 12, xROW, DSR01.Item("MAKE_RATE"))      '(율)

                        ' Colour follows the sign of positional field 12 of the result row:
                        ' positive is blue with a leading "+", negative red, and zero black.
                        If CDec(DSR01(12)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 13, xROW, 13).ForeColor = Color.Blue
                            Call setData(vS1, 13, xROW, "+" & DSR01.Item("MIDAL_QTY"))     '(미달/과생 수량)
                        ElseIf CDec(DSR01(12) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 13, xROW, 13).ForeColor = Color.Red
                            Call setData(vS1, 13, xROW, DSR01.Item("MIDAL_QTY"))     '(미달/과생 수량)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 13, xROW, 13).ForeColor = Color.Black
                            Call setData(vS1, 13, xROW, DSR01.Item("MIDAL_QTY"))     '(미달/과생 수량)
                        End If
                        ' Amount shortfall cells follow the same scheme, but the sign comes from
                        ' positional field 16.
                        Call setData(vS1, 14, xROW, DSR01.Item("STD_AMT"))     '기준량
                        Call setData(vS1, 15, xROW, DSR01.Item("TARGET_AMT"))     '목표발생량
                        Call setData(vS1, 16, xROW, DSR01.Item("MAKE_AMT"))     '(실 생산금)
                        If CDec(DSR01(16)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Blue
                            Call setData(vS1, 17, xROW, "+" & DSR01.Item("MIDAL_AMT"))    '(미달/과생 금액)
                        ElseIf CDec(DSR01(16) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Red
                            Call setData(vS1, 17, xROW, DSR01.Item("MIDAL_AMT"))    '(미달/과생 금액)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Black
                            Call setData(vS1, 17, xROW, DSR01.Item("MIDAL_AMT"))    '(미달/과생 금액)
                        End If
                    Else
                        ' IIf evaluates both the test and the value for every call, so DSR01.Item
                        ' is read even when the cell ends up blank.
                        Call setData(vS1, 8, xROW, IIf(DSR01.Item("UNIT_PRICE") = 0, "", DSR01.Item("UNIT_PRICE")))      '(단가)
                        Call setData(vS1, 9, xROW, IIf(DSR01.Item("TARGET_QTY") = 0, "", DSR01.Item("TARGET_QTY")))      '(목표수량)
                        Call setData(vS1, 10, xROW, IIf(DSR01.Item("TARGET_RATE") = 0, "", DSR01.Item("TARGET_RATE")))      '(목표율)
                        Call setData(vS1, 11, xROW, IIf(DSR01.Item("MAKE_QTY") = 0, "", DSR01.Item("MAKE_QTY")))      '(실 생산량)
                        Call setData(vS1, 12, xROW, IIf(DSR01.Item("MAKE_RATE") = 0, "", DSR01.Item("MAKE_RATE")))      '(율)
                        If CDec(DSR01(12)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 13, xROW, 13).ForeColor = Color.Blue
                            Call setData(vS1, 13, xROW, "+" & DSR01.Item("MIDAL_QTY"))     '(미달/과생 수량)
                        ElseIf CDec(DSR01(12) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 13, xROW, 13).ForeColor = Color.Red
                            Call setData(vS1, 13, xROW, DSR01.Item("MIDAL_QTY"))     '(미달/과생 수량)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 13, xROW, 13).ForeColor = Color.Black
                            ' In detail rows a zero shortfall is shown blank, while nonzero values
                            ' always appear.
                            Call setData(vS1, 13, xROW, IIf(DSR01.Item("MIDAL_QTY") = 0, "", DSR01.Item("MIDAL_QTY")))     '(미달/과생 수량)
                        End If
                        Call setData(vS1, 14, xROW, IIf(DSR01.Item("STD_AMT") = 0, "", DSR01.Item("STD_AMT")))      '기준량
                        Call setData(vS1, 15, xROW, IIf(DSR01.Item("TARGET_AMT") = 0, "", DSR01.Item("TARGET_AMT")))      '목표발생량
                        Call setData(vS1, 16, xROW, IIf(DSR01.Item("MAKE_AMT") = 0, "", DSR01.Item("MAKE_AMT")))      '(실 생산금)
                        If CDec(DSR01(16)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Blue
                            Call setData(vS1, 17, xROW, "+" & DSR01.Item("MIDAL_AMT"))    '(미달/과생 금액)
                        ElseIf CDec(DSR01(16) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Red
                            Call setData(vS1, 17, xROW, DSR01.Item("MIDAL_AMT"))    '(미달/과생 금액)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 17, xROW, 17).ForeColor = Color.Black
                            Call setData(vS1, 17, xROW, IIf(DSR01.Item("MIDAL_AMT") = 0, "", DSR01.Item("MIDAL_AMT")))    '(미달/과생 금액)
                        End If
                    End If
                    Call setData(vS1, 18, xROW, DSR01.Item("ADJ_QTY"))      '(조정수량)
                    Call setData(vS1, 19, xROW, DSR01.Item("REQ_QTY"))      '(추가요청수량량)
                    Call setData(vS1, 20, xROW, DSR01.Item("ADJ_AMT"))      '(조정금액)
                    Call setData(vS1, 21, xROW, DSR01.Item("REQ_AMT"))      '(추가요청금액)
                ElseIf Param_Arr(6) = "1" Then
                    Call setData(vS1, 0, xROW, DSR01.Item("TG_NAME"))      '(팀명)
                    Call setData(vS1, 1, xROW, DSR01.Item("FT_NAME"))      '(반명)
                    Call setData(vS1, 2, xROW, DSR01.Item("MACH_NAME"))      '(기계호수)
                    Call setData(vS1, 3, xROW, DSR01.Item("COM_NAME"))      '(기종명)
                    Call setData(vS1, 4, xROW, DSR01.Item("STYLE_NO"))      '(Style No)
                    Call setData(vS1, 5, xROW, DSR01.Item("BODY_GUBN"))      '(길이)
                    Call setData(vS1, 6, xROW, DSR01.Item("WS_SNAME"))      '(거래처)
                    If Trim(getData(vS1, 0, xROW) = "합계") Or Trim(getData(vS1, 0, xROW)) = "소계" Or _
                             Trim(getData(vS1, 1, xROW)) = "계" Then
                        Call setData(vS1, 7, xROW, DSR01.Item("UNIT_PRICE"))      '(단가)
                        Call setData(vS1, 8, xROW, DSR01.Item("TARGET_QTY"))      '(목표수량)
                        Call setData(vS1, 9, xROW, DSR01.Item("TARGET_RATE"))      '(목표율)
                        Call setData(vS1, 10, xROW, DSR01.Item("MAKE_QTY"))      '(실 생산량)
                        Call setData(vS1, 11, xROW, DSR01.Item("MAKE_RATE"))      '(율)

                        ' The sign is still read from positional field 12, but the coloured cell
                        ' is now column 12.
                        If CDec(DSR01(12)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 12, xROW, 12).ForeColor = Color.Blue
                            Call setData(vS1, 12, xROW, "+" & DSR01.Item("MIDAL_QTY"))     '(미달/과생 수량)
                        ElseIf CDec(DSR01(12) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 12, xROW, 12).ForeColor = Color.Red
                            Call setData(vS1, 12, xROW, DSR01.Item("MIDAL_QTY"))     '(미달/과생 수량)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 12, xROW, 12).ForeColor = Color.Black
                            Call setData(vS1, 12, xROW, DSR01.Item("MIDAL_QTY"))     '(미달/과생 수량)
                        End If
                    Else
                        Call setData(vS1, 7, xROW, IIf(DSR01.Item("UNIT_PRICE") = 0, "", DSR01.Item("UNIT_PRICE")))      '(단가)
                        Call setData(vS1, 8, xROW, IIf(DSR01.Item("TARGET_QTY") = 0, "", DSR01.Item("TARGET_QTY")))      '(목표수량)
                        Call setData(vS1, 9, xROW, IIf(DSR01.Item("TARGET_RATE") = 0, "", DSR01.Item("TARGET_RATE")))      '(목표율)
                        Call setData(vS1, 10, xROW, IIf(DSR01.Item("MAKE_QTY") = 0, "", DSR01.Item("MAKE_QTY")))      '(실 생산량)
                        Call setData(vS1, 11, xROW, IIf(DSR01.Item("MAKE_RATE") = 0, "", DSR01.Item("MAKE_RATE")))      '(율)
                        If CDec(DSR01(12)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 12, xROW, 12).ForeColor = Color.Blue
                            Call setData(vS1, 12, xROW, "+" & DSR01.Item("MIDAL_QTY"))     '(미달/과생 수량)
                        ElseIf CDec(DSR01(12) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 12, xROW, 12).ForeColor = Color.Red
                            Call setData(vS1, 12, xROW, DSR01.Item("MIDAL_QTY"))     '(미달/과생 수량)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 12, xROW, 12).ForeColor = Color.Black
                            Call setData(vS1, 12, xROW, IIf(DSR01.Item("MIDAL_QTY") = 0, "", DSR01.Item("MIDAL_QTY")))     '(미달/과생 수량)
                        End If
                    End If
                    Call setData(vS1, 13, xROW, DSR01.Item("ADJ_QTY"))      '(조정수량)
                    Call setData(vS1, 14, xROW, DSR01.Item("REQ_QTY"))      '(추가요청수량량)
                    Call setData(vS1, 15, xROW, DSR01.Item("EMP_KNAME"))      '(직원명)
                Else
                    Call setData(vS1, 0, xROW, DSR01.Item("TG_NAME"))      '(팀명)
                    Call setData(vS1, 1, xROW, DSR01.Item("FT_NAME"))      '(반명)
                    Call setData(vS1, 2, xROW, DSR01.Item("MACH_NAME"))      '(기계호수)
                    Call setData(vS1, 3, xROW, DSR01.Item("COM_NAME"))      '(기종명)
                    Call setData(vS1, 4, xROW, DSR01.Item("STYLE_NO"))      '(Style No)
                    Call setData(vS1, 5, xROW, DSR01.Item("BODY_GUBN"))      '(길이)
                    Call setData(vS1, 6, xROW, DSR01.Item("WS_SNAME"))      '(거래처)
                    If Trim(getData(vS1, 0, xROW) = "합계") Or Trim(getData(vS1, 0, xROW)) = "소계" Or _
                             Trim(getData(vS1, 1, xROW)) = "계" Then
                        Call setData(vS1, 7, xROW, DSR01.Item("UNIT_PRICE"))  '(단가)
                        Call setData(vS1, 8, xROW, DSR01.Item("STD_AMT"))      '기준량
                        Call setData(vS1, 9, xROW, DSR01.Item("TARGET_AMT"))  '목표발생량
                        Call setData(vS1, 10, xROW, DSR01.Item("MAKE_AMT"))  '(실 생산금)
                        If CDec(DSR01(16)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Blue
                            Call setData(vS1, 11, xROW, "+" & DSR01.Item("MIDAL_AMT"))    '(미달/과생 금액)
                        ElseIf CDec(DSR01(16) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Red
                            Call setData(vS1, 11, xROW, DSR01.Item("MIDAL_AMT"))    '(미달/과생 금액)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Black
                            Call setData(vS1, 11, xROW, DSR01.Item("MIDAL_AMT"))  '(미달/과생 금액)
                        End If
                    Else
                        Call setData(vS1, 7, xROW, IIf(DSR01.Item("UNIT_PRICE") = 0, "", DSR01.Item("UNIT_PRICE")))      '(단가)
                        Call setData(vS1, 8, xROW, IIf(DSR01.Item("STD_AMT") = 0, "", DSR01.Item("STD_AMT")))      '기준량
                        Call setData(vS1, 9, xROW, IIf(DSR01.Item("TARGET_AMT") = 0, "", DSR01.Item("TARGET_AMT")))      '목표발생량
                        Call setData(vS1, 10, xROW, IIf(DSR01.Item("MAKE_AMT") = 0, "", DSR01.Item("MAKE_AMT")))      '(실 생산금)
                        If CDec(DSR01(16)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Blue
                            Call setData(vS1, 11, xROW, "+" & DSR01.Item("MIDAL_AMT"))     '(미달/과생 금액)
                        ElseIf CDec(DSR01(16) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Red
                            Call setData(vS1, 11, xROW, DSR01.Item("MIDAL_AMT"))     '(미달/과생 금액)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 11, xROW, 11).ForeColor = Color.Black
                            Call setData(vS1, 11, xROW, IIf(DSR01.Item("MIDAL_AMT") = 0, "", DSR01.Item("MIDAL_AMT")))   '(미달/과생 금액)
                        End If
                    End If
                    Call setData(vS1, 12, xROW, DSR01.Item("ADJ_AMT"))      '(조정금액)
                    Call setData(vS1, 13, xROW, DSR01.Item("REQ_AMT"))      '(추가요청금액)
                    Call setData(vS1, 14, xROW, DSR01.Item("EMP_KNAME"))      '(직원명)

                End If

                ' FT_NAME "계" is tested first, so such a row gets the cRPTETOT7 colour from column
                ' 1 onward even if TG_NAME is also a total. Team subtotals and the grand total
                ' colour the whole row from column 0.
                If Trim(DSR01.Item("FT_NAME")) = "계" Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 1, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT7
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 1, xROW, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                ElseIf Trim(DSR01.Item("TG_NAME")) = "소계" Then 'TG_NAME 팀소계 
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT8 '소계색
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                ElseIf Trim(DSR01.Item("TG_NAME")) = "합계" Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT11
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                End If

                '/////////////////////////////////////////////////////////////////////////////
                tmpWS_SNAME = Trim(DSR01(iCNT + 1))

                ' Marks 60-row blocks for the column-0 merge. Example: with pROW 17, row 76 gives
                ' (76-17)+1 = 60, a multiple of 60, so rows 17 to 76 form block 0. Even-numbered
                ' blocks get a trailing space on their column-0 text, so equal team names on
                ' either side of a block boundary no longer match and Always-merge stops there.
                If xROW > pROW And (((xROW - pROW) + 1) Mod 60) = 0 Then
                    tmpBUFF = ""
                    If o1 Mod 2 = 0 Then
                        tmpBUFF = " "
                        For o2 = MROW To xROW
                            Call setData(vS1, 0, o2, getData(vS1, 0, o2) & tmpBUFF)
                        Next
                    Else
                        ' Odd-numbered blocks are rewritten with their text unchanged, which is
                        ' what makes them differ from the spaced neighbouring blocks.
                        For o2 = MROW To xROW
                            Call setData(vS1, 0, o2, getData(vS1, 0, o2))
                        Next
                    End If
                    MROW = xROW + 1
                    o1 = o1 + 1
                End If

                '/////////////////////////////////////////////////////////////////////////////
                xROW = xROW + 1

            Next

            ' Applies the same even/odd treatment to the final block, which usually holds fewer
            ' than 60 rows; xROW has already moved one past the last written row, hence xROW - 1.
            If xROW > pROW Then
                tmpBUFF = ""
                If o1 Mod 2 = 0 Then
                    tmpBUFF = " "
                    For o2 = MROW To xROW - 1
                        Call setData(vS1, 0, o2, getData(vS1, 0, o2) & tmpBUFF)
                    Next
                Else
                    For o2 = MROW To xROW - 1
                        Call setData(vS1, 0, o2, getData(vS1, 0, o2))
                    Next
                End If
                MROW = xROW + 1
                o1 = o1 + 1
            End If

            ' Reapplies RHEIGHT from pROW through the last non-empty row, which also covers the
            ' template row that the loop never resized.
            For xROW = pROW To vS1.ActiveSheet.NonEmptyRowCount - 1
                vS1.ActiveSheet.SetRowHeight(xROW, RHEIGHT)
            Next

            ' The header is written after the data because it targets fixed cells in rows 9 to 12
            ' of the loaded template.
            Call HEADER_SETTING()

            ProgressBar1.Visible = False
            PanelP11.Visible = False
            Call vS1.ResumeLayout(True)
            SPR_END(vS1)
            DATA_SEARCH01 = True

        Catch ex As Exception
            ' Any exception, including a missing column name or an unconvertible value in CDec,
            ' ends the fill here, leaving the rows written so far on the sheet.
            ProgressBar1.Visible = False
            PanelP11.Visible = False
            Call vS1.ResumeLayout(True)
            Call MsgLogBox(ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes the composed report title into row 9, column 4, after refreshing the left-side info
    ''' cells; the xTITLE argument is not read.
    ''' </summary>
    Private Sub HEADER_SETTING(Optional ByVal xTITLE As String = "")
        Dim TITLENAME As String
        Dim TYPENAME As String
        Call LEFT_HEADER_SET()
        Dim iColumn As Integer = 4
        Dim iRow As Integer = 9
        Dim CODE_GB_DIVI As String
        ' Uses the second character of Param_Arr(1): for example "X2" gives 생산2과, and an empty
        ' value gives 편직부.
        If Param_Arr(1) <> "" Then
            CODE_GB_DIVI = "생산" & Mid(Param_Arr(1), 2, 1) & "과"
        Else
            CODE_GB_DIVI = "편직부"
        End If
        If Param_Arr(3) = "1" Then
            TITLENAME = "본작업"
        ElseIf Param_Arr(3) = "2" Then
            TITLENAME = "샘플"
        Else
            TITLENAME = "샘플.본작업"
        End If

        Dim TEAMNAME As String

        If Param_Arr(5) = "A" Then
            TEAMNAME = "A조"
        ElseIf Param_Arr(5) = "B" Then
            TEAMNAME = "B조"
        Else
            TEAMNAME = "A조.B조"
        End If

        If Param_Arr(6) = "1" Then
            TYPENAME = "일생산량 생산조정"
        ElseIf Param_Arr(6) = "2" Then
            TYPENAME = "일생산금 단가조정"
        Else
            TYPENAME = "일생산량 생산조정.일생산금 단가조정"
        End If

        Dim REPORTTYPE As String
        ' Only "4" and "5" assign REPORTTYPE; for any other value it stays unassigned, which
        ' concatenates as empty text and leaves two adjacent spaces in the title.
        If Param_Arr(7) = "4" Then
            REPORTTYPE = "가동"
        ElseIf Param_Arr(7) = "5" Then
            REPORTTYPE = "설비"
        End If

        ' Example: Param_Arr(3) "1", (5) "A", (1) "X2", (7) "4" and (6) "1" produce 본작업 자체 A조 생산2과
        ' 가동 품목별 일생산량 생산조정.
        Call setData(vS1, iColumn, iRow, TITLENAME & " 자체 " & TEAMNAME & " " & CODE_GB_DIVI & " " & REPORTTYPE & " 품목별 " & TYPENAME)

        With vS1.Sheets(vS1.ActiveSheetIndex).Cells(iRow, iColumn, iRow, iColumn)
            .HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            .VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
            .Font = New Font("굴림", 12, FontStyle.Bold Or FontStyle.Underline)
        End With
    End Sub
    ''' <summary>
    ''' Fills column 0 of rows 9 to 12 with the site name, base date, print time and reporter name,
    ''' the last being Param_Arr(8). It then sets padding, font and alignment for rows 0 to 12 of
    ''' that column.
    ''' </summary>
    Private Sub LEFT_HEADER_SET()
        Dim BB_NAME As String = ""
        Dim MP_NAME As String = ""
        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 4, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Call setData(vS1, 0, 9, "사업장 : " & cSJNAME)
        ' Param_Arr(0) is the base date, reformatted by DATE2STRINGDATE2; the same raw value is
        ' also the procedure's first argument.
        Call setData(vS1, 0, 10, "기준일 : " & DATE2STRINGDATE2(Param_Arr(0)))
        Call setData(vS1, 0, 11, "출력일 : " & SQLServer_Now_Word)
        Call setData(vS1, 0, 12, "보고자 : " & Param_Arr(8))
        vS1.ActiveSheet.Cells(0, 0, 12, 0).CellPadding.Top = 0
        vS1.ActiveSheet.Cells(0, 0, 12, 0).Font = New Font("굴림", 6)
        vS1.ActiveSheet.Cells(0, 0, 12, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
    End Sub
    Private Function DATA_CHECK() As Boolean
        Try
            Return True
        Catch ex As Exception
            Call MsgLogBox(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends to the class-level list rather than replacing it, so each call adds more entries
    ''' after the existing ones; Load calls it exactly once. Split on an empty string still yields
    ''' one empty element.
    ''' </summary>
    Private Function Parameter(tmpStr As String) As List(Of String)
        Dim I As Integer
        Dim vSplit() As String
        vSplit = Split(tmpStr, "^")
        For I = 0 To UBound(vSplit) Step 1
            Call Param_Arr.Add(vSplit(I))
        Next

        Return Param_Arr
    End Function

    Public Overrides Sub tlbMain_Click(ByVal btn As System.Windows.Forms.ToolStripSplitButton)
        ' Reading ActiveRow.Index raises an exception if the sheet has no active row.
        Dim intX As Integer = vS1.ActiveSheet.ActiveRow.Index

        If btn.Equals(tsbMain1) Then  '추가
            Try


            Catch ex As Exception
                Call MsgLogBox(ex)
            End Try
        End If
        If btn.Equals(tsbMain2) Then    '삭제
            Try

            Catch ex As Exception
                Call MsgLogBox(ex)
            End Try
        End If
        If btn.Equals(tsbMain3) Then    '복사
            Try

            Catch ex As Exception
                Call MsgLogBox(ex)
            End Try
        End If

        ' Printing is the only toolbar action with a body: settings are applied to the active
        ' sheet first, so PrintSheet uses them, including the preview.
        If btn.Equals(tsbMain5) Then  '출력
            Call form_print_setting_VS1()
            vS1.PrintSheet(vS1.ActiveSheetIndex)
        End If
    End Sub
    Private Sub OpenSpreadFile(ByVal filename As String)
        Dim Tempfilename As String
        Tempfilename = filename
        Dim MsgDlgResult As String
        Try
            ' A template that fails to open only shows the exception message; loading continues
            ' with the spread as it was.
            Dim bResult As Boolean = vS1.Open(Tempfilename)
        Catch ex As Exception
            MsgDlgResult = MsgBoxEx(ex.Message, MsgBoxStyle.OkOnly).ToString
        End Try

    End Sub

    Private Sub form_print_setting_VS1()
        Dim smartPrintRulesCollection As SmartPrintRulesCollection
        Dim ex As Exception

        Try
            ' Looks up stored page settings under the current template name; when the lookup
            ' returns False, printing still follows in tlbMain_Click but uses the sheet's existing
            ' PrintInfo.
            If Not (SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ")) Then
                Exit Sub
            End If

            ' SmartPrint Settings
            smartPrintRulesCollection = New SmartPrintRulesCollection
            ' ScaleRule tries scale factors from 1 down to 0.1 in steps of 0.01 until the sheet
            ' fits; combined with SmartPrintPagesWide 1, the output is held to one page across.
            smartPrintRulesCollection.Add(New ScaleRule(ResetOption.All, 1, 0.1F, 1 / 100))
            'BestFitColumnRule: BestFit column widths for all columns in page
            smartPrintRulesCollection.Add(New BestFitColumnRule(ResetOption.All))
            smartPrintRulesCollection.Add(New LandscapeRule(ResetOption.All))

            'SmartPrint Page Setup
            pi.SmartPrintRules = smartPrintRulesCollection
            With pi
                .ZoomFactor = (1.0!)
                .FirstPageNumber = (1)
                .PrintType = (PrintType.All)
                .PageOrder = PrintPageOrder.OverThenDown
                .BestFitCols = (False)
                .BestFitRows = (False)
                .PageStart = (-1)
                .PageEnd = (-1)
                .Preview = (True)
                .ShowBorder = (False)
                .ShowGrid = (False)
                .ShowColor = (True)
                .ShowShadows = (True)
                .ShowColumnHeader = PrintHeader.Show
                .ShowRowHeader = PrintHeader.Show
                .ShowColumnFooter = PrintHeader.Hide
                .ShowColumnFooterEachPage = True
                .ShowTitle = (PrintTitle.Hide)
                .ShowSubtitle = (PrintTitle.Hide)
                .ShowPrintDialog = (False)
                .UseMax = (True)
                .UseSmartPrint = (True)
                .Opacity = (255)
                .PrintNotes = PrintNotes.None
                .PrintShapes = True
                .RepeatColStart = (-1)
                .RepeatColEnd = (-1)
                .RepeatRowStart = (0)
                ' Allows up to 500 pages down while the width stays at one page.
                .SmartPrintPagesTall = (500)      '장
                .SmartPrintPagesWide = (1)
                .HeaderHeight = (-1)
                .FooterHeight = (10)
                .PrintToPdf = (False)
                .PdfWriteMode = (0)
                .PdfWriteTo = (0)

                'Load Page Info from Database
                .Margin.Top = D_REPORT.MARGIN_TOP '(100)
                .Margin.Bottom = D_REPORT.MARGIN_BOTTON '(100)
                .RepeatRowEnd = D_REPORT.REPEATROWEND '(-1)
                .Orientation = D_REPORT.ORIENTATION '(1)
                .Centering = D_REPORT.CENTERING '(0)
                ' Spread footer codes: right-aligned, font size 8, current page number and page
                ' count.
                .Footer = "/r /fz""8"" Page /p of /pc"

                ' Overrides the False set earlier in this block, so the print dialog is shown.
                .ShowPrintDialog = (True)
            End With
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi
        Catch exPrint As Exception
            ' An exception here is only stored in a local; no message is shown and the print call
            ' in tlbMain_Click still runs.
            ex = exPrint
        End Try
    End Sub
End Class
