' Shows a ranked daily knitting report in the vS1 spreadsheet. A caret-separated parameter string
' is split into Param_Arr, which then picks the XML layout file, the column headings, the title
' text and the arguments to the [FJFQ0304_RANK] procedure. On load the layout is opened and its
' row pROW is kept as a formatting template. The header cells are then filled, and DATA_SEARCH01
' copies that template once per result row and writes values, sign colours and subtotal shading.
' The search button clears the sheet back to the template row and runs the same fill again, while
' printing goes through form_print_setting_VS1, which reads margins and repeat rows from the
' report table.
Imports FarPoint.Win.Spread.CellType

Public Class P_RPT_KNIT_RUNNING_RANK_MANAGEMENT

    ''' <summary>
    ''' Dsu01 holds the result row count plus one for the progress setup; pi is the single PrintInfo
    ''' object that form_print_setting_VS1 fills and attaches to the active sheet before each print.
    ''' </summary>
    Dim Dsu01 As Integer : Dim pi As New FarPoint.Win.Spread.PrintInfo
    ''' <summary>
    ''' pROW is the zero-based row where data begins: the layout's row 16 is the style template
    ''' every added data row copies, and rows pROW - 1 and pROW - 2 carry the column headings that
    ''' FORM_INIT writes.
    ''' </summary>
    Dim xREPORT_NAME As String = "" : Dim pROW = 16 : Dim xSUB_GUBUN As Object = "" : Dim REPORT_GUBN As String = "" : Dim xGNAME As String
    ''' <summary>
    ''' RHEIGHT is the height given to every data row; Param_Arr is filled once by Parameter and
    ''' then read by fixed index everywhere, so its order is set by the caller's parameter string.
    ''' </summary>
    Dim RHEIGHT = 10 : Dim XPROCEDURE As String : Dim Param_Arr As List(Of String) = New List(Of String)

#Region " 폼로드 시 "

    Private Sub P_RPT_KNIT_RUNNING_RANK_MANAGEMENT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters here: Parameter must fill Param_Arr before index 4 chooses the layout
        ' name, FORM_INIT needs that name to open the XML file, and the header and data fill both
        ' write into the opened layout.
        Dim I As Integer = 0 : Parameter(Pub.RPARAMETER) : XPROCEDURE = "[FJFQ0304_RANK]"
        ' An empty fifth parameter selects the combined layout with both quantity and amount
        ' columns; any other value selects the narrower layout.
        If Param_Arr(4) = "" Then
            xREPORT_NAME = "F_RPT_KNIT_RUNNING_RANK_MANAGEMENT_ALL"
        Else
            xREPORT_NAME = "F_RPT_KNIT_RUNNING_RANK_MANAGEMENT"
        End If
        Me.Text = Me.Text & " [" & Me.Name & "]" : FORM_INIT() : DATA_INIT() : DATA_SEARCH01()
    End Sub

    Private Sub FORM_INIT()
        ' TLS_SET receives two five-flag arrays here; the later calls in this form pass Nothing
        ' for the first array and only change the second.
        Call TLS_SET(Me.tlsMain, {True, True, True, True, True}, {False, False, False, False, True}, Nothing)
        Call grpCondHide(vS1) : grpCond.Visible = False
        Dim xFilename As String = ""
        ' Without the startup folder the method returns at once, so no layout, signature or
        ' headings are loaded.
        If Not System.IO.Directory.Exists(Application.StartupPath & "\") Then
            Exit Sub
        End If
        xFilename = Application.StartupPath & "\" & xREPORT_NAME
        If xFilename = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Exit Sub
        End If

        ' The layout file is the report name plus .xml in the startup folder, e.g.
        ' F_RPT_KNIT_RUNNING_RANK_MANAGEMENT_ALL.xml when the fifth parameter is empty; an open
        ' error is shown by OpenSpreadFile and this method carries on.
        xFilename = xFilename & ".xml"
        OpenSpreadFile(xFilename)

        ' The template row is cleared of data only, keeping its cell styles for later copying,
        ' while every row below it loses both data and formatting.
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)

        ' The signature image is attached only when the layout has a shape named rectangle1;
        ' SIGN.PNG must then exist in the startup folder or Image.FromFile throws.
        If Not IsNothing(vS1.ActiveSheet.GetShape("rectangle1")) Then
            DirectCast(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage = New FarPoint.Win.Picture(Image.FromFile(IO.Path.Combine(Application.StartupPath, "SIGN.PNG")))
            DirectCast(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage.Style = CType(1, FarPoint.Win.RenderStyle)
        End If

        ' Rows 0 to 10 of column 0 get a very small font; LEFT_HEADER_SET later sets rows 0 to 12
        ' of that column to size 6, and the later call wins where the two ranges overlap.
        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 10, 0).Font = New Font("굴림", 4.5)

        ' Headings follow two parameters: index 4 picks which columns exist, and index 2 = "3"
        ' picks the 불량 wording while any other value picks the 미달 wording. The combined layout
        ' relabels only columns 10, 11, 14 and 15; the narrow layouts write columns 8 to 11 plus a
        ' group heading two rows above the data.
        If Param_Arr(4) = "" Then
            If Param_Arr(2) = "3" Then
                Call M_SPREAD.setData(vS1, 10, pROW - 1, "불량량", "", False)
                Call M_SPREAD.setData(vS1, 11, pROW - 1, "불량률(%)", "", False)
                Call M_SPREAD.setData(vS1, 14, pROW - 1, "불량금", "", False)
                Call M_SPREAD.setData(vS1, 15, pROW - 1, "불량률(%)", "", False)
            Else
                Call M_SPREAD.setData(vS1, 10, pROW - 1, "미달량", "", False)
                Call M_SPREAD.setData(vS1, 11, pROW - 1, "미달률(%)", "", False)
                Call M_SPREAD.setData(vS1, 14, pROW - 1, "미달금", "", False)
                Call M_SPREAD.setData(vS1, 15, pROW - 1, "미달률(%)", "", False)
            End If

        ElseIf Param_Arr(4) = "1" Then
            Call M_SPREAD.setData(vS1, 8, pROW - 2, "수량", "", False)
            If Param_Arr(2) = "3" Then
                Call M_SPREAD.setData(vS1, 8, pROW - 1, "목표량", "", False)
                Call M_SPREAD.setData(vS1, 9, pROW - 1, "생산량", "", False)
                Call M_SPREAD.setData(vS1, 10, pROW - 1, "불량량", "", False)
                Call M_SPREAD.setData(vS1, 11, pROW - 1, "불량률(%)", "", False)
            Else
                Call M_SPREAD.setData(vS1, 8, pROW - 1, "목표량", "", False)
                Call M_SPREAD.setData(vS1, 9, pROW - 1, "생산량", "", False)
                Call M_SPREAD.setData(vS1, 10, pROW - 1, "미달량", "", False)
                Call M_SPREAD.setData(vS1, 11, pROW - 1, "미달률(%)", "", False)
            End If
        Else
            ' Any fifth parameter other than empty or "1" falls here, so the columns are labelled
            ' as amounts.
            Call M_SPREAD.setData(vS1, 8, pROW - 2, "금액", "", False)
            If Param_Arr(2) = "3" Then
                Call M_SPREAD.setData(vS1, 8, pROW - 1, "목표금", "", False)
                Call M_SPREAD.setData(vS1, 9, pROW - 1, "생산금", "", False)
                Call M_SPREAD.setData(vS1, 10, pROW - 1, "불량금", "", False)
                Call M_SPREAD.setData(vS1, 11, pROW - 1, "불량률(%)", "", False)
            Else
                Call M_SPREAD.setData(vS1, 8, pROW - 1, "목표금", "", False)
                Call M_SPREAD.setData(vS1, 9, pROW - 1, "생산금", "", False)
                Call M_SPREAD.setData(vS1, 10, pROW - 1, "미달금", "", False)
                Call M_SPREAD.setData(vS1, 11, pROW - 1, "미달률(%)", "", False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the title and the left header block before any data is loaded, so an empty result
    ''' still shows a complete header.
    ''' </summary>
    Private Sub DATA_INIT()
        Call HEADER_SETTING()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Clearing, then cutting RowCount to pROW + 1, removes the rows added by the previous
        ' search and leaves only the styled template row for DATA_SEARCH01 to copy.
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
        vS1.ActiveSheet.RowCount = pROW + 1
        ' DATA_CHECK as shown always returns True, so every click reruns the query.
        If DATA_CHECK() = True Then Call DATA_SEARCH01()
        Call TLS_SET(Me.tlsMain, Nothing, {False, False, False, False, True}, Nothing)

    End Sub

    Private Sub vS1_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs)
        Dim R01 As Integer = e.Row : Dim C01 As Integer = e.Column
        If sender.Equals(vS1) Then
            If e.Button = MouseButtons.Right Then

            End If
        End If
    End Sub

    ''' <summary>
    ''' Entering the sheet turns on the third toolbar flag and LostFocus turns it off again; both
    ''' keep the fifth flag on.
    ''' </summary>
    Private Sub vS1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim RCNT As Integer = vS1.ActiveSheet.ActiveRow.Index
        Call TLS_SET(Me.tlsMain, Nothing, {False, False, True, False, True}, Nothing)
    End Sub

    Private Sub vS1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Call TLS_SET(Me.tlsMain, Nothing, {False, False, False, False, True}, Nothing)
    End Sub

    Private Sub vS1_ActiveSheetChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles vS1.ActiveSheetChanged
        ' ActiveSheetIndex is compared with the string "2" through implicit conversion, so the
        ' name controls are hidden only while the third sheet is active.
        If vS1.ActiveSheetIndex = "2" Then
            cboYSNAME.Visible = False : txtYSNAME.Visible = False
        Else
            cboYSNAME.Visible = True : txtYSNAME.Visible = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Runs the ranking procedure and writes one spreadsheet row per result row. It returns True
    ''' when rows were written, and False when none came back or an exception was caught. Layout
    ''' stays suspended for the whole fill, and every exit path resumes it and hides the progress
    ''' panel.
    ''' </summary>
    Private Function DATA_SEARCH01() As Boolean
        Try
            Dim R01 As Integer = 1 : Dim R02 As Integer = 1 : Dim R01_BAK As Integer = 0 : Dim RCNT As Integer = 0 : Dim PREROW As Integer = 0
            Dim I As Integer = 0 : Dim J As Integer = 0 : Dim K As Integer = 0 : Dim PREROW2 As Integer = 0 : Dim PREROW3 As Integer = 0
            Dim DR01 As DataRow = Nothing : Dim CNT As Integer = 0 : Dim LASTCOLOR As Integer = 0 : Dim PREROW4 As Integer = 0
            Dim MERGE1 As String = "0" : Dim MERGE2 As String = "0" : Dim MERGE3 As String = "0" : Dim MERGE4 As String = ""
            Dim MERGE5 As String = "" : Dim Cell As New TextCellType : Dim TEMP01 As String = "" : Dim COLB As String = "" : Dim COLD As Integer = 0
            Dim B13 As String = ""
            vS1.SuspendLayout()
            ProgressBar1.Visible = True : PanelP11.Visible = True

            R01 = 1 : R02 = 1 : R01_BAK = 0 : RCNT = 0 : PREROW = Me.pROW : CNT = 0 : LASTCOLOR = 0 : PREROW4 = 0

            CNT = 0
            PREROW = pROW
            I = 0 : J = 0 : K = 0 : B13 = ""
            MERGE1 = "0" : MERGE5 = ""
            Cell = New TextCellType
            Cell.ShrinkToFit = True
            ' Shrink-to-fit text cells are set on the template row before it is copied, so every
            ' added row inherits them.
            vS1.ActiveSheet.Cells(pROW, 0, pROW, vS1.ActiveSheet.ColumnCount - 1).CellType = Cell

            ' The first six parameters go to the procedure in order; the seventh, Param_Arr(6), is
            ' only printed in the header.
            DS01 = PrcDS(XPROCEDURE, cn, Param_Arr(0), Param_Arr(1), Param_Arr(2), Param_Arr(3), Param_Arr(4), Param_Arr(5))
            ' With no rows the header is rebuilt and the sheet stays at the template row; Load and
            ' btnSearch_Click both ignore the False result.
            If DS01.Tables(0).Rows.Count = 0 Then
                ProgressBar1.Visible = False : PanelP11.Visible = False : vS1.ResumeLayout(True) : Call MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", 0, Nothing, Nothing, Nothing, "", "", "") : Call HEADER_SETTING() : Return False
            End If

            ' The progress helper is used only above 10000: e.g. 10000 result rows give Dsu01 =
            ' 10001, which triggers it.
            Dsu01 = DS01.Tables(0).Rows.Count + 1
            If Dsu01 > 10000 Then
                Call PRG_SET(prg, Me, Dsu01)
            End If

            ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1
            R01 = pROW : RCNT = 0
            ' The template row is cleared of data and set to white before the loop, so a previous
            ' search's values and colours do not carry into the copied rows.
            vS1.ActiveSheet.ClearRange(R01, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 0, R01, vS1.ActiveSheet.ColumnCount - 1).BackColor = Color.FromArgb(255, 255, 255)
            ' Column 0 merges any adjacent equal cells, and columns 1 to 3 merge only within
            ' ranges already merged to their left, so repeated names print once per group; the
            ' 60-row block handling below depends on this.
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, FarPoint.Win.Spread.Model.MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(2, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(3, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            R01 = pROW

            For Each DR01 In DS01.Tables(0).Rows
                ' The first result row is written into the template row itself. Each later row
                ' inserts a new row, copies the template's formatting and values into it, then
                ' clears the data so that only the styling remains.
                If R01 > pROW Then
                    vS1.ActiveSheet.AddRows(R01, 1) : vS1.ActiveSheet.SetRowHeight(R01, RHEIGHT)
                    vS1.ActiveSheet.CopyRange(pROW, 0, R01, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.ClearRange(R01, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                End If

                ' Columns 0 to 7 hold the same fields in every layout; the value columns that
                ' follow depend on Param_Arr(4).
                Call M_SPREAD.setData(vS1, 0, R01, DR01("FT_NAME"), "", False)
                Call M_SPREAD.setData(vS1, 1, R01, DR01("AB"), "", False)
                Call M_SPREAD.setData(vS1, 2, R01, DR01("GUBN"), "", False)
                Call M_SPREAD.setData(vS1, 3, R01, DR01("UPMU"), "", False)
                Call M_SPREAD.setData(vS1, 4, R01, DR01("SEQ1"), "", False)
                Call M_SPREAD.setData(vS1, 5, R01, DR01("SEQ2"), "", False)
                Call M_SPREAD.setData(vS1, 6, R01, DR01("EMP_KNAME"), "", False)
                Call M_SPREAD.setData(vS1, 7, R01, DR01("GRADE"), "", False)

                ' Combined layout: quantity values go in columns 8 to 11, amounts in 12 to 15 and
                ' ranks in 16 and 17.
                If Param_Arr(4) = "" Then
                    ' Rows whose first column reads 합계 or 소계 show zeros as they are; other rows
                    ' show a zero as a blank cell.
                    If Trim(M_SPREAD.getData(vS1, 0, R01) = "합계") Or Trim(M_SPREAD.getData(vS1, 0, R01)) = "소계" Then
                        Call M_SPREAD.setData(vS1, 8, R01, DR01("QTY1"), "", False)
                        Call M_SPREAD.setData(vS1, 9, R01, DR01("QTY2"), "", False)
                        ' Each signed column follows one rule: above zero gets blue text and a "+"
                        ' prefix, below zero red, zero black. For example a QTY3 of 5 shows as +5
                        ' in blue and -5 shows as -5 in red. The test reads the row by ordinal (10
                        ' here) while the text comes from the named column, so the procedure's
                        ' column order decides which value drives the colour.
                        If CDec(DR01(10)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Blue
                            Call M_SPREAD.setData(vS1, 10, R01, "+" & DR01("QTY3"), "", False)
                        ElseIf CDec(DR01(10) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Red
                            Call M_SPREAD.setData(vS1, 10, R01, DR01("QTY3"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Black
                            Call M_SPREAD.setData(vS1, 10, R01, DR01("QTY3"), "", False)
                        End If

                        If CDec(DR01(11)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Blue
                            Call M_SPREAD.setData(vS1, 11, R01, "+" & DR01("RATE1"), "", False)
                        ElseIf CDec(DR01(11) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Red
                            Call M_SPREAD.setData(vS1, 11, R01, DR01("RATE1"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Black
                            Call M_SPREAD.setData(vS1, 11, R01, DR01("RATE1"), "", False)
                        End If

                        Call M_SPREAD.setData(vS1, 12, R01, DR01("AMT1"), "", False)
                        Call M_SPREAD.setData(vS1, 13, R01, DR01("AMT2"), "", False)

                        If CDec(DR01(14)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 14, R01, 14).ForeColor = Color.Blue
                            Call M_SPREAD.setData(vS1, 14, R01, "+" & DR01("AMT3"), "", False)
                        ElseIf CDec(DR01(14) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 14, R01, 14).ForeColor = Color.Red
                            Call M_SPREAD.setData(vS1, 14, R01, DR01("AMT3"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 14, R01, 14).ForeColor = Color.Black
                            Call M_SPREAD.setData(vS1, 14, R01, DR01("AMT3"), "", False)
                        End If

                        If CDec(DR01(15)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 15, R01, 15).ForeColor = Color.Blue
                            Call M_SPREAD.setData(vS1, 15, R01, "+" & DR01("RATE2"), "", False)
                        ElseIf CDec(DR01(15) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 15, R01, 15).ForeColor = Color.Red
                            Call M_SPREAD.setData(vS1, 15, R01, DR01("RATE2"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 15, R01, 15).ForeColor = Color.Black
                            Call M_SPREAD.setData(vS1, 15, R01, DR01("RATE2"), "", False)
                        End If

                    Else
                        ' IIf evaluates both branches and compares the field with 0, so these
                        ' fields must hold numbers; a zero becomes an empty cell on detail rows.
                        Call M_SPREAD.setData(vS1, 8, R01, IIf(DR01("QTY1") = 0, "", DR01("QTY1")), "", False)

                        Call M_SPREAD.setData(vS1, 9, R01, IIf(DR01("QTY2") = 0, "", DR01("QTY2")), "", False)

                        If CDec(DR01(10)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Blue
                            Call M_SPREAD.setData(vS1, 10, R01, "+" & DR01("QTY3"), "", False)
                        ElseIf CDec(DR01(10) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Red
                            Call M_SPREAD.setData(vS1, 10, R01, DR01("QTY3"), "", False)
                        Else
                            ' The blank-for-zero substitution appears only in the zero branch,
                            ' because the other two branches already know the value is not zero.
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Black
                            Call M_SPREAD.setData(vS1, 10, R01, IIf(DR01("QTY3") = 0, "", DR01("QTY3")), "", False)
                        End If

                        If CDec(DR01(11)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Blue
                            Call M_SPREAD.setData(vS1, 11, R01, "+" & DR01("RATE1"), "", False)
                        ElseIf CDec(DR01(11) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Red
                            Call M_SPREAD.setData(vS1, 11, R01, DR01("RATE1"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Black
                            Call M_SPREAD.setData(vS1, 11, R01, IIf(DR01("RATE1") = 0, "", DR01("RATE1")), "", False)
                        End If

                        Call M_SPREAD.setData(vS1, 12, R01, IIf(DR01("AMT1") = 0, "", DR01("AMT1")), "", False)
                        Call M_SPREAD.setData(vS1, 13, R01, IIf(DR01("AMT2") = 0, "", DR01("AMT2")), "", False)
                        If CDec(DR01(14)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 14, R01, 14).ForeColor = Color.Blue
                            Call M_SPREAD.setData(vS1, 14, R01, "+" & DR01("AMT3"), "", False)
                        ElseIf CDec(DR01(14) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 14, R01, 14).ForeColor = Color.Red
                            Call M_SPREAD.setData(vS1, 14, R01, DR01("AMT3"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 14, R01, 14).ForeColor = Color.Black
                            Call M_SPREAD.setData(vS1, 14, R01, IIf(DR01("AMT3") = 0, "", DR01("AMT3")), "", False)
                        End If

                        If CDec(DR01(15)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 15, R01, 15).ForeColor = Color.Blue
                            Call M_SPREAD.setData(vS1, 15, R01, "+" & DR01("RATE2"), "", False)
                        ElseIf CDec(DR01(15) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 15, R01, 15).ForeColor = Color.Red
                            Call M_SPREAD.setData(vS1, 15, R01, DR01("RATE2"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 15, R01, 15).ForeColor = Color.Black
                            Call M_SPREAD.setData(vS1, 15, R01, IIf(DR01("RATE2") = 0, "", DR01("RATE2")), "", False)
                        End If
                    End If
                    ' Ranks sit in columns 16 and 17 only in the combined layout; the narrow
                    ' layouts place them in 12 and 13.
                    Call M_SPREAD.setData(vS1, 16, R01, DR01("RANK1"), "", False)
                    Call M_SPREAD.setData(vS1, 17, R01, DR01("RANK2"), "", False)
                ElseIf Param_Arr(4) = "1" Then
                    If Trim(M_SPREAD.getData(vS1, 0, R01) = "합계") Or Trim(M_SPREAD.getData(vS1, 0, R01)) = "소계" Then
                        Call M_SPREAD.setData(vS1, 8, R01, DR01("QTY1"), "", False)
                        Call M_SPREAD.setData(vS1, 9, R01, DR01("QTY2"), "", False)

                        If CDec(DR01(10)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Blue
                            Call M_SPREAD.setData(vS1, 10, R01, "+" & DR01("QTY3"), "", False)
                        ElseIf CDec(DR01(10) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Red
                            Call M_SPREAD.setData(vS1, 10, R01, DR01("QTY3"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Black
                            Call M_SPREAD.setData(vS1, 10, R01, DR01("QTY3"), "", False)
                        End If

                        If CDec(DR01(11)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Blue
                            Call M_SPREAD.setData(vS1, 11, R01, "+" & DR01("RATE1"), "", False)
                        ElseIf CDec(DR01(11) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Red
                            Call M_SPREAD.setData(vS1, 11, R01, DR01("RATE1"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Black
                            Call M_SPREAD.setData(vS1, 11, R01, DR01("RATE1"), "", False)
                        End If
                    Else
                        Call M_SPREAD.setData(vS1, 8, R01, IIf(DR01("QTY1") = 0, "", DR01("QTY1")), "", False)
                        Call M_SPREAD.setData(vS1, 9, R01, IIf(DR01("QTY2") = 0, "", DR01("QTY2")), "", False)
                        If CDec(DR01(10)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Blue
                            Call M_SPREAD.setData(vS1, 10, R01, "+" & DR01("QTY3"), "", False)
                        ElseIf CDec(DR01(10) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Red
                            Call M_SPREAD.setData(vS1, 10, R01, DR01("QTY3"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Black
                            Call M_SPREAD.setData(vS1, 10, R01, IIf(DR01("QTY3") = 0, "", DR01("QTY3")), "", False)
                        End If

                        If CDec(DR01(11)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Blue
                            Call M_SPREAD.setData(vS1, 11, R01, "+" & DR01("RATE1"), "", False)
                        ElseIf CDec(DR01(11) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Red
                            Call M_SPREAD.setData(vS1, 11, R01, DR01("RATE1"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Black
                            Call M_SPREAD.setData(vS1, 11, R01, IIf(DR01("RATE1") = 0, "", DR01("RATE1")), "", False)
                        End If

                    End If
                    Call M_SPREAD.setData(vS1, 12, R01, DR01("RANK1"), "", False)
                    Call M_SPREAD.setData(vS1, 13, R01, DR01("RANK2"), "", False)
                Else
                    ' Amount-only layout: AMT1 to RATE2 move into columns 8 to 11, so the sign
                    ' tests read ordinals 14 and 15 but colour columns 10 and 11.
                    If Trim(M_SPREAD.getData(vS1, 0, R01) = "합계") Or Trim(M_SPREAD.getData(vS1, 0, R01)) = "소계" Then
                        '금액
                        Call M_SPREAD.setData(vS1, 8, R01, DR01("AMT1"), "", False)
                        Call M_SPREAD.setData(vS1, 9, R01, DR01("AMT2"), "", False)

                        If CDec(DR01(14)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Blue
                            Call M_SPREAD.setData(vS1, 10, R01, "+" & DR01("AMT3"), "", False)
                        ElseIf CDec(DR01(14) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Red
                            Call M_SPREAD.setData(vS1, 10, R01, DR01("AMT3"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Black
                            Call M_SPREAD.setData(vS1, 10, R01, DR01("AMT3"), "", False)
                        End If

                        If CDec(DR01(15)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Blue
                            Call M_SPREAD.setData(vS1, 11, R01, "+" & DR01("RATE2"), "", False)
                        ElseIf CDec(DR01(15) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Red
                            Call M_SPREAD.setData(vS1, 11, R01, DR01("RATE2"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Black
                            Call M_SPREAD.setData(vS1, 11, R01, DR01("RATE2"), "", False)
                        End If
                    Else
                        Call M_SPREAD.setData(vS1, 8, R01, IIf(DR01("AMT1") = 0, "", DR01("AMT1")), "", False)
                        Call M_SPREAD.setData(vS1, 9, R01, IIf(DR01("AMT2") = 0, "", DR01("AMT2")), "", False)
                        If CDec(DR01(14)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Blue
                            Call M_SPREAD.setData(vS1, 10, R01, "+" & DR01("AMT3"), "", False)
                        ElseIf CDec(DR01(14) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Red
                            Call M_SPREAD.setData(vS1, 10, R01, DR01("AMT3"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 10, R01, 10).ForeColor = Color.Black
                            Call M_SPREAD.setData(vS1, 10, R01, IIf(DR01("AMT3") = 0, "", DR01("AMT3")), "", False)
                        End If

                        If CDec(DR01(15)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Blue
                            Call M_SPREAD.setData(vS1, 11, R01, "+" & DR01("RATE2"), "", False)
                        ElseIf CDec(DR01(15) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Red
                            Call M_SPREAD.setData(vS1, 11, R01, DR01("RATE2"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 11, R01, 11).ForeColor = Color.Black
                            Call M_SPREAD.setData(vS1, 11, R01, IIf(DR01("RATE2") = 0, "", DR01("RATE2")), "", False)
                        End If
                    End If
                    Call M_SPREAD.setData(vS1, 12, R01, DR01("RANK1"), "", False)
                    Call M_SPREAD.setData(vS1, 13, R01, DR01("RANK2"), "", False)
                End If

                ' Shading is chosen by FT_NAME first: a 소계 or 합계 row is shaded across all columns,
                ' while a 계 in AB shades from column 1 onward, leaving merged column 0 with its
                ' own colour.
                If Trim(DR01("FT_NAME")) = "소계" Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 0, R01, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT8
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 0, R01, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                ElseIf Trim(DR01("FT_NAME")) = "합계" Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 0, R01, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT11
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 0, R01, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                ElseIf Trim(DR01("AB")) = "계" Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 1, R01, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT7
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(R01, 1, R01, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                End If
                TEMP01 = Trim(DR01(RCNT + 1))

                ' Every 60 rows the current block of column 0 is closed. Even-numbered blocks get
                ' a trailing space and odd-numbered ones are rewritten unchanged, so neighbouring
                ' blocks never hold identical text and the column-0 merge cannot span a block
                ' boundary. With pROW = 16 the first close is at R01 = 75: rows 16 to 75 get a
                ' space, PREROW becomes 76 and CNT becomes 1. The next close, at R01 = 135, leaves
                ' rows 76 to 135 as they are.
                If R01 > pROW And ((R01 - pROW + 1) Mod 60 = 0) Then
                    COLB = ""
                    If CNT Mod 2 = 0 Then
                        COLB = " "
                        For I = PREROW To R01
                            Call M_SPREAD.setData(vS1, 0, I, M_SPREAD.getData(vS1, 0, I) & COLB, "", False)
                        Next
                    Else
                        For I = PREROW To R01
                            Call M_SPREAD.setData(vS1, 0, I, M_SPREAD.getData(vS1, 0, I), "", False)
                        Next
                    End If
                    PREROW = R01 + 1 : CNT = CNT + 1
                End If
                R01 = R01 + 1
            Next

            ' The final partial block gets the same alternating treatment and ends at R01 - 1,
            ' because R01 has already moved past the last written row. If the last row closed a
            ' block exactly, PREROW is beyond R01 - 1 and nothing is rewritten.
            If R01 > pROW Then
                COLB = ""
                If CNT Mod 2 = 0 Then
                    COLB = " "
                    For I = PREROW To R01 - 1
                        Call M_SPREAD.setData(vS1, 0, I, M_SPREAD.getData(vS1, 0, I) & COLB, "", False)
                    Next
                Else
                    For I = PREROW To R01 - 1
                        Call M_SPREAD.setData(vS1, 0, I, M_SPREAD.getData(vS1, 0, I), "", False)
                    Next
                End If
                PREROW = R01 + 1 : CNT = CNT + 1
            End If

            ' Row heights are reset up to the last non-empty row, which covers the template row
            ' and every inserted row.
            For R01 = pROW To vS1.ActiveSheet.NonEmptyRowCount - 1
                vS1.ActiveSheet.SetRowHeight(R01, RHEIGHT)
            Next

            ' The header is written again after the fill so the title and left block match the
            ' same parameters.
            Call HEADER_SETTING()
            ProgressBar1.Visible = False : PanelP11.Visible = False : vS1.ResumeLayout(True)
            Call M_SPREAD.SPR_END(vS1)
            Return True
        Catch ex As Exception
            ProgressBar1.Visible = False : PanelP11.Visible = False : vS1.ResumeLayout(True)
            Call MsgLogBox(ex) : Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the report title into row 9, column 3 from three parameters; xTITLE is reassigned on
    ''' every path before it is used.
    ''' </summary>
    Private Sub HEADER_SETTING(Optional ByVal xTITLE As String = "")
        Call LEFT_HEADER_SET() : Dim C03 As Integer = 3 : Dim R02 As Integer = 9 : Dim Busur As String : Dim DayName As String

        ' The department text takes the second character of Param_Arr(1): a value such as "12"
        ' gives 생산2과, and an empty value gives 편직부.
        If Not Param_Arr(1) = "" Then
            DayName = "생산" & Mid(Param_Arr(1), 2, 1) & "과"
        Else
            DayName = "편직부"
        End If

        ' Only "A" and "B" name a single shift; any other value, including empty, prints both.
        If Param_Arr(3) = "A" Then
            Busur = "A조"
        ElseIf Param_Arr(3) = "B" Then
            Busur = "B조"
        Else
            Busur = "A조.B조"
        End If

        ' Param_Arr(2) picks the measure ("1", "2", otherwise the third wording) and Param_Arr(4)
        ' picks quantity ("1"), amount ("2") or both, which gives nine possible titles.
        If Param_Arr(2) = "1" Then
            If Param_Arr(4) = "1" Then
                xTITLE = "일생산량 순위관리"
            ElseIf Param_Arr(4) = "2" Then
                xTITLE = "일생산금 순위관리"
            Else
                xTITLE = "일생산량.일생산금 순위관리"
            End If
        ElseIf Param_Arr(2) = "2" Then
            If Param_Arr(4) = "1" Then
                xTITLE = "일미달량 순위관리"
            ElseIf Param_Arr(4) = "2" Then
                xTITLE = "일미달금 순위관리"
            Else
                xTITLE = "일미달량.일미달금 순위관리"
            End If
        Else
            If Param_Arr(4) = "1" Then
                xTITLE = "일불량량 순위관리"
            ElseIf Param_Arr(4) = "2" Then
                xTITLE = "일불량금 순위관리"
            Else
                xTITLE = "일불량량.일불량금 순위관리"
            End If
        End If

        ' The whole title is one string in a single cell, set centred, bottom-aligned, bold and
        ' underlined at size 12.
        Call M_SPREAD.setData(vS1, C03, R02, "본작업 자체 " & Busur & " " & DayName & " 가동 개인별호기 " & xTITLE, "", False)
        With vS1.Sheets(vS1.ActiveSheetIndex).Cells(R02, C03, R02, C03)
            .HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            .VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
            .Font = New Font("굴림", 12, (Font.Style.Underline) Or (Font.Style.Bold))
        End With
    End Sub

    ''' <summary>
    ''' Writes the site, base date, print time and reporter labels into column 0, rows 9 to 12, then
    ''' styles rows 0 to 12 of that column.
    ''' </summary>
    Private Sub LEFT_HEADER_SET()
        Dim xCOLOR As String = ""
        Dim xPLAN_DAY As String = ""
        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 4, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Call M_SPREAD.setData(vS1, 0, 9, "사업장 : " & cSJNAME, "", False)
        ' Param_Arr(0) is formatted by DATE2STRINGDATE2 and Param_Arr(6) is printed as given, so
        ' the parameter string needs at least seven parts.
        Call M_SPREAD.setData(vS1, 0, 10, "기준일 : " & DATE2STRINGDATE2(Param_Arr(0), ""), "", False)
        Call M_SPREAD.setData(vS1, 0, 11, "출력일 : " & SQLServer_Now_Word(), "", False)
        Call M_SPREAD.setData(vS1, 0, 12, "보고자 : " & Param_Arr(6), "", False)
        vS1.ActiveSheet.Cells(0, 0, 12, 0).CellPadding.Top = 0
        vS1.ActiveSheet.Cells(0, 0, 12, 0).Font = New Font("굴림", 6)
        vS1.ActiveSheet.Cells(0, 0, 12, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
    End Sub

    Private Function DATA_CHECK() As Boolean
        Try
            Return True
        Catch ex As Exception
            Call MsgLogBox(ex) : Return False
        End Try
    End Function

    ''' <summary>
    ''' Splits on ^ and appends each piece to Param_Arr in order, so "a^b^c" adds entries at indices
    ''' 0, 1 and 2 when the list starts empty. It never clears the list, so it is meant to run once
    ''' per form.
    ''' </summary>
    Private Function Parameter(ByVal tmpStr As String) As List(Of String)
        Dim tmpArr() As String
        Dim I As Integer = 0
        tmpArr = Split(tmpStr, "^")
        For I = 0 To UBound(tmpArr)
            Param_Arr.Add(tmpArr(I))
        Next
        Return Param_Arr
    End Function

    ''' <summary>
    ''' Only tsbMain5 does work: it builds the print settings, then prints the active sheet. If
    ''' form_print_setting_VS1 returns early because the report record is not found, the sheet
    ''' prints with whatever PrintInfo it already had.
    ''' </summary>
    Public Overrides Sub tlbMain_Click(btn As System.Windows.Forms.ToolStripSplitButton)
        Dim R01 As Integer = vS1.ActiveSheet.ActiveRow.Index
        If btn.Equals(tsbMain1) Then
            Try

            Catch ex As Exception
                Call MsgLogBox(ex)
            End Try
        End If
        If btn.Equals(tsbMain2) Then
            Try

            Catch ex As Exception
                Call MsgLogBox(ex)
            End Try
        End If
        If btn.Equals(tsbMain3) Then
            Try

            Catch ex As Exception
                Call MsgLogBox(ex)
            End Try
        End If
        If btn.Equals(tsbMain5) Then
            Call form_print_setting_VS1()
            vS1.PrintSheet(vS1.ActiveSheetIndex)
        End If
    End Sub

    ''' <summary>
    ''' Loads the spreadsheet layout into vS1; an open error is shown as a message and not rethrown,
    ''' so FORM_INIT continues with the current sheet.
    ''' </summary>
    Private Sub OpenSpreadFile(ByVal filename As String)
        Dim fname As String = filename
        Try
            Dim bResult As Boolean = Me.vS1.Open(fname)
        Catch ex As Exception
            MsgBoxEx(ex.Message, 0, Nothing, Nothing, Nothing, "", "", "").ToString()
        End Try
    End Sub

    Private Sub form_print_setting_VS1()
        Try
            ' Quotes in the report name are doubled before it goes into the WHERE text; when no
            ' record matches, the method returns and pi is not attached.
            If T_REPORT.SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & Replace(xREPORT_NAME, "'", "''") & "' ") = False Then Exit Sub

            ' Smart print scales from 1.0 down to 0.1 in 0.01 steps, fits columns and allows
            ' landscape, with one page wide and up to 500 pages tall, so wide reports shrink
            ' rather than split sideways.
            Dim coll As FarPoint.Win.Spread.SmartPrintRulesCollection = New FarPoint.Win.Spread.SmartPrintRulesCollection

            coll.Add(New FarPoint.Win.Spread.ScaleRule(FarPoint.Win.Spread.ResetOption.None, 1.0F, 0.1F, 0.01F))
            coll.Add(New FarPoint.Win.Spread.BestFitColumnRule(FarPoint.Win.Spread.ResetOption.None))
            coll.Add(New FarPoint.Win.Spread.LandscapeRule(FarPoint.Win.Spread.ResetOption.None))
            pi.SmartPrintRules = coll

            With pi
                .ZoomFactor = 1.0F
                .FirstPageNumber = 1
                .PrintType = CType(1, FarPoint.Win.Spread.PrintType)
                .PageOrder = CType(2, FarPoint.Win.Spread.PrintPageOrder)
                .BestFitCols = False
                .BestFitRows = False
                .PageStart = -1
                .PageEnd = -1
                .Preview = True
                .ShowBorder = False
                .ShowGrid = False
                .ShowColor = True
                .ShowShadows = True
                .ShowColumnHeader = CType(2, FarPoint.Win.Spread.PrintHeader)
                .ShowRowHeader = CType(2, FarPoint.Win.Spread.PrintHeader)
                .ShowColumnFooter = CType(0, FarPoint.Win.Spread.PrintHeader)
                .ShowColumnFooterEachPage = True
                .ShowTitle = CType(0, FarPoint.Win.Spread.PrintTitle)
                .ShowSubtitle = CType(0, FarPoint.Win.Spread.PrintTitle)
                .ShowPrintDialog = False
                .UseMax = True
                .UseSmartPrint = True
                .Opacity = 255
                .PrintNotes = CType(0, FarPoint.Win.Spread.PrintNotes)
                .PrintShapes = True
                .RepeatColStart = -1
                .RepeatColEnd = -1
                ' Rows from 0 to the stored REPEATROWEND repeat at the top of each printed page.
                .RepeatRowStart = 0
                .SmartPrintPagesTall = 500
                .SmartPrintPagesWide = 1
                .HeaderHeight = -1
                .FooterHeight = 10
                .PrintToPdf = False
                .PdfWriteMode = CType(0, FarPoint.Win.Spread.PdfWriteMode)
                .PdfWriteTo = CType(0, FarPoint.Win.Spread.PdfWriteTo)
                ' Margins, repeat end, orientation and centering come from the report record
                ' loaded by SEARCH_REPORT above.
                .Margin.Top = T_REPORT.D_REPORT.MARGIN_TOP
                .Margin.Bottom = T_REPORT.D_REPORT.MARGIN_BOTTON
                .RepeatRowEnd = T_REPORT.D_REPORT.REPEATROWEND
                .Orientation = T_REPORT.D_REPORT.ORIENTATION
                .Centering = T_REPORT.D_REPORT.CENTERING
                ' The footer uses Spread print codes for right alignment, font size 8, current
                ' page and page count, e.g. Page 2 of 5.
                .Footer = "/r /fz""8"" Page /p of /pc"
                ' ShowPrintDialog was set False above; this later assignment wins, so the dialog
                ' appears along with the preview.
                .ShowPrintDialog = True
            End With

            ' The settings reach the printout only once pi is assigned to the active sheet here,
            ' before tlbMain_Click calls PrintSheet.
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi
        Catch ex As Exception
            Call MsgLogBox(ex)

        End Try
    End Sub


End Class
