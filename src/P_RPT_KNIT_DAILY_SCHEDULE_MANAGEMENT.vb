' Builds a printable daily knitting schedule on the vS1 spreadsheet from one stored-procedure
' result. Load splits a caret-delimited parameter string into Param_Arr and picks one of two saved
' XML layouts by the flag at index 14. It then loads that layout, clears everything below the 16
' header rows, writes the header and runs the search. DATA_SEARCH01 writes each result row into
' four side-by-side column blocks, colours total rows, and breaks column merges into 60-row bands,
' after which HEADER_SETTING and LEFT_HEADER_SET rewrite the title and info cells. Printing loads
' page settings stored under the same report name and then prints the active sheet.
Imports System.Environment

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Imports System.IO

''' <summary>
''' Every method reads Param_Arr by fixed index, so Parameter must have filled it before any of them
''' runs.
''' </summary>
Public Class P_RPT_KNIT_DAILY_SCHEDULE_MANAGEMENT
    ''' <summary>
    ''' Result row count plus one; it is only compared against 10000 to decide whether PRG_SET is
    ''' called.
    ''' </summary>
    Dim Dsu01 As Integer                   'DataSet Record Count
    ''' <summary>
    ''' Print settings object that form_print_setting_VS1 fills and then assigns to the active
    ''' sheet's PrintInfo.
    ''' </summary>
    Dim pi As New PrintInfo()              'spread 출력 파라메타

    ''' <summary>
    ''' Base name of the layout file (startup folder, this name, then .xml) and the REPORT_NAME key
    ''' used to load print margins; Load sets it before FORM_INIT reads it.
    ''' </summary>
    Dim xREPORT_NAME As String = ""
    ''' <summary>
    ''' Index of the first data row: rows 0 to 15 hold the header, and row 16 is the template row
    ''' whose formatting is copied to every added data row.
    ''' </summary>
    Dim pROW = 16                          'header 행수
    Dim xSUB_GUBUN = "", REPORT_GUBN As String = ""
    Dim xGNAME As String                   '그룹명
    ''' <summary>
    ''' Height given to each data row, both when a row is inserted and in the final pass over
    ''' non-empty rows.
    ''' </summary>
    Dim RHEIGHT = 10                       '행높이
    ''' <summary>
    ''' Stored procedure name handed to PrcDS together with the first fifteen parameters.
    ''' </summary>
    Dim XPROCEDURE As String
    ''' <summary>
    ''' Parameters split from the caret-delimited string. Index 0 is shown as the base date, 0 to 14
    ''' go to the procedure, 2 is the group code for the title, 8 the team type, 14 the layout flag
    ''' ("1" or other) and 15 the reporter name.
    ''' </summary>
    Dim Param_Arr As New List(Of String)    'PARAMETER DATA SET

    '********************************************************************************
    'Form Load 시
    '********************************************************************************
    Private Sub P_RPT_KNIT_DAILY_SCHEDULE_MANAGEMENT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim intI As Integer = 0
        ' Fills Param_Arr before anything indexes it; Parameter appends to the list, so this
        ' single call is what puts the first token at index 0.
        Call Parameter(Pub.RPARAMETER)
        XPROCEDURE = "[FJFQ0107_6_JAN]"
        ' Flag "1" selects the GEORGIC layout file and any other value selects the CHIMSU one. The
        ' same flag later decides column order, title wording and which result column carries the
        ' quantity sign. The name must be set here because FORM_INIT builds the file path from it.
        If Param_Arr(14) = "1" Then
            xREPORT_NAME = "F_RPT_OUTBOUND_DAILY_SCHEDULE_MANAGEMENT_GEORGIC"
        Else
            xREPORT_NAME = "F_RPT_OUTBOUND_DAILY_SCHEDULE_MANAGEMENT_CHIMSU"
        End If
        Me.Text = Me.Text & " [" & Me.Name & "]"
        ' Order matters: FORM_INIT loads the layout, DATA_INIT writes header text into it, and the
        ' search then fills the data rows below the header.
        Call FORM_INIT()
        Call DATA_INIT()
        Call DATA_SEARCH01()    '제직정보
    End Sub
    ''' <summary>
    ''' Loads the saved spread layout, strips data from the template row and everything below it,
    ''' attaches the signature image, and shrinks the font of the top-left header cells.
    ''' </summary>
    Private Sub FORM_INIT()
        'TOOL BAR SETTING
        TLS_SET(tlsMain, {True, True, True, True, True}, {False, False, False, False, True}, Nothing)
        grpCondHide(vS1)
        grpCond.Visible = False

        Dim LoadFileName As String = ""
        ' The path is the startup folder plus the report name; for example, flag "1" opens
        ' F_RPT_OUTBOUND_DAILY_SCHEDULE_MANAGEMENT_GEORGIC.xml there.
        If System.IO.Directory.Exists(Application.StartupPath & "\") = True Then
            LoadFileName = Application.StartupPath & "\" & xREPORT_NAME
            If LoadFileName = "" Then
                MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Else
                LoadFileName = LoadFileName & ".xml"
                OpenSpreadFile(LoadFileName)

                ' The template row keeps its formatting (data-only clear) so that inserted rows
                ' can copy it, while every row below loses both data and formatting.
                vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
                ' The signature image is loaded only when the layout defines a shape named
                ' rectangle1, and it is stretched to fill that shape.
                If Not IsNothing(vS1.ActiveSheet.GetShape("rectangle1")) Then
                    CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage = New Picture(Image.FromFile(IO.Path.Combine(Application.StartupPath, "SIGN.PNG")))
                    CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage.Style = FarPoint.Win.RenderStyle.Stretch
                End If
                ' Sets a 4.5-point font on column 0, rows 0 to 10. LEFT_HEADER_SET, run later from
                ' DATA_INIT, resets rows 0 to 12 of that column to 6 points.
                vS1.Sheets.Item(vS1.ActiveSheetIndex).Cells(0, 0, 10, 0).Font = New Font("굴림", 4.5)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Writes header text only; no data is read here.
    ''' </summary>
    Private Sub DATA_INIT()
        Call HEADER_SETTING()
    End Sub

    ''' <summary>
    ''' Drops every data row so only the header and template row remain, then reruns the search with
    ''' the same Param_Arr, which nothing on the form changes.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
        ' With pROW at 16 the row count becomes 17, leaving the template row as the last row.
        vS1.ActiveSheet.RowCount = pROW + 1

        ' DATA_CHECK's Try block just returns True, so the search runs on every click.
        If DATA_CHECK() Then Call DATA_SEARCH01() 'Main Data SET

        'TOOL BAR SETTING
        TLS_SET(tlsMain, Nothing, {False, False, False, False, True}, Nothing)
    End Sub

    Private Sub vS1_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs)
        Dim tempRow As Integer = e.Row
        Dim tempColumn As Integer = e.Column
        If sender.Equals(vS1) Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
            Else
            End If
        Else
        End If

    End Sub

    ''' <summary>
    ''' While the sheet has focus, the third entry of the second flag array is turned on; LostFocus
    ''' turns it off again. The other arguments are left as Nothing.
    ''' </summary>
    Private Sub vS1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim intI As Integer = vS1.ActiveSheet.ActiveRow.Index

        'TOOL BAR SETTING
        TLS_SET(tlsMain, Nothing, {False, False, True, False, True}, Nothing)

    End Sub

    Private Sub vS1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        'TOOL BAR SETTING
        TLS_SET(tlsMain, Nothing, {False, False, False, False, True}, Nothing)

    End Sub

    ''' <summary>
    ''' Hides the YSNAME combo and text box while the sheet at index 2 is active, and shows them on
    ''' any other sheet.
    ''' </summary>
    Private Sub vS1_ActiveSheetChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vS1.ActiveSheetChanged
        If vS1.ActiveSheetIndex = "2" Then

            cboYSNAME.Visible = False
            txtYSNAME.Visible = False
        Else
            cboYSNAME.Visible = True
            txtYSNAME.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Runs the stored procedure and writes one sheet row per result row, starting at pROW. Returns
    ''' True on success, and False when there are no rows or any exception occurs. Layout is
    ''' suspended during the fill and resumed on every exit path.
    ''' </summary>
    Private Function DATA_SEARCH01() As Boolean 'Main Data SET
        Try
            Dim row01 As DataRow
            Dim GrandTot As Long
            Dim ColorCount As Integer
            Dim ITEMCOUNT, ITEMCOUNT2 As Integer

            Dim xROW, xROW2 As Integer
            Dim intSUM, PREV_ROW As Integer
            Dim STamp As String
            Dim A_STamp As String
            Dim RET_DATE As String
            Dim JSTAMP As String
            Dim EN_YJNAME As String
            Dim M_YJNAME As String
            Dim WD_YJNAME As String

            row01 = Nothing
            xROW = 0
            vS1.SuspendLayout()
            ProgressBar1.Visible = True
            PanelP11.Visible = True

            GrandTot = 1
            PREV_ROW = 1
            ITEMCOUNT = 0
            xROW2 = 0
            intSUM = pROW
            ColorCount = 0
            EN_YJNAME = "0"
            M_YJNAME = "0"
            WD_YJNAME = "0"
            RET_DATE = ""
            JSTAMP = ""
            ' Shrink-to-fit text on the template row is inherited by every row copied from it.
            Dim CellType01 As New FarPoint.Win.Spread.CellType.TextCellType
            CellType01.ShrinkToFit = True
            vS1.ActiveSheet.Cells(pROW, 0, pROW, vS1.ActiveSheet.ColumnCount - 1).CellType = CellType01

            ' Passes Param_Arr items 0 to 14 in order; index 15, the reporter, is used only in the
            ' header.
            DS01 = PrcDS(XPROCEDURE, cn, _
                         {Param_Arr(0), Param_Arr(1), Param_Arr(2), Param_Arr(3), Param_Arr(4), _
                          Param_Arr(5), Param_Arr(6), Param_Arr(7), Param_Arr(8), Param_Arr(9), Param_Arr(10), _
                          Param_Arr(11), Param_Arr(12), Param_Arr(13), Param_Arr(14)})

            '3. DB에서 찾은 자료 확인
            If DS01.Tables(0).Rows.Count = 0 Then
                ' With no rows, the progress UI is hidden, layout is resumed and the header is
                ' rewritten, so the sheet still shows its title.
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                vS1.ResumeLayout(True)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", MsgBoxStyle.OkOnly)
                Call HEADER_SETTING()
                Return False
            End If

            'ROW COUNT
            Dsu01 = DS01.Tables(0).Rows.Count + 1
            ' Dsu01 is the row count plus one, so the progress helper runs only for 10000 or more
            ' result rows.
            If Dsu01 > 10000 Then Call PRG_SET(prg, Me, Dsu01)   'PROGRESS BAR

            '4. 찾은 자료 => FarPoint에 DISPLAY
            ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1
            xROW = pROW
            xROW2 = 0

            vS1.ActiveSheet.ClearRange(xROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            ' The template row is reset to a white background before it is copied, so a total-row
            ' colour left on it by a previous search does not spread to new rows.
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = Color.FromArgb(255, 255, 255)

            ' Columns 0, 14, 29 and 44 start the four repeated blocks and merge equal neighbours
            ' unconditionally. Every other listed column uses Restricted, which in FarPoint merges
            ' only where the column to its left is merged too, so the key columns group under each
            ' block's first column. Column 43 gets no merge setting.
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, Model.MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(1, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(2, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(3, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(4, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(5, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(6, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(7, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(8, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(9, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(10, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(11, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(12, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(13, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(14, Model.MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(15, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(16, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(17, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(18, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(19, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(20, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(21, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(22, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(23, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(24, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(25, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(26, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(27, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(28, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(29, Model.MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(30, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(31, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(32, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(33, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(34, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(35, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(36, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(37, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(38, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(39, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(40, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(41, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(42, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(44, Model.MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(45, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(46, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(47, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(48, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(49, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(50, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(51, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(52, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(53, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(54, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(55, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(56, Model.MergePolicy.Restricted)

            ' Each result row is written into row xROW, and a new sheet row is added and formatted
            ' for every result row after the first.
            xROW = pROW
            For Each row01 In DS01.Tables(0).Rows

                ' The first result row reuses the template row itself. Each later row is inserted
                ' at xROW, given RHEIGHT, receives the template's formatting and contents, and
                ' then has its data cleared so only the style remains.
                If xROW > pROW Then
                    vS1.ActiveSheet.AddRows(xROW, 1)
                    vS1.ActiveSheet.SetRowHeight(xROW, RHEIGHT)
                    vS1.ActiveSheet.CopyRange(pROW, 0, xROW, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.ClearRange(xROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                End If
                ' With flag "1" the key columns run TF_NAME, YARN_GUBUN, CHIM_CNT; otherwise
                ' CHIM_CNT comes first. The same order repeats at columns 14, 29 and 44, and the
                ' total-row tests below depend on it.
                If Param_Arr(14) = "1" Then
                    setData(vS1, 0, xROW, row01("NUM"), "", False)
                    setData(vS1, 1, xROW, row01("TF_NAME"), "", False)
                    setData(vS1, 2, xROW, row01("YARN_GUBUN"), "", False)
                    setData(vS1, 3, xROW, row01("CHIM_CNT"), "", False)
                Else
                    setData(vS1, 0, xROW, row01("NUM"), "", False)
                    setData(vS1, 1, xROW, row01("CHIM_CNT"), "", False)
                    setData(vS1, 2, xROW, row01("TF_NAME"), "", False)
                    setData(vS1, 3, xROW, row01("YARN_GUBUN"), "", False)
                End If
                setData(vS1, 4, xROW, row01("COM_NAME"), "", False)
                setData(vS1, 5, xROW, row01("BUYER"), "", False)
                setData(vS1, 6, xROW, " ", "", False)
                setData(vS1, 7, xROW, row01("STYLE_NO"), "", False)
                setData(vS1, 8, xROW, row01("BODY_GUBN"), "", False)
                setData(vS1, 9, xROW, row01("GUBUN_NAME"), "", False)
                ' Zero widths and empty lot numbers are written as a single space, so detail rows
                ' show blanks.
                setData(vS1, 10, xROW, IIf(row01("BW") = 0, " ", row01("BW")), "", False)
                setData(vS1, 11, xROW, IIf(row01("AW") = 0, " ", row01("AW")), "", False)
                setData(vS1, 12, xROW, IIf(row01("LOT_NO") = "", " ", row01("LOT_NO")), "", False)
                setData(vS1, 13, xROW, row01("DELI_DATE"), "", False)
                If Param_Arr(14) = "1" Then
                    setData(vS1, 14, xROW, row01("NUM"), "", False)
                    setData(vS1, 15, xROW, row01("TF_NAME"), "", False)
                    setData(vS1, 16, xROW, row01("YARN_GUBUN"), "", False)
                    setData(vS1, 17, xROW, row01("CHIM_CNT"), "", False)
                Else
                    setData(vS1, 14, xROW, row01("NUM"), "", False)
                    setData(vS1, 15, xROW, row01("CHIM_CNT"), "", False)
                    setData(vS1, 16, xROW, row01("TF_NAME"), "", False)
                    setData(vS1, 17, xROW, row01("YARN_GUBUN"), "", False)
                End If
                setData(vS1, 18, xROW, row01("COM_NAME"), "", False)
                setData(vS1, 19, xROW, row01("BUYER"), "", False)
                setData(vS1, 20, xROW, " ", "", False)
                setData(vS1, 21, xROW, row01("STYLE_NO"), "", False)
                setData(vS1, 22, xROW, row01("BODY_GUBN"), "", False)
                setData(vS1, 23, xROW, row01("GUBUN_NAME"), "", False)
                ' Detects total rows by the marker text (총계, 합계, 소계, 계) now sitting in display
                ' columns 0, 1, 2 or 4. These rows keep their raw values, zeros included, while
                ' detail rows blank out zeros.
                If Trim(getData(vS1, 0, xROW)) = "총계" Or Trim(getData(vS1, 1, xROW)) = "합계" _
                   Or Trim(getData(vS1, 2, xROW)) = "소계" Or Trim(getData(vS1, 4, xROW)) = "계" Then
                    setData(vS1, 24, xROW, row01("JAN_DATE"), "", False)
                    ' The quantity's sign is read from positional result column 14 under flag "1"
                    ' and from column 19 otherwise. Positive values print blue with a plus (25
                    ' becomes "+25"), negative values print red as they are, and zero prints
                    ' black.
                    If Param_Arr(14) = "1" Then
                        If CDec(row01(14)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 25, xROW, 25).ForeColor = Color.Blue
                            setData(vS1, 25, xROW, "+" & CStr(row01("JAN_QTY")), "", False)
                        ElseIf CDec(row01(14) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 25, xROW, 25).ForeColor = Color.Red
                            setData(vS1, 25, xROW, row01("JAN_QTY"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 25, xROW, 25).ForeColor = Color.Black
                            setData(vS1, 25, xROW, row01("JAN_QTY"), "", False)
                        End If
                    Else
                        If CDec(row01(19)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 25, xROW, 25).ForeColor = Color.Blue
                            setData(vS1, 25, xROW, "+" & CStr(row01("JAN_QTY")), "", False)
                        ElseIf CDec(row01(19) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 25, xROW, 25).ForeColor = Color.Red
                            setData(vS1, 25, xROW, row01("JAN_QTY"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 25, xROW, 25).ForeColor = Color.Black
                            setData(vS1, 25, xROW, row01("JAN_QTY"), "", False)
                        End If
                    End If
                    setData(vS1, 26, xROW, row01("TGT_DAY"), "", False)
                    setData(vS1, 27, xROW, row01("TGT_MACH"), "", False)
                    setData(vS1, 28, xROW, row01("MACH_NEED"), "", False)
                Else
                    setData(vS1, 24, xROW, IIf(row01("JAN_DATE") = 0, " ", row01("JAN_DATE")), "", False)
                    If Param_Arr(14) = "1" Then
                        If CDec(row01(14)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 25, xROW, 25).ForeColor = Color.Blue
                            setData(vS1, 25, xROW, "+" & CStr(row01("JAN_QTY")), "", False)
                        ElseIf CDec(row01(14) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 25, xROW, 25).ForeColor = Color.Red
                            setData(vS1, 25, xROW, row01("JAN_QTY"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 25, xROW, 25).ForeColor = Color.Black
                            ' On detail rows a zero quantity is written as an empty string instead
                            ' of 0.
                            setData(vS1, 25, xROW, IIf(row01("JAN_QTY") = 0, "", row01("JAN_QTY")), "", False)
                        End If
                    Else
                        If CDec(row01(19)) > 0 Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 25, xROW, 25).ForeColor = Color.Blue
                            setData(vS1, 25, xROW, "+" & CStr(row01("JAN_QTY")), "", False)
                        ElseIf CDec(row01(19) < 0) Then
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 25, xROW, 25).ForeColor = Color.Red
                            setData(vS1, 25, xROW, row01("JAN_QTY"), "", False)
                        Else
                            vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 25, xROW, 25).ForeColor = Color.Black
                            setData(vS1, 25, xROW, IIf(row01("JAN_QTY") = 0, "", row01("JAN_QTY")), "", False)
                        End If
                    End If
                    setData(vS1, 26, xROW, IIf(row01("TGT_DAY") = 0, " ", row01("TGT_DAY")), "", False)
                    setData(vS1, 27, xROW, IIf(row01("TGT_MACH") = 0, " ", row01("TGT_MACH")), "", False)
                    setData(vS1, 28, xROW, IIf(row01("MACH_NEED") = 0, " ", row01("MACH_NEED")), "", False)
                End If

                ' The third block repeats the key columns and adds the widths, lot, FT_NAME and
                ' HOKI; HOKI in column 43 is written as it is, with no zero blanking.
                If Param_Arr(14) = "1" Then
                    setData(vS1, 29, xROW, row01("NUM"), "", False)
                    setData(vS1, 30, xROW, row01("TF_NAME"), "", False)
                    setData(vS1, 31, xROW, row01("YARN_GUBUN"), "", False)
                    setData(vS1, 32, xROW, row01("CHIM_CNT"), "", False)
                Else
                    setData(vS1, 29, xROW, row01("NUM"), "", False)
                    setData(vS1, 30, xROW, row01("CHIM_CNT"), "", False)
                    setData(vS1, 31, xROW, row01("TF_NAME"), "", False)
                    setData(vS1, 32, xROW, row01("YARN_GUBUN"), "", False)
                End If
                setData(vS1, 33, xROW, row01("COM_NAME"), "", False)
                setData(vS1, 34, xROW, row01("BUYER"), "", False)
                setData(vS1, 35, xROW, " ", "", False)
                setData(vS1, 36, xROW, row01("STYLE_NO"), "", False)
                setData(vS1, 37, xROW, row01("BODY_GUBN"), "", False)
                setData(vS1, 38, xROW, row01("GUBUN_NAME"), "", False)
                setData(vS1, 39, xROW, IIf(row01("BW") = 0, " ", row01("BW")), "", False)
                setData(vS1, 40, xROW, IIf(row01("AW") = 0, " ", row01("AW")), "", False)
                setData(vS1, 41, xROW, IIf(row01("LOT_NO") = "", " ", row01("LOT_NO")), "", False)
                setData(vS1, 42, xROW, IIf(row01("FT_NAME") = "", " ", row01("FT_NAME")), "", False)

                setData(vS1, 43, xROW, row01("HOKI"), "", False)

                ' The fourth block repeats the key columns and ends with the machine count, plan
                ' and remaining-date columns.
                If Param_Arr(14) = "1" Then
                    setData(vS1, 44, xROW, row01("NUM"), "", False)
                    setData(vS1, 45, xROW, row01("TF_NAME"), "", False)
                    setData(vS1, 46, xROW, row01("YARN_GUBUN"), "", False)
                    setData(vS1, 47, xROW, row01("CHIM_CNT"), "", False)
                Else
                    setData(vS1, 44, xROW, row01("NUM"), "", False)
                    setData(vS1, 45, xROW, row01("CHIM_CNT"), "", False)
                    setData(vS1, 46, xROW, row01("TF_NAME"), "", False)
                    setData(vS1, 47, xROW, row01("YARN_GUBUN"), "", False)
                End If

                setData(vS1, 48, xROW, row01("COM_NAME"), "", False)
                setData(vS1, 49, xROW, row01("BUYER"), "", False)
                setData(vS1, 50, xROW, " ", "", False)
                setData(vS1, 51, xROW, row01("STYLE_NO"), "", False)
                setData(vS1, 52, xROW, row01("BODY_GUBN"), "", False)
                setData(vS1, 53, xROW, row01("GUBUN_NAME"), "", False)
                ' Same total-row test as before: total rows keep zeros in the last three columns,
                ' and detail rows blank them.
                If Trim(getData(vS1, 0, xROW)) = "총계" Or Trim(getData(vS1, 1, xROW)) = "합계" _
                   Or Trim(getData(vS1, 2, xROW)) = "소계" Or Trim(getData(vS1, 4, xROW)) = "계" Then
                    setData(vS1, 54, xROW, row01("MACH_CNT"), "", False)
                    setData(vS1, 55, xROW, row01("MAKE_PLAN"), "", False)
                    setData(vS1, 56, xROW, row01("MAKE_JAN_DATE"), "", False)
                Else
                    setData(vS1, 54, xROW, IIf(row01("MACH_CNT") = 0, " ", row01("MACH_CNT")), "", False)
                    setData(vS1, 55, xROW, IIf(row01("MAKE_PLAN") = 0, " ", row01("MAKE_PLAN")), "", False)
                    setData(vS1, 56, xROW, IIf(row01("MAKE_JAN_DATE") = 0, " ", row01("MAKE_JAN_DATE")), "", False)
                End If

                ' Styles total rows from the raw result fields, checked in order so the first
                ' match wins. A COM_NAME sum is coloured from column 4, a subtotal from column 2,
                ' and a total or grand total from column 0. Which field carries the subtotal and
                ' total markers depends on the layout flag. Column 3 is emptied on subtotal and
                ' total rows.
                If Param_Arr(14) = "1" Then
                    If Trim(row01("COM_NAME")) = "계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 4, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT7
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 4, xROW, 4).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(row01("YARN_GUBUN")) = "소계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 2, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT8
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 2, xROW, 2).HorizontalAlignment = CellHorizontalAlignment.Center
                        setData(vS1, 3, xROW, "", "", False)
                    ElseIf Trim(row01("TF_NAME")) = "합계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT12
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                        setData(vS1, 3, xROW, "", "", False)
                    ElseIf Trim(row01("TF_NAME")) = "총계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT9
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                        setData(vS1, 3, xROW, "", "", False)
                        setData(vS1, 0, xROW, " ", "", False)
                    End If
                Else
                    If Trim(row01("COM_NAME")) = "계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 4, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT7
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 4, xROW, 4).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(row01("TF_NAME")) = "소계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 2, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT8
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 2, xROW, 2).HorizontalAlignment = CellHorizontalAlignment.Center
                        setData(vS1, 3, xROW, "", "", False)
                    ElseIf Trim(row01("CHIM_CNT")) = "합계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT12
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                        setData(vS1, 3, xROW, "", "", False)
                    ElseIf Trim(row01("CHIM_CNT")) = "총계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT9
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, 0, xROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                        setData(vS1, 3, xROW, "", "", False)
                        setData(vS1, 0, xROW, " ", "", False)
                    End If
                End If
                RET_DATE = Trim(row01(xROW2 + 1))

                '=================================================
                '그룹별 색상변경
                If xROW > pROW And (xROW - pROW + 1) Mod 60 = 0 Then
                    ' A band closes every 60 rows. With pROW at 16, the first closes at xROW 75
                    ' (75 - 16 + 1 = 60) and covers rows 16 to 75; the next closes at 135.
                    ' Even-numbered bands get a space appended in each block's first column and
                    ' odd bands are rewritten unchanged. Equal values in adjacent bands therefore
                    ' differ by that space, and the Always merge stops at band edges.
                    STamp = ""
                    If ColorCount Mod 2 = 0 Then
                        STamp = " "
                        For ITEMCOUNT2 = intSUM To xROW
                            setData(vS1, 0, ITEMCOUNT2, getData(vS1, 0, ITEMCOUNT2) & STamp, "", False)
                            setData(vS1, 14, ITEMCOUNT2, getData(vS1, 14, ITEMCOUNT2) & STamp, "", False)
                            setData(vS1, 29, ITEMCOUNT2, getData(vS1, 29, ITEMCOUNT2) & STamp, "", False)
                            setData(vS1, 44, ITEMCOUNT2, getData(vS1, 44, ITEMCOUNT2) & STamp, "", False)
                        Next
                    Else
                        For ITEMCOUNT2 = intSUM To xROW
                            setData(vS1, 0, ITEMCOUNT2, getData(vS1, 0, ITEMCOUNT2), "", False)
                            setData(vS1, 14, ITEMCOUNT2, getData(vS1, 14, ITEMCOUNT2), "", False)
                            setData(vS1, 29, ITEMCOUNT2, getData(vS1, 29, ITEMCOUNT2), "", False)
                            setData(vS1, 44, ITEMCOUNT2, getData(vS1, 44, ITEMCOUNT2), "", False)
                        Next
                    End If

                    ' The next band starts after the row just closed, and the parity of ColorCount
                    ' decides whether it gets the space.
                    intSUM = xROW + 1
                    ColorCount = ColorCount + 1
                End If
                xROW = xROW + 1
            Next

            ' Closes the last, partly filled band the same way. For example, 130 result rows leave
            ' xROW at 146: after bands 16-75 and 76-135, rows 136-145 form a third band, and since
            ' ColorCount is 2 (even) they get the space.
            If xROW > pROW Then
                A_STamp = ""
                If ColorCount Mod 2 = 0 Then
                    A_STamp = " "
                    For ITEMCOUNT2 = intSUM To xROW - 1
                        setData(vS1, 0, ITEMCOUNT2, getData(vS1, 0, ITEMCOUNT2) & A_STamp, "", False)
                        setData(vS1, 14, ITEMCOUNT2, getData(vS1, 14, ITEMCOUNT2) & A_STamp, "", False)
                        setData(vS1, 29, ITEMCOUNT2, getData(vS1, 29, ITEMCOUNT2) & A_STamp, "", False)
                        setData(vS1, 44, ITEMCOUNT2, getData(vS1, 44, ITEMCOUNT2) & A_STamp, "", False)
                    Next
                Else
                    For ITEMCOUNT2 = intSUM To xROW - 1
                        setData(vS1, 0, ITEMCOUNT2, getData(vS1, 0, ITEMCOUNT2), "", False)
                        setData(vS1, 14, ITEMCOUNT2, getData(vS1, 14, ITEMCOUNT2), "", False)
                        setData(vS1, 29, ITEMCOUNT2, getData(vS1, 29, ITEMCOUNT2), "", False)
                        setData(vS1, 44, ITEMCOUNT2, getData(vS1, 44, ITEMCOUNT2), "", False)
                    Next
                End If
                intSUM = xROW + 1
                ColorCount = ColorCount + 1
            End If

            ' Applies RHEIGHT to every row from the template row to the last non-empty row, which
            ' covers the first data row that the loop never inserted.
            For xROW = pROW To vS1.ActiveSheet.NonEmptyRowCount - 1
                vS1.ActiveSheet.SetRowHeight(xROW, RHEIGHT)
            Next

            ' Header text is written again after the fill; the progress panel is then hidden and
            ' layout resumed before SPR_END runs.
            Call HEADER_SETTING()
            ProgressBar1.Visible = False
            PanelP11.Visible = False
            vS1.ResumeLayout(True)

            Call SPR_END(vS1)

            Return True
        Catch ex As Exception
            ' Any failure during the fill hides the progress UI and resumes layout so the form is
            ' not left suspended, then logs the error and returns False.
            ProgressBar1.Visible = False
            PanelP11.Visible = False
            vS1.ResumeLayout(True)
            Call MsgLogBox(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the left-hand info cells, then builds the report title in row 9: column 3 under flag
    ''' "1", column 4 otherwise, centred, bottom-aligned, 12-point bold underlined.
    ''' </summary>
    Private Sub HEADER_SETTING(Optional ByVal xTITLE As String = "")
        Call LEFT_HEADER_SET()
        Dim xCOLUMN, xROW As Integer
        Dim xTITLENAME, xTEAM, xTEAM2, xSHIFT, M_TeamName As String
        xROW = 9
        If Param_Arr(14) = "1" Then
            xCOLUMN = 3
        Else
            xCOLUMN = 4
        End If
        xTEAM = "편직부"
        xTEAM2 = "본작업"
        xSHIFT = "A조.B조"
        ' When a group code is given, its single quotes are doubled before it goes into the WHERE
        ' text, and the title gains the TG_NAME read from D_MK_TEXTILE_GROUP after the lookup. An
        ' empty code or an empty name adds nothing.
        If Not Param_Arr(2) = "" Then
            SEARCH_MK_TEXTILE_GROUP(True, "WHERE TG_CODE = '" & Replace(Param_Arr(2), "'", "''") & "'")
            If Not D_MK_TEXTILE_GROUP.TG_NAME = "" Then
                xTITLENAME = " " & D_MK_TEXTILE_GROUP.TG_NAME
            Else
                xTITLENAME = ""
            End If
        Else
            xTITLENAME = ""
        End If
        ' Index 8 picks the team wording: "1" and "2" each give one team, and any other value,
        ' including empty, shows both.
        If Param_Arr(8) = "1" Then
            M_TeamName = "자체"
        ElseIf Param_Arr(8) = "2" Then
            M_TeamName = "외주"
        Else
            M_TeamName = "자체.외주"
        End If
        ' For example, under flag "1" with index 8 set to "2" and no group code, the title reads
        ' 본작업 외주 A조.B조 편직부 조직 일스케줄관리. The other layout uses 침수 instead of 조직 and pads the end with
        ' spaces.
        If Param_Arr(14) = "1" Then
            Call setData(vS1, xCOLUMN, xROW, xTEAM2 & " " & M_TeamName & " " & xSHIFT & " " & xTEAM & " 조직" & xTITLENAME & " 일스케줄관리", "", False)
        Else
            Call setData(vS1, xCOLUMN, xROW, xTEAM2 & " " & M_TeamName & " " & xSHIFT & " " & xTEAM & " 침수" & xTITLENAME & " 일스케줄관리         ", "", False)
        End If

        With vS1.Sheets(vS1.ActiveSheetIndex).Cells(xROW, xCOLUMN, xROW, xCOLUMN)
            .HorizontalAlignment = CellHorizontalAlignment.Center
            .VerticalAlignment = CellVerticalAlignment.Bottom
            .Font = New Font("굴림", 12, FontStyle.Underline Or FontStyle.Bold)
        End With
    End Sub

    ''' <summary>
    ''' Fills rows 9 to 12 of column 0 with the site name, the base date formatted from index 0, the
    ''' SQLServer_Now_Word value and the reporter from index 15. It then makes rows 0 to 12 of that
    ''' column 6-point, left-aligned, with zero top padding.
    ''' </summary>
    Private Sub LEFT_HEADER_SET()
        Dim xGUBUN, xGNAME As String

        xGUBUN = ""
        xGNAME = ""
        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 4, 0).HorizontalAlignment = CellHorizontalAlignment.Left
        Call setData(vS1, 0, 9, "사업장 : " & cSJNAME, "", False)
        Call setData(vS1, 0, 10, "기준일 : " & DATE2STRINGDATE2(Param_Arr(0), ""), "", False)
        Call setData(vS1, 0, 11, "출력일 : " & SQLServer_Now_Word, "", False)

        Call setData(vS1, 0, 12, "보고자 : " & Param_Arr(15), "", False)
        vS1.ActiveSheet.Cells(0, 0, 12, 0).CellPadding.Top = 0
        vS1.ActiveSheet.Cells(0, 0, 12, 0).Font = New Font("굴림", 6)
        vS1.ActiveSheet.Cells(0, 0, 12, 0).HorizontalAlignment = CellHorizontalAlignment.Left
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
    ''' Splits on ^ and appends every piece to Param_Arr, returning that same list. Empty pieces
    ''' stay as empty strings, so positions never shift: "a^^c" yields a, an empty string and c at
    ''' indices 0 to 2.
    ''' </summary>
    Private Function Parameter(ByVal tmpStr As String) As List(Of String)
        Dim txt_arr() As String
        txt_arr = Split(tmpStr, "^")
        For intI As Integer = 0 To UBound(txt_arr)
            Param_Arr.Add(txt_arr(intI))
        Next
        Return Param_Arr
    End Function

    ''' <summary>
    ''' The fifth button applies print settings and prints the active sheet. If SEARCH_REPORT finds
    ''' no settings, form_print_setting_VS1 exits early and the sheet prints with whatever PrintInfo
    ''' it already had.
    ''' </summary>
    Public Overrides Sub tlbMain_Click(ByVal btn As ToolStripSplitButton)
        Dim intI As Integer = vS1.ActiveSheet.ActiveRow.Index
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
        ''************************************************************************
        'INSERT
        ''************************************************************************
        If btn.Equals(tsbMain3) Then
            Try

            Catch ex As Exception
                Call MsgLogBox(ex)
            End Try
        End If
        If btn.Equals(tsbMain5) Then
            Call form_print_setting_VS1()      'printdocument 에 print page 실행
            vS1.PrintSheet(vS1.ActiveSheetIndex)
        End If
    End Sub
    ''' <summary>
    ''' Loads the saved layout into vS1. A failure only shows the message, which leaves the current
    ''' sheet in place and lets FORM_INIT continue.
    ''' </summary>
    Private Sub OpenSpreadFile(ByVal filename As String)
        Dim iFileName As String = filename
        Try
            Dim b_ok As Boolean = vS1.Open(iFileName)
        Catch ex As Exception
            MsgBoxEx(ex.Message, MsgBoxStyle.OkOnly).ToString()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the margins, last repeated row, orientation and centring for xREPORT_NAME through
    ''' SEARCH_REPORT into D_REPORT. It combines these with fixed options in pi and assigns pi to
    ''' the active sheet.
    ''' </summary>
    Private Sub form_print_setting_VS1()
        '''''''''''''''''''''''''''''''''''
        'PRINTINFO 에 찍을 조건 정의
        '''''''''''''''''''''''''''''''''''
        Try
            If SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") = False Then Exit Sub
            Dim SmartPrintRule As FarPoint.Win.Spread.SmartPrintRulesCollection
            SmartPrintRule = New FarPoint.Win.Spread.SmartPrintRulesCollection
            ' Smart printing may scale from 100% down to 10% in 1% steps, best-fit columns and
            ' switch to landscape, fitting the report one page wide and at most 500 pages tall.
            SmartPrintRule.Add(New FarPoint.Win.Spread.ScaleRule(FarPoint.Win.Spread.ResetOption.None, 1.0F, 0.1F, 0.01F))
            SmartPrintRule.Add(New FarPoint.Win.Spread.BestFitColumnRule(FarPoint.Win.Spread.ResetOption.None))
            SmartPrintRule.Add(New FarPoint.Win.Spread.LandscapeRule(FarPoint.Win.Spread.ResetOption.None))
            pi.SmartPrintRules = SmartPrintRule
            With pi
                .ZoomFactor = 1.0
                .FirstPageNumber = 1
                .PrintType = PrintType.All
                .PageOrder = PrintPageOrder.OverThenDown
                .BestFitCols = False
                .BestFitRows = False
                .PageStart = -1
                .PageEnd = -1
                .Preview = True
                .ShowBorder = False
                .ShowGrid = False
                .ShowColor = True                          'True로 하면 옅은 색깔도 출력가능
                .ShowShadows = True
                .ShowColumnHeader = PrintHeader.Show
                .ShowRowHeader = PrintHeader.Show
                '2011-10-10 실짇출력 적용
                .ShowColumnFooter = PrintHeader.Hide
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
                ' Rows 0 through REPEATROWEND repeat at the top of each page.
                .RepeatRowStart = 0
                .SmartPrintPagesTall = 500
                .SmartPrintPagesWide = 1
                .HeaderHeight = -1
                .FooterHeight = 10
                .PrintToPdf = False
                .PdfWriteMode = PdfWriteMode.[New]
                .PdfWriteTo = PdfWriteTo.Default
                .Margin.Top = D_REPORT.MARGIN_TOP
                .Margin.Bottom = D_REPORT.MARGIN_BOTTON
                .RepeatRowEnd = D_REPORT.REPEATROWEND
                .Orientation = D_REPORT.ORIENTATION
                .Centering = D_REPORT.CENTERING
                ' FarPoint footer codes: right-aligned, 8-point font, page number of page count.
                .Footer = "/r /fz""8"" Page /p of /pc"
                ' This later assignment overrides the earlier False, so the print dialog is shown.
                .ShowPrintDialog = True

            End With
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi
        Catch ex As Exception
            Call MsgLogBox(ex)
        End Try
    End Sub

End Class
