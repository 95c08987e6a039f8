' Fills a print-layout spreadsheet from a two-table stored-procedure result and sends it to the
' printer. On load, FORM_INIT opens an XML sheet layout from the startup folder and splits the
' caller's ^-delimited parameter string into Param_Arr. DATA_INIT then runs DATA_SEARCH01, which
' writes a barcode, titles and one header block per row of table 0. It hands a start row to
' DATA_SEARCH02, which writes table 1 as grouped detail rows with a total row per group through
' STOT_DISPLAY01. New rows copy formatting from a template row before data is written, and an
' error in either search logs the exception and calls Application.Exit.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType
Imports System.IO
Public Class P_PRINT_BULK_MIX_COLOR_DATA_BON_NEW

    ''' <summary>
    ''' Table row count plus one from the latest query; above 10000 it triggers PRG_SET before the
    ''' rows are written.
    ''' </summary>
    Dim Dsu01 As Integer
    ''' <summary>
    ''' Reused on every print: form_print_setting_VS1 replaces its rules and settings and assigns it
    ''' to the active sheet.
    ''' </summary>
    Dim pi As New PrintInfo
    ''' <summary>
    ''' Used twice: as the base name of the XML layout file in the startup folder, and as the
    ''' REPORT_NAME value looked up before printing.
    ''' </summary>
    Dim xREPORT_NAME As String = ""
    ''' <summary>
    ''' Fields declared without As are typed Object, so the arithmetic on pROW, rHEIGHT and rHEIGHT2
    ''' is late-bound. pROW is the template row of the first header record; DATA_SEARCH01 copies its
    ''' formatting to every later header row.
    ''' </summary>
    Dim pROW = 8
    Dim rHEIGHT = 35
    Dim rHEIGHT2 = 28
    ''' <summary>
    ''' DROWS is summed by TABLE_HEADER_SETTING. DATA_SEARCH02 declares a local GAP_NOMALETC that
    ''' hides this field inside that method.
    ''' </summary>
    Dim GAP_NOMALETC(10) As Double, DROWS(10) As Integer
    ''' <summary>
    ''' Both search functions set element 0 to 1, whether or not the query returned rows.
    ''' </summary>
    Dim H_FLAG() As Integer = New Integer(9) {}
    ''' <summary>
    ''' Filled by Parameter from Pub.RPARAMETER. Items 0 to 2 are the stored-procedure arguments,
    ''' make up the barcode text, and item 2 also sets the revision number in the title.
    ''' </summary>
    Dim Param_Arr As New List(Of String)
    Dim STR_REMK As String = ""
    Dim xBARCODE As String = ""
    Dim RGCD_VALUE() As Integer = New Integer(13) {}
    Dim codRGCD() As String = New String(0) {""}

    ''' <summary>
    ''' The title gets the form name in brackets. FORM_INIT must run before DATA_INIT because the
    ''' searches read Param_Arr, which FORM_INIT fills.
    ''' </summary>
    Private Sub P_PRINT_BULK_MIX_COLOR_DATA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        xREPORT_NAME = "F_PRINT_MIX_COLOR_DATA_INPUT"
        Me.Text = Me.Text & " [" & Me.Name & "]"

        FORM_INIT()
        DATA_INIT()
    End Sub
    ''' <summary>
    ''' Sets up the toolbar, hides the condition group, loads the sheet layout and parses the
    ''' parameter string, in that order.
    ''' </summary>
    Private Sub FORM_INIT()
        Dim xPATH_NAME As String

        M_L_CTRL.TLS_SET(Me.tlsMain, New Boolean() {True, True, True, True, True}, New Boolean() {False, False, False, False, True}, Nothing)
        Me.grpCondHide(Me.vS1)
        grpCond.Visible = False

        xPATH_NAME = ""

        If Not System.IO.Directory.Exists(Application.StartupPath & "\") Then
            Exit Sub
        End If
        ' The layout path is the startup folder plus xREPORT_NAME plus ".xml", so the file must
        ' sit next to the executable.
        xPATH_NAME = Application.StartupPath & "\" & xREPORT_NAME
        If xPATH_NAME = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Exit Sub
        End If
        xPATH_NAME = xPATH_NAME & ".xml"
        OpenSpreadFile(xPATH_NAME)
        ' Setting RowCount to 15 fixes the template size before any rows are inserted. The row
        ' offsets used by DATA_SEARCH01 and DATA_SEARCH02 assume this layout.
        vS1.ActiveSheet.RowCount = 15
        ' Parameter appends to Param_Arr instead of replacing it, so this is its only call on the
        ' load path.
        Parameter(Pub.RPARAMETER)
    End Sub
    ''' <summary>
    ''' DATA_SEARCH01 returns True only when both queries finished; on an exception it falls through
    ''' to the default False.
    ''' </summary>
    Private Sub DATA_INIT()
        If DATA_SEARCH01() = True Then
            HEADER_SETTING()
        End If
    End Sub

    ''' <summary>
    ''' Repeats the load path against the sheet as it currently stands, with the same Param_Arr.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        If DATA_SEARCH01() Then
            HEADER_SETTING()
        End If
    End Sub
    Private Sub vS1_CellClick(ByVal sender As System.Object, ByVal e As CellClickEventArgs)
        Dim irow As Integer = e.Row
        Dim jcol As Integer = e.Column

        If sender.Equals(vS1) AndAlso e.Button = Windows.Forms.MouseButtons.Right Then
        End If

    End Sub

    ''' <summary>
    ''' While the grid has focus, the second flag array sent to TLS_SET turns on positions 2 and 4
    ''' (zero-based); LostFocus leaves only position 4 on.
    ''' </summary>
    Private Sub vS1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim irow As Integer
        irow = vS1.ActiveSheet.ActiveRow.Index
        M_L_CTRL.TLS_SET(Me.tlsMain, Nothing, New Boolean() {False, False, True, False, True}, Nothing)
    End Sub
    Private Sub vS1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        M_L_CTRL.TLS_SET(Me.tlsMain, Nothing, New Boolean() {False, False, False, False, True}, Nothing)
    End Sub
    ''' <summary>
    ''' Clears the controls in the top panel and the condition group whenever the user switches
    ''' sheets.
    ''' </summary>
    Private Sub vS1_ActiveSheetChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vS1.ActiveSheetChanged
        M_L_CTRL.CTR_CLEAR(Me.pnlTop)
        M_L_CTRL.CTR_CLEAR(Me.grpCond)
    End Sub
    ''' <summary>
    ''' Writes the header area from table 0 of USP_RPT_PRINT_BULK_MIX_COLOR_DATA_INPUT, then calls
    ''' DATA_SEARCH02 for the detail table below it. Returns True after both finish. If table 0 is
    ''' empty, it shows a message, requests application exit and returns False.
    ''' </summary>
    Private Function DATA_SEARCH01() As Boolean
        Dim i, j As Integer
        Dim [cType] As TextCellType
        Dim iType As ImageCellType
        Dim ROW As DataRow, ROW2 As DataRow
        Dim CDWN, TYPES, N_DATE As String
        Dim REMK1 As String = ""
        Dim REMK2 As String = ""
        Dim REMK3 As String = ""
        Dim ORDER_GU As String
        Dim MERGE_FLAG As Integer
        Dim ADD_ROW, ADD_ROW1, ADD_ROW2, ADD_ROW3 As Integer
        Dim START_ROW, JUCHA_STV, COUNT_SV, CNT_SV, CNT_STV As Integer
        Dim OBSEL As String = "0"

        STR_REMK = ""

        Dim X_TOT1 As Double() = New Double(16) {}
        Dim X_TOT2 As Double() = New Double(16) {}
        Dim X_TOT3 As Double() = New Double(16) {}

        Try
            [cType] = New TextCellType
            [cType].ShrinkToFit = True
            iType = New ImageCellType
            iType.Style = RenderStyle.Stretch
            ROW = Nothing
            ROW2 = Nothing
            ADD_ROW1 = 0
            ADD_ROW2 = 0
            Me.vS1.Enabled = False
            Me.ProgressBar1.Visible = True
            Me.PanelP11.Visible = True

            i = 0

            ' The three arguments are Param_Arr(0) to (2). With fewer than three parameters this
            ' line throws, and the Catch ends the application.
            M_L_VAR.DS01 = M_G_DB.PrcDS("USP_RPT_PRINT_BULK_MIX_COLOR_DATA_INPUT", M_L_VAR.cn, Param_Arr(0), Param_Arr(1), Param_Arr(2))

            ' ADD_ROW2 is the row where the second line of each header record goes. It starts two
            ' rows below pROW, at 10.
            ADD_ROW2 = pROW + 2
            If M_L_VAR.DS01.Tables(0).Rows.Count = 0 Then
                H_FLAG(0) = 1
                Me.ProgressBar1.Visible = False
                Me.PanelP11.Visible = False
                M_SPREAD.SPR_END(vS1)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", 0, Nothing, Nothing, Nothing, "", "", "")
                HEADER_SETTING()
                Application.Exit()
                Exit Function
            Else
                H_FLAG(0) = 1
            End If
            ' Dsu01 and the ProgressBar maximum are both row count plus one.
            Dsu01 = M_L_VAR.DS01.Tables(0).Rows.Count + 1
            Me.vS1.Enabled = True
            Me.vS1.Visible = False
            Me.vS1.SuspendLayout()

            If Dsu01 > 10000 Then
                M_L_CTRL.PRG_SET(prg, Me, Dsu01)
            End If

            Me.ProgressBar1.Maximum = M_L_VAR.DS01.Tables(0).Rows.Count + 1

            i = pROW


            ' The barcode text joins the three parameters without separators. The asterisks around
            ' it are the start and stop characters a Code 39 barcode font expects.
            xBARCODE = Param_Arr(0) & Param_Arr(1) & Param_Arr(2)

            'BARCODE PRINT
            setData(vS1, 0, 0, "*" & xBARCODE & "*", "", False)

            ' setData takes the column before the row, while AddSpanCell and Cells take the row
            ' first. Here the barcode cell at row 0, column 0 spans 2 rows by 4 columns.
            vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(0, 0, 2, 4)
            vS1.ActiveSheet.Cells(0, 0).CellType = [cType]
            With vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 0, 0)
                .Font = New Font("Free 3 of 9", 23, FontStyle.Regular)
                .HorizontalAlignment = CellHorizontalAlignment.Center
                .VerticalAlignment = CellVerticalAlignment.Center
            End With

            ' The plain-text copy of the barcode goes at row 2, spanning 4 columns, so a reader
            ' can check the printed code.
            setData(vS1, 0, 2, xBARCODE, "", False)
            vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(2, 0, 1, 4)
            vS1.ActiveSheet.Cells(2, 0).CellType = [cType]
            vS1.ActiveSheet.Cells(2, 0).Font = New Font("맑은 고딕", 11, FontStyle.Regular)

            ' The titles, date, confirm marks and picture go to fixed cells that every iteration
            ' overwrites, so the last row of table 0 decides them. The per-record fields go to row
            ' i and to row ADD_ROW2 + (i - pROW).
            For Each ROW In M_L_VAR.DS01.Tables(0).Rows

                setData(vS1, 9, 11, "( " & Param_Arr(2) & " lần/차)", "", False)
                ' Parameter 2 equal to "1" gives the initial title. Any other value is shown as
                ' revision value minus one; for example, "3" gives revision 2. OBSEL "2" picks the
                ' sample wording instead of the regular wording. A non-numeric parameter makes
                ' CInt throw.
                If Param_Arr(2) = "1" Then
                    If Trim(ROW("OBSEL")) = "2" Then
                        setData(vS1, 5, 3, "BẢNG NHÂP MÀU HÀNG IN MẪU (BAN ĐẦU)", "", False)
                        setData(vS1, 5, 4, "나염 메인 샘플 (처음) 염.조제 투입 내역서", "", False)
                    Else
                        setData(vS1, 5, 3, "BẢNG NHÂP MÀU HÀNG IN THƯỜNG (BAN ĐẦU)", "", False)
                        setData(vS1, 5, 4, "나염 메인 본작업 (처음) 염.조제 투입 내역서", "", False)
                    End If
                Else
                    If Trim(ROW("OBSEL")) = "2" Then
                        setData(vS1, 5, 3, "BẢNG NHÂP MÀU HÀNG IN MẪU (HIỆU CHỈNH LẦN " & (CInt(Param_Arr(2)) - 1).ToString & ")", "", False)
                        setData(vS1, 5, 4, "나염 메인 샘플 (" & (CInt(Param_Arr(2)) - 1).ToString & "차수정) 염.조제 투입 내역서", "", False)
                    Else
                        setData(vS1, 5, 3, "BẢNG NHẬP MÀU HÀNG IN THƯỜNG (HIỆU CHỈNH LẦN " & (CInt(Param_Arr(2)) - 1).ToString & ")", "", False)
                        setData(vS1, 5, 4, "나염 메인 본작업 (" & (CInt(Param_Arr(2)) - 1).ToString & "차수정) 염.조제 투입 내역서", "", False)
                    End If

                End If
                M_L_CTRL.PRG_VALUE(prg, i + 1)

                ' i starts at pROW (8), not 0, so the bar moves only while the maximum exceeds the
                ' sheet row index.
                If ProgressBar1.Maximum > i Then
                    ProgressBar1.Value = i + 1
                End If
                ' From the second record on, a row is inserted at i, which pushes the second block
                ' down one row; ADD_ROW2 is bumped to follow it. Example with two records: the
                ' first writes rows 8 and 10. The second inserts row 9, so the first record's
                ' second line moves to 11, and a new row is inserted at 12. CopyRange copies
                ' formatting and data from the template rows, so columns not written afterwards
                ' keep the copied content.
                If i > pROW Then
                    ADD_ROW2 = ADD_ROW2 + 1
                    vS1.ActiveSheet.AddRows(i, 1)
                    vS1.ActiveSheet.AddRows(ADD_ROW2 + (i - pROW), 1)
                    vS1.ActiveSheet.CopyRange(pROW, 0, i, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.CopyRange(ADD_ROW2, 0, ADD_ROW2 + (i - pROW), 0, 1, vS1.ActiveSheet.ColumnCount, False)
                End If

                setData(vS1, 1, 3, ROW("DATE1"), "", False)
                ' CONFIRM "1" puts O in row 1 and X in row 2 of column 5; "2" swaps them; any
                ' other value blanks both cells.
                If ROW("CONFIRM") = "1" Then
                    setData(vS1, 1, 5, "O", "", False)
                    setData(vS1, 2, 5, "X", "", False)
                ElseIf ROW("CONFIRM") = "2" Then
                    setData(vS1, 1, 5, "X", "", False)
                    setData(vS1, 2, 5, "O", "", False)
                Else
                    setData(vS1, 1, 5, "", "", False)
                    setData(vS1, 2, 5, "", "", False)
                End If

                setData(vS1, 0, i, ROW("GNAME") & " " & ROW("SALES_PERSON"), "", False)
                setData(vS1, 5, i, ROW("STNO"), "", False)
                setData(vS1, 8, i, ROW("GRM"), "", False)
                setData(vS1, 9, i, ROW("PRINT_PERSON"), "", False)
                setData(vS1, 11, i, ROW("MIX_PERSON"), "", False)
                setData(vS1, 13, i, ROW("PROD_PERSON"), "", False)

                setData(vS1, 0, ADD_ROW2 + (i - pROW), ROW("FNAME"), "", False)
                setData(vS1, 5, ADD_ROW2 + (i - pROW), ROW("DESIGN_NO"), "", False)
                setData(vS1, 8, ADD_ROW2 + (i - pROW), ROW("NUMBER"), "", False)
                setData(vS1, 9, ADD_ROW2 + (i - pROW), ROW("PRINT_TECH"), "", False)
                setData(vS1, 11, ADD_ROW2 + (i - pROW), ROW("GROUND"), "", False)
                setData(vS1, 13, ADD_ROW2 + (i - pROW), ROW("YD"), "", False)
                ' The picture is skipped when Pub.POS is "2". Otherwise cell (7,15) becomes a
                ' stretched image cell with no padding.
                If Pub.POS <> "2" Then

                    '< picture >
                    vS1.ActiveSheet.Cells(7, 15).CellType = iType
                    With vS1.Sheets(vS1.ActiveSheetIndex).Cells(7, 15)
                        .HorizontalAlignment = CellHorizontalAlignment.Right
                        .VerticalAlignment = CellVerticalAlignment.Center
                        .CellPadding.Bottom = 0
                        .CellPadding.Left = 0
                        .CellPadding.Right = 0
                        .CellPadding.Top = 0
                    End With

                    ' The image is looked up as <DESIGN_NO>\<DESIGN_NO>.JPG under cNET_IMAGE_PATH,
                    ' then with .JPEG. If neither exists, the cell keeps whatever value it already
                    ' had.
                    Dim P_FILE As String = cNET_IMAGE_PATH & Trim(ROW("DESIGN_NO")) & "\" & Trim(ROW("DESIGN_NO")) & ".JPG"
                    If System.IO.File.Exists(P_FILE) = True Then
                        P_FILE = IO.Path.Combine(cNET_IMAGE_PATH & Trim(ROW("DESIGN_NO")), Trim(ROW("DESIGN_NO")) & ".JPG")
                        Dim Sketch2 As System.Drawing.Image
                        Sketch2 = System.Drawing.Image.FromFile(P_FILE)
                        vS1.ActiveSheet.Cells(7, 15).Value = Sketch2
                    Else
                        P_FILE = cNET_IMAGE_PATH & Trim(ROW("DESIGN_NO")) & "\" & Trim(ROW("DESIGN_NO")) & ".JPEG"
                        If System.IO.File.Exists(P_FILE) = True Then
                            P_FILE = IO.Path.Combine(cNET_IMAGE_PATH & Trim(ROW("DESIGN_NO")), Trim(ROW("DESIGN_NO")) & ".JPEG")
                            Dim Sketch2 As System.Drawing.Image
                            Sketch2 = System.Drawing.Image.FromFile(P_FILE)
                            vS1.ActiveSheet.Cells(7, 15).Value = Sketch2
                        End If
                    End If

                End If

                i = i + 1
            Next
            ' Both blocks of header rows get height rHEIGHT + 5 (40). After the loop, i is one
            ' past the last top-block row.
            For ii As Integer = pROW To i - 1
                vS1.ActiveSheet.SetRowHeight(ii, rHEIGHT + 5)
            Next
            For ii As Integer = ADD_ROW2 To ADD_ROW2 + (i - 1) - pROW
                vS1.ActiveSheet.SetRowHeight(ii, rHEIGHT + 5)
            Next

            ' The detail table starts three rows below the last second-block row. For one header
            ' record, i = 9 and ADD_ROW2 = 10, so the start row is 10 + 0 + 3 = 13. For two
            ' records it is 11 + 1 + 3 = 15.
            DATA_SEARCH02(ADD_ROW2 + (i - 1) - pROW + 3)

            vS1.ResumeLayout(True)
            Me.vS1.Enabled = True
            Me.vS1.Visible = True
            M_SPREAD.SPR_END(vS1)
            Return True

        Catch ex As Exception
            ' The function then returns the default False, and Application.Exit has already been
            ' requested.
            MsgLogBox(ex)
            Application.Exit()
        End Try
    End Function

    ''' <summary>
    ''' Writes table 1 from STARTROW down. Rows are grouped by consecutive equal CNAME values, and a
    ''' total row is inserted after each group. Group borders use a solid top edge and dotted inner
    ''' lines, and the last group is closed with solid edges. Calls HEADER_SETTING and returns True
    ''' on success; returns False when table 1 is empty.
    ''' </summary>
    Private Function DATA_SEARCH02(ByVal STARTROW As Integer) As Boolean
        Dim i, j, MCNT, JSU_CNT, R_CNT As Integer
        Dim cType1 As TextCellType
        Dim ROW As DataRow, ROW2 As DataRow
        Dim CDWN, TYPES, N_DATE As String
        Dim REMK1 As String = ""
        Dim REMK2 As String = ""
        Dim REMK3 As String = ""
        Dim MERGE_FLAG As Integer
        Dim ADD_ROW, ADD_ROW1, ADD_ROW2, ADD_ROW3 As Integer
        Dim START_ROW, CNT_ROW, JUCHA_STV, COUNT_SV, CNT_SV, CNT_STV, xCNT_ROW As Integer
        Dim OBSEL As String = "0"

        Dim GROUND, GROUND_SEQ As String
        Dim PRINT_PERSON, MIX_PERSON, PROD_PERSON As String
        Dim BORDER_COLOR, BOTTOM_BORDER_COLOR, WDTH As Integer
        Dim DBL_BORDER_TOP, DBL0_BORDER_TOP, DBL5_BORDER_TOP As Double
        Dim DBL_BORDER_TOP_COLOR, DBL0_BORDER_TOP_COLOR, DBL5_BORDER_TOP_COLOR As Color
        Dim DBL_BORDER_LEFT, DBL0_BORDER_LEFT, DBL5_BORDER_LEFT As Double
        Dim DBL_BORDER_LEFT_COLOR, DBL0_BORDER_LEFT_COLOR, DBL5_BORDER_LEFT_COLOR As Color
        Dim DBL_BORDER_RIGHT, DBL0_BORDER_RIGHT, DBL5_BORDER_RIGHT As Double
        Dim DBL_BORDER_RIGHT_COLOR, DBL0_BORDER_RIGHT_COLOR, DBL5_BORDER_RIGHT_COLOR As Color
        Dim DBL_BORDER_BOTTOM, DBL0_BORDER_BOTTOM As Double
        Dim DBL_BORDER_BOTTOM_COLOR, DBL0_BORDER_BOTTOM_COLOR As Color
        ' This local array hides the class field of the same name. Indices 0 to 3 collect the sums
        ' of PER_1ST, KG_1ST, RQTY1 and DIFF_QTY for the current group.
        Dim GAP_NOMALETC As Double() = New Double(16) {}
        Dim X_TOT1 As Double() = New Double(16) {}
        Dim X_TOT2 As Double() = New Double(16) {}
        Dim X_TOT3 As Double() = New Double(16) {}
        Dim P_GUBN, SGUBN As String
        Dim TDATE, TOLD_JSNAME, TNEW_JSNAME, TOLD_OBCD, TNEW_OBCD, TOLD_BOQN, TNEW_BOQN, TOLD_STJANG, TNEW_STJANG, TLA, TLA3, TCOUT3 As String
        Dim JCL1, JCL2, JCL3, JCL4 As Integer

        Dim OLD_YDNO As String
        Dim OLD_STNO As String


        Try
            cType1 = New TextCellType
            cType1.ShrinkToFit = True

            '< BORDER SET >
            Dim b1 As ComplexBorderSide = New ComplexBorderSide(Color.Black, 2, Drawing2D.DashStyle.Solid) '후라인 table
            Dim b1_1 As ComplexBorderSide = New ComplexBorderSide(Color.Gray, 1, Drawing2D.DashStyle.Dot) '후라인 attribute
            Dim b0 As ComplexBorderSide = New ComplexBorderSide(Color.Gray, 1, Drawing2D.DashStyle.Dot) '선
            Dim b As ComplexBorderSide = New ComplexBorderSide(Color.White, 1, Drawing2D.DashStyle.Solid) 'TOP LEFT 제거
            Dim bs1 As ComplexBorderSide = New ComplexBorderSide(Color.Black, 2, Drawing2D.DashStyle.Solid) 'TOP LEFT제거 'GRID 사선 굵은선
            Dim b2_1 As ComplexBorderSide = New ComplexBorderSide(Color.Gray, 1, Drawing2D.DashStyle.Dot) 'TOP LEFT제거 'GRID 사선 가는회색선
            Dim bs2 As ComplexBorderSide = New ComplexBorderSide(Color.Black, 2, Drawing2D.DashStyle.Solid) 'TOP LEFT제거 'BNS거래처코드 실선
            Dim bs3 As ComplexBorderSide = New ComplexBorderSide(Color.White, 1, Drawing2D.DashStyle.Solid) 'TOP LEFT 흰색선
            Dim b3 As ComplexBorderSide = New ComplexBorderSide(Color.Gray, 1, Drawing2D.DashStyle.Dot) 'P_BODY_ATT 선
            Dim b5 As ComplexBorderSide = New ComplexBorderSide(Color.Black, 2, Drawing2D.DashStyle.Solid) 'TOP LEFT제거,마지막줄 제외,RIGHT border
            ' ComplexBorder takes the left, top, right and bottom sides in that order. Sets
            ' containing b1 draw a solid black top on the first row of a group, and those
            ' containing b1_1 draw a dotted top on the rows after it. b5 draws a solid bottom, and
            ' the white sides hide the line between merged-looking cells.
            Dim BB As ComplexBorder = New ComplexBorder(b0, b1, b2_1, b3)
            Dim BBB As ComplexBorder = New ComplexBorder(b0, b1_1, b2_1, b3)
            Dim BB1 As ComplexBorder = New ComplexBorder(b0, b1, bs2, b3)
            Dim BB1_1 As ComplexBorder = New ComplexBorder(b0, b1_1, bs2, b3)
            Dim BB2 As ComplexBorder = New ComplexBorder(b0, b1, bs3, b3)
            Dim BB3 As ComplexBorder = New ComplexBorder(b0, b1_1, bs3, b3)
            Dim BB4 As ComplexBorder = New ComplexBorder(b, b1, b2_1, b3)
            Dim BB4_1 As ComplexBorder = New ComplexBorder(b, b1_1, b2_1, b3)
            Dim BB5 As ComplexBorder = New ComplexBorder(b0, b1_1, b2_1, b5)
            Dim BB6 As ComplexBorder = New ComplexBorder(bs1, b1, bs2, b5)
            Dim BT2 As ComplexBorder = New ComplexBorder(b0, b1, b2_1, b5)
            Dim BT3 As ComplexBorder = New ComplexBorder(b0, b1_1, b2_1, b5)
            Dim BT4 As ComplexBorder = New ComplexBorder(b0, b1_1, bs2, b5)
            Dim BT1_1 As ComplexBorder = New ComplexBorder(b0, b1, bs2, b5)

            ADD_ROW = STARTROW
            ADD_ROW1 = STARTROW
            ADD_ROW2 = STARTROW
            ADD_ROW3 = STARTROW
            START_ROW = STARTROW
            ROW = Nothing
            ROW2 = Nothing
            COUNT_SV = 1
            JSU_CNT = 1
            TCOUT3 = ""
            TLA = ""
            TLA3 = ""
            MCNT = 0
            Me.vS1.Enabled = False
            Me.ProgressBar1.Visible = True
            Me.PanelP11.Visible = True

            Dim KK_COLUMN As Long = 0
            i = 0

            ' Runs the same procedure with the same arguments as DATA_SEARCH01 and replaces DS01.
            ' This method reads only Tables(1).
            M_L_VAR.DS01 = M_G_DB.PrcDS("USP_RPT_PRINT_BULK_MIX_COLOR_DATA_INPUT", M_L_VAR.cn, Param_Arr(0), Param_Arr(1), Param_Arr(2))

            SetData(vS1, 15, 11, "Ghi chú" & Chr(13) & Chr(10) & "비고", "", False)
            ' Column 0 merges any adjacent equal values, so a CNAME group shows as one cell.
            ' Columns 1 to 4 merge only where the column to their left is also merged, which keeps
            ' their merges inside a group.
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, Model.MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(1, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(2, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(3, Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(4, Model.MergePolicy.Restricted)


            ' With dataOnly True, these calls clear values but keep the template formatting of the
            ' start row.
            vS1.ActiveSheet.ClearRange(STARTROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            vS1.ActiveSheet.ClearRange(STARTROW + 1, 1, 1, 1, True)

            ' DATA_SEARCH01 ignores this False result: it still re-enables, shows the grid and
            ' returns True.
            If M_L_VAR.DS01.Tables(1).Rows.Count = 0 Then
                H_FLAG(0) = 1
                Me.ProgressBar1.Visible = False
                Me.PanelP11.Visible = False
                M_SPREAD.SPR_END(vS1)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", 0, Nothing, Nothing, Nothing, "", "", "")
                HEADER_SETTING()
                Return False
            Else
                H_FLAG(0) = 1
            End If
            Dsu01 = M_L_VAR.DS01.Tables(1).Rows.Count + 1
            Me.vS1.Enabled = True
            Me.vS1.Visible = False
            Me.vS1.SuspendLayout()

            If Dsu01 > 10000 Then
                M_L_CTRL.PRG_SET(prg, Me, Dsu01)
            End If

            Me.ProgressBar1.Maximum = M_L_VAR.DS01.Tables(1).Rows.Count + 1

            i = STARTROW


            ' TLA holds the previous row's CNAME. A change in CNAME after the first row closes the
            ' previous group with a total row before the new row is written.
            For Each ROW In M_L_VAR.DS01.Tables(1).Rows
                M_L_CTRL.PRG_VALUE(prg, i + 1)
                If ProgressBar1.Maximum > i Then
                    ProgressBar1.Value = i + 1
                End If
                ' The total row copies its formatting from STARTROW, clears data from column 5 on,
                ' and gets an orange background on columns 5 to 14 with the label cell spanning
                ' columns 5 to 7. STOT_DISPLAY01 then fills in the accumulated sums.
                If i > STARTROW And TLA <> ROW("CNAME").ToString Then
                    vS1.ActiveSheet.AddRows(i, 1)
                    vS1.ActiveSheet.CopyRange(STARTROW, 0, i, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.ClearRange(i, 5, 1, vS1.ActiveSheet.ColumnCount, True)
                    vS1.ActiveSheet.Cells(i, 5, i, 14).BackColor = Color.FromArgb(255, 204, 153)
                    vS1.ActiveSheet.AddSpanCell(i, 5, 1, 3)

                    vS1.ActiveSheet.Cells(i, 5, i, 7).Border = BB5
                    vS1.ActiveSheet.Cells(i, 8, i, 14).Border = BT3
                    vS1.ActiveSheet.Cells(i, 15, i, 20).Border = BT4


                    Call STOT_DISPLAY01(i, GAP_NOMALETC)

                    If GAP_NOMALETC(3) < 0 Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(i, 13, i, 13).ForeColor = Color.Red
                    Else
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(i, 13, i, 13).ForeColor = Color.Black
                    End If

                    ' A fresh array starts the next group's sums at zero. It has 11 elements, and
                    ' only the first four are used.
                    GAP_NOMALETC = New Double(10) {}

                    i = i + 1
                End If


                ' Every row after the first is inserted at i with STARTROW's formatting and no
                ' data, so the sheet grows one row per record.
                If i > STARTROW Then
                    vS1.ActiveSheet.AddRows(i, 1)
                    vS1.ActiveSheet.CopyRange(STARTROW, 0, i, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.ClearRange(i, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                End If

                ' The first row of each group, including the very first row, gets the solid-top
                ' border sets. The rows after it in the same group get dotted tops.
                If i > STARTROW And TLA <> ROW("CNAME").ToString Then
                    COUNT_SV += 1
                    vS1.ActiveSheet.Cells(i, 0, i, 0).Border = BB6
                    vS1.ActiveSheet.Cells(i, 1, i, 4).Border = BT2

                    vS1.ActiveSheet.Cells(i, 5, i, 6).Border = BB2
                    vS1.ActiveSheet.Cells(i, 7, i, 7).Border = BB4
                    vS1.ActiveSheet.Cells(i, 8, i, 14).Border = BB
                    vS1.ActiveSheet.Cells(i, 15, i, 20).Border = BB1
                ElseIf i > STARTROW Then
                    vS1.ActiveSheet.Cells(i, 5, i, 6).Border = BB3
                    vS1.ActiveSheet.Cells(i, 7, i, 7).Border = BB4_1
                    vS1.ActiveSheet.Cells(i, 8, i, 14).Border = BBB
                    vS1.ActiveSheet.Cells(i, 15, i, 20).Border = BB1_1
                ElseIf i = STARTROW Then
                    vS1.ActiveSheet.Cells(i, 0, i, 0).Border = BB6
                    vS1.ActiveSheet.Cells(i, 1, i, 4).Border = BT2

                    vS1.ActiveSheet.Cells(i, 5, i, 6).Border = BB2
                    vS1.ActiveSheet.Cells(i, 7, i, 7).Border = BB4
                    vS1.ActiveSheet.Cells(i, 8, i, 14).Border = BB
                    vS1.ActiveSheet.Cells(i, 15, i, 20).Border = BB1
                End If

                SetData(vS1, 0, i, ROW("CNAME"), "", False)
                SetData(vS1, 1, i, ROW("PRINT_TECH"), "", False)
                ' BKCL is read as a Win32 COLORREF (0x00BBGGRR), so a value of 255 paints column 2
                ' pure red. A single space is written so the cell isn't empty.
                vS1.ActiveSheet.Cells(i, 2, i, 2).BackColor = ColorTranslator.FromWin32(ROW("BKCL"))
                SetData(vS1, 2, i, " ", "", False)
                SetData(vS1, 3, i, ROW("EXTENT"), "", False)
                SetData(vS1, 4, i, ROW("JUMDO"), "", False)
                SetData(vS1, 5, i, ROW("JSNAME"), "", False)

                ' A zero QTY leaves column 7 blank instead of showing "0%".
                If ROW("QTY") <> 0 Then
                    SetData(vS1, 7, i, ROW("QTY") & "%", "", False)
                Else
                    SetData(vS1, 7, i, "", "", False)
                End If

                SetData(vS1, 8, i, ROW("PER_1ST"), "", False)

                ' Quantities are shown with thousands separators and three decimals; for example,
                ' 1234.5 becomes "1,234.500".
                SetData(vS1, 9, i, Format(CDbl(ROW("KG_1ST")), "#,##0.000"), "", False)

                SetData(vS1, 11, i, Format(CDbl(ROW("RQTY1")), "#,##0.000"), "", False)

                SetData(vS1, 13, i, Format(CDbl(ROW("DIFF_QTY")), "#,##0.000"), "", False)

                If CDbl(ROW("DIFF_QTY")) < 0 Then
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(i, 13, i, 13).ForeColor = Color.Red
                Else
                    vS1.Sheets(vS1.ActiveSheetIndex).Cells(i, 13, i, 13).ForeColor = Color.Black
                End If

                SetData(vS1, 15, i, "", "", False)

                i = i + 1

                ' The sums are added after the row is written, so the total row inserted at the
                ' next CNAME change covers exactly the rows of the group before it.
                TLA = ROW("CNAME").ToString

                GAP_NOMALETC(0) += CDbl(ROW("PER_1ST"))
                GAP_NOMALETC(1) += CDbl(ROW("KG_1ST"))
                GAP_NOMALETC(2) += CDbl(ROW("RQTY1"))
                GAP_NOMALETC(3) += CDbl(ROW("DIFF_QTY"))
            Next

            ' ROW still holds the last record after the loop. SCREEN_SORT is written at row i, and
            ' the AddRows below pushes it down to row i + 1. After the final i += 1, it sits in
            ' the row right after the last total row.
            SetData(vS1, 1, i, ROW("SCREEN_SORT"), "", False)
            vS1.ActiveSheet.AddRows(i, 1)
            vS1.ActiveSheet.CopyRange(STARTROW, 0, i, 0, 1, vS1.ActiveSheet.ColumnCount, False)
            vS1.ActiveSheet.ClearRange(i, 5, 1, vS1.ActiveSheet.ColumnCount, True)
            ' The final total row mirrors the per-group total row. Its orange fill runs to column
            ' 17 and its right-hand columns use BB1_1.
            vS1.ActiveSheet.Cells(i, 5, i, 17).BackColor = Color.FromArgb(255, 204, 153)
            vS1.ActiveSheet.AddSpanCell(i, 5, 1, 3)
            vS1.ActiveSheet.Cells(i, 5, i, 7).Border = BB5
            vS1.ActiveSheet.Cells(i, 8, i, 14).Border = BT3
            vS1.ActiveSheet.Cells(i, 15, i, 20).Border = BB1_1

            If GAP_NOMALETC(3) < 0 Then
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(i, 13, i, 13).ForeColor = Color.Red
            Else
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(i, 13, i, 13).ForeColor = Color.Black
            End If

            Call STOT_DISPLAY01(i, GAP_NOMALETC)

            GAP_NOMALETC = New Double(10) {}
            i += 1

            ' All rows from STARTROW get height rHEIGHT2 (28). JSU_CNT counts consecutive rows
            ' whose column 0 matches the row above; after the loop it equals the number of rows in
            ' the last group, total row included.
            For ii As Integer = STARTROW To i - 1
                vS1.ActiveSheet.SetRowHeight(ii, CInt(rHEIGHT2))
                If ii > STARTROW And TLA = GetData(vS1, 0, ii).ToString Then
                    JSU_CNT = JSU_CNT + 1
                End If
                If ii > STARTROW And TLA <> GetData(vS1, 0, ii).ToString Then
                    ' A one-row group whose column 0 text is longer than six characters is made
                    ' taller. Its height is Round(length / 6) × 35 + 10; for example, length 14
                    ' gives Round(2.33) = 2, so 80. Math.Round rounds halves to even, so length 15
                    ' gives 2.5, which rounds to 2.
                    If Len(GetData(vS1, 0, ii - 1).ToString) / 6 > 1 Then
                        If JSU_CNT = 1 Then
                            vS1.ActiveSheet.SetRowHeight(ii - 1, CInt(Math.Round(Len(GetData(vS1, 0, ii - 1).ToString) / 6) * 35 + 10))
                        End If
                    End If
                    JSU_CNT = 1
                End If
                TLA = GetData(vS1, 0, ii).ToString
            Next


            Dim DBL5_BOTTOM_BORDER As ComplexBorderSide = New ComplexBorderSide(Color.Black, 2, Drawing2D.DashStyle.Solid)
            Dim DBL5_TOP_BORDER As ComplexBorderSide = New ComplexBorderSide(Color.Gray, 1, Drawing2D.DashStyle.Dot)
            Dim DBL0_BOTTOM1_BORDER As ComplexBorderSide = New ComplexBorderSide(Color.Black, 2, Drawing2D.DashStyle.Solid)
            Dim DBL0_TOP1_BORDER As ComplexBorderSide = New ComplexBorderSide(Color.Gray, 1, Drawing2D.DashStyle.Dot)
            Dim DBL0_RIGHT1_BORDER As ComplexBorderSide = New ComplexBorderSide(Color.White, 1, Drawing2D.DashStyle.Solid)
            Dim DBL_BOTTOM_BORDER As ComplexBorderSide = New ComplexBorderSide(Color.Black, 2, Drawing2D.DashStyle.Solid)
            Dim DBL_TOP_BORDER As ComplexBorderSide = New ComplexBorderSide(Color.Gray, 1, Drawing2D.DashStyle.Dot)
            Dim DBL_RIGHT_BORDER As ComplexBorderSide = New ComplexBorderSide(Color.White, 1, Drawing2D.DashStyle.Solid)
            Dim DBL_TOP1_BORDER As ComplexBorderSide = New ComplexBorderSide(Color.Gray, 1, Drawing2D.DashStyle.Dot)
            Dim DBL_BOTTOM1_BORDER As ComplexBorderSide = New ComplexBorderSide(Color.Black, 2, Drawing2D.DashStyle.Solid)


            Dim D2_1_1 As ComplexBorder = New ComplexBorder(DBL0_BOTTOM1_BORDER, DBL5_BOTTOM_BORDER, DBL_BOTTOM_BORDER, DBL_BOTTOM1_BORDER)
            Dim D8_1 As ComplexBorder = New ComplexBorder(DBL0_TOP1_BORDER, DBL5_BOTTOM_BORDER, DBL_TOP_BORDER, DBL_TOP1_BORDER)
            Dim D8_2 As ComplexBorder = New ComplexBorder(DBL0_TOP1_BORDER, DBL5_TOP_BORDER, DBL_TOP_BORDER, DBL_BOTTOM1_BORDER)
            Dim D8_2_1 As ComplexBorder = New ComplexBorder(DBL0_TOP1_BORDER, DBL5_BOTTOM_BORDER, DBL_TOP_BORDER, DBL_BOTTOM1_BORDER)
            Dim D8_1_1 As ComplexBorder = New ComplexBorder(DBL0_TOP1_BORDER, DBL5_BOTTOM_BORDER, DBL_BOTTOM_BORDER, DBL_BOTTOM1_BORDER)
            Dim D8_1_2 As ComplexBorder = New ComplexBorder(DBL0_TOP1_BORDER, DBL5_TOP_BORDER, DBL_BOTTOM_BORDER, DBL_BOTTOM1_BORDER)
            Dim D8_3_2 As ComplexBorder = New ComplexBorder(DBL0_TOP1_BORDER, DBL5_BOTTOM_BORDER, DBL_RIGHT_BORDER, DBL_TOP1_BORDER)
            Dim D8_3_1 As ComplexBorder = New ComplexBorder(DBL0_TOP1_BORDER, DBL5_TOP_BORDER, DBL_RIGHT_BORDER, DBL_BOTTOM1_BORDER)
            Dim D8_3 As ComplexBorder = New ComplexBorder(DBL0_RIGHT1_BORDER, DBL5_BOTTOM_BORDER, DBL_TOP_BORDER, DBL_TOP1_BORDER)
            Dim D8_3_3 As ComplexBorder = New ComplexBorder(DBL0_RIGHT1_BORDER, DBL5_TOP_BORDER, DBL_TOP_BORDER, DBL_BOTTOM1_BORDER)

            ' i - JSU_CNT is the first row of the last group and i - 1 is the final total row.
            ' Columns 0 to 4 of the first row get a solid bottom because the merge stretches them
            ' over the group. Columns 5 to 20 of the total row get the solid bottom that closes
            ' the table.
            vS1.ActiveSheet.Cells(i - JSU_CNT, 0, i - JSU_CNT, 0).Border = D2_1_1
            vS1.ActiveSheet.Cells(i - JSU_CNT, 1, i - JSU_CNT, 4).Border = D8_2_1

            vS1.ActiveSheet.Cells(i - 1, 5, i - 1, 6).Border = D8_3_1
            vS1.ActiveSheet.Cells(i - 1, 7, i - 1, 7).Border = D8_3_3
            vS1.ActiveSheet.Cells(i - 1, 8, i - 1, 10).Border = D8_2
            vS1.ActiveSheet.Cells(i - JSU_CNT, 5, i - JSU_CNT, 6).Border = D8_3_2
            vS1.ActiveSheet.Cells(i - JSU_CNT, 7, i - JSU_CNT, 7).Border = D8_3
            vS1.ActiveSheet.Cells(i - JSU_CNT, 8, i - JSU_CNT, 14).Border = D8_1
            vS1.ActiveSheet.Cells(i - 1, 15, i - 1, 20).Border = D8_1_2

            ' This is the row holding SCREEN_SORT.
            vS1.ActiveSheet.SetRowHeight(i, 55)

            vS1.ResumeLayout(True)

            HEADER_SETTING()
            Me.vS1.Enabled = True
            Me.vS1.Visible = True
            M_SPREAD.SPR_END(vS1)
            Return True

        Catch ex As Exception
            MsgLogBox(ex)
            Application.Exit()

        End Try
    End Function
    ''' <summary>
    ''' Spans and colours summary rows from a marker read in column 0 of each row. GROUP(0) to
    ''' GROUP(2) count the rows of three nested levels since their last reset. Markers "2" to "5"
    ''' close a level: they span the counted rows, colour the row, and write or span its label.
    ''' </summary>
    Private Sub SET_MERGE(ByVal STARTROW As Long, ByVal LASTROW As Long)
        Dim i As Integer = 0
        Dim GROUP(9) As Integer
        GROUP(0) = 0
        GROUP(1) = 0
        GROUP(2) = 0
        GROUP(3) = 0
        GROUP(4) = 0
        GROUP(5) = 0
        GROUP(6) = 0
        GROUP(7) = 0
        GROUP(8) = 0
        GROUP(9) = 0

        Dim SV_LTP As String = ""
        ' Worked example with STARTROW 10, rows 10 to 12 marked "1" and row 13 marked "2": the
        ' counters reach (3,3,3) by row 12. Row 13 spans column 2 over rows 10 to 12 and column 1
        ' over rows 10 to 13, then resets the first two counters.
        For i = STARTROW To LASTROW
            SV_LTP = M_SPREAD.getCell(vS1, 0, i)
            If i > STARTROW And SV_LTP = "1" Then
                GROUP(0) += 1
                GROUP(1) += 1
                GROUP(2) += 1
            ElseIf i > STARTROW And SV_LTP = "2" Then
                GROUP(1) += 1
                GROUP(2) += 1
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(i - GROUP(0), 2, GROUP(0), 1)
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(i + 1 - GROUP(1), 1, GROUP(1), 1)
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(i, 2, i, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT4
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(i, 2, i, 2).HorizontalAlignment = CellHorizontalAlignment.Center
                SetData(vS1, 2, i, "소계", "", False)
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(i, 2, 1, 4)
                GROUP(0) = 0
                GROUP(1) = 0
            ElseIf i > STARTROW And SV_LTP = "3" Then
                GROUP(2) += 1
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(i, 1, i, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT1
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(i, 1, i, 1).HorizontalAlignment = CellHorizontalAlignment.Center
                ' The subtotal label comes from the first letter of the column 0 data: B, T or R.
                ' Any other letter leaves the label blank.
                If Mid(CStr(M_SPREAD.getData(vS1, 0, i)), 1, 1) = "B" Then
                    SetData(vS1, 1, i, "BODY 계", "", False)
                ElseIf Mid(CStr(M_SPREAD.getData(vS1, 0, i)), 1, 1) = "T" Then
                    SetData(vS1, 1, i, "TRIM 계", "", False)
                ElseIf Mid(CStr(M_SPREAD.getData(vS1, 0, i)), 1, 1) = "R" Then
                    SetData(vS1, 1, i, "RIB 계", "", False)
                End If

                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(i, 1, 1, 5)
                GROUP(1) = 0
            ElseIf i > STARTROW And SV_LTP = "4" Then
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(i - GROUP(2), 0, GROUP(2), 1)
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(i, 0, i, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT2
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(i, 0, i, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(i, 0, 1, 6)

                GROUP(2) = 0
            ElseIf i > STARTROW And SV_LTP = "5" Then
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(i, 0, i, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT3
                vS1.Sheets(vS1.ActiveSheetIndex).Cells(i, 0, i, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                vS1.Sheets(vS1.ActiveSheetIndex).AddSpanCell(i, 0, 1, 6)
            Else
                GROUP(0) += 1
                GROUP(1) += 1
                GROUP(2) += 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' Fills the total row j. Columns 0 to 4 are copied from the row above so that the column
    ''' merges extend through the total row. Column 5 gets the label, column 8 gets STOT(0) as is,
    ''' and columns 9, 11 and 13 get the other sums with three decimals. STOT is indexed late-bound.
    ''' </summary>
    Private Function STOT_DISPLAY01(ByVal j As Long, ByRef STOT As Object) As Boolean
        Dim ii As Integer = j

        SetData(vS1, 0, ii, GetData(vS1, 0, ii - 1), "", False)
        SetData(vS1, 1, ii, GetData(vS1, 1, ii - 1), "", False)
        SetData(vS1, 2, ii, GetData(vS1, 2, ii - 1), "", False)
        SetData(vS1, 3, ii, GetData(vS1, 3, ii - 1), "", False)
        SetData(vS1, 4, ii, GetData(vS1, 4, ii - 1), "", False)
        SetData(vS1, 5, ii, "합 계", "", False)

        SetData(vS1, 8, ii, STOT(0), "", False)
        SetData(vS1, 9, ii, Format(STOT(1), "#,##0.000"), "", False)
        SetData(vS1, 11, ii, Format(STOT(2), "#,##0.000"), "", False)
        SetData(vS1, 13, ii, Format(STOT(3), "#,##0.000"), "", False)

    End Function

    ''' <summary>
    ''' Only sets a shrink-to-fit text cell type on cell (4,4); the optional arguments don't change
    ''' what it does.
    ''' </summary>
    Private Sub HEADER_SETTING(Optional ByVal xTITLE As String = "", Optional ByVal FLAG As Integer = 0, Optional ByVal H_FLAG() As Integer = Nothing)
        Dim xREFDATE1 As String = ""
        Dim [cType] As TextCellType
        [cType] = New TextCellType
        [cType].ShrinkToFit = True
        vS1.Sheets(vS1.ActiveSheetIndex).Cells(4, 4, 4, 4).CellType = [cType]
    End Sub
    ''' <summary>
    ''' Writes column labels based on the active sheet index. For index 7 it writes the seven
    ''' section headings only when DROWS(0) to DROWS(6) sum to zero.
    ''' </summary>
    Private Sub TABLE_HEADER_SETTING()
        Dim CTITLE1 As String
        CTITLE1 = " " & "배색"
        Select Case vS1.ActiveSheetIndex
            Case 0
            Case 1
            Case 2
            Case 3
                SetData(vS1, 15, 8, Trim(CTITLE1) & ("지"), "", False)
                SetData(vS1, 20, 8, Trim(CTITLE1) & ("지"), "", False)
            Case 4
                SetData(vS1, 14, 8, Trim(CTITLE1) & ("지"), "", False)
                SetData(vS1, 19, 8, Trim(CTITLE1) & ("지"), "", False)
                SetData(vS1, 24, 8, Trim(CTITLE1) & ("지"), "", False)
            Case 5
                SetData(vS1, 14, 8, Trim(CTITLE1) & ("지"), "", False)
                SetData(vS1, 19, 8, Trim(CTITLE1) & ("지"), "", False)

            Case 6
                SetData(vS1, 14, 8, Trim(CTITLE1) & ("지"), "", False)
                SetData(vS1, 19, 8, Trim(CTITLE1) & ("지"), "", False)
            Case 7
                If DROWS(0) + DROWS(1) + DROWS(2) + DROWS(3) + DROWS(4) + DROWS(5) + DROWS(6) = 0 Then
                    SetData(vS1, 0, 8, "1. " & Trim(CTITLE1) & " 작지 현황", "", False)
                    SetData(vS1, 0, 12, "2. " & Trim(CTITLE1) & " 입고 현황", "", False)
                    SetData(vS1, 0, 16, "3. " & Trim(CTITLE1) & " 투입 현황", "", False)
                    SetData(vS1, 0, 20, "4. " & Trim(CTITLE1) & " 생산 현황", "", False)
                    SetData(vS1, 0, 25, "5. " & Trim(CTITLE1) & " 검사 현황", "", False)
                    SetData(vS1, 0, 30, "6. " & Trim(CTITLE1) & " 출고 현황", "", False)
                    SetData(vS1, 0, 35, "7. " & Trim(CTITLE1) & " 재고 현황", "", False)
                End If

        End Select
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
    ''' Splits on "^" and appends each piece to Param_Arr; for example, "A^B^3" adds "A", "B" and
    ''' "3". Each call adds more items, so a second call would push new values past index 2.
    ''' </summary>
    Private Function Parameter(ByVal tmpStr As String) As List(Of String)

        Dim i As Integer

        Dim tmp_Arr() As String = Split(tmpStr, "^")

        For i = 0 To UBound(tmp_Arr)
            Param_Arr.Add(tmp_Arr(i))
        Next

        Return Param_Arr

    End Function

    ''' <summary>
    ''' Overrides the base form's toolbar handler. The only button with an action is tsbMain5, which
    ''' prints.
    ''' </summary>
    Public Overrides Sub tlbMain_Click(ByVal btn As System.Windows.Forms.ToolStripSplitButton)
        Dim irow As Integer
        irow = vS1.ActiveSheet.ActiveRow.Index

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

        ' PrintSheet runs even when form_print_setting_VS1 exits early, in which case the sheet
        ' prints with the PrintInfo it already had.
        If btn.Equals(tsbMain5) Then
            form_print_setting_VS1()
            vS1.PrintSheet(vS1.ActiveSheetIndex)
        End If

    End Sub

    Public Overrides Sub cmsMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub


    ''' <summary>
    ''' Loads the saved layout into vS1. On failure the exception message is shown and loading
    ''' continues with the sheet as it was.
    ''' </summary>
    Private Sub OpenSpreadFile(ByVal filename As String)
        Dim Open_path As String = filename
        Try
            Dim Res = vS1.Open(Open_path)
        Catch ex As Exception
            MsgBoxEx(ex.Message, 0, Nothing, Nothing, Nothing, "", "", "").ToString()
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the shared PrintInfo from the report record found under xREPORT_NAME and assigns it
    ''' to the active sheet.
    ''' </summary>
    Private Sub form_print_setting_VS1()
        Dim SPR_RULE As SmartPrintRulesCollection

        Try
            ' Stops without changing print settings when no report record matches. Margins, the
            ' repeat-row end and centering are read from T_REPORT.D_REPORT afterwards.
            If Not T_REPORT.SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") Then
                Exit Sub
            End If

            ' With UseSmartPrint on, the rules can scale the sheet from 1 down to 0.1 in steps of
            ' 0.01, best-fit the columns, and switch to landscape. This keeps the sheet within
            ' SmartPrintPagesWide (1) across and SmartPrintPagesTall (100) down.
            SPR_RULE = New SmartPrintRulesCollection
            SPR_RULE.Add(New ScaleRule(ResetOption.None, 1, 0.1, 0.01))
            SPR_RULE.Add(New BestFitColumnRule(ResetOption.None))
            SPR_RULE.Add(New LandscapeRule(ResetOption.None))
            pi.SmartPrintRules = SPR_RULE

            With pi
                .ZoomFactor = 1.0F
                .FirstPageNumber = 1
                .PrintType = PrintType.All
                .PageOrder = PrintPageOrder.OverThenDown
                .BestFitCols = False
                .BestFitRows = False
                .PageStart = -1
                .PageEnd = -1
                .Preview = False
                .ShowBorder = False
                .ShowGrid = False
                .ShowColor = True
                .ShowShadows = True
                .ShowColumnHeader = PrintHeader.Hide
                .ShowRowHeader = PrintHeader.Hide
                .ShowColumnFooter = PrintHeader.Inherit
                .ShowColumnFooterEachPage = True
                .ShowTitle = PrintTitle.Inherit
                .ShowSubtitle = PrintTitle.Inherit
                .ShowPrintDialog = False
                .UseMax = True
                .UseSmartPrint = True
                .Opacity = 255
                .PrintNotes = PrintNotes.None
                .PrintShapes = True
                .RepeatColStart = -1
                .RepeatColEnd = -1
                ' Rows 0 to REPEATROWEND repeat at the top of each page.
                .RepeatRowStart = 0
                .SmartPrintPagesTall = 100
                .SmartPrintPagesWide = 1
                .HeaderHeight = -1
                .FooterHeight = -1
                .PrintToPdf = False
                .PdfWriteMode = PdfWriteMode.[New]
                .PdfWriteTo = PdfWriteTo.File

                .Margin.Top = (T_REPORT.D_REPORT.MARGIN_TOP)
                .Margin.Bottom = (T_REPORT.D_REPORT.MARGIN_BOTTON)
                .RepeatRowEnd = (T_REPORT.D_REPORT.REPEATROWEND)
                .Orientation = PrintOrientation.Portrait
                .Centering = (T_REPORT.D_REPORT.CENTERING)

                ' The left and right margins are fixed in code, unlike the top and bottom margins,
                ' which come from the report record.
                .Margin.Right = 13
                .Margin.Left = 18
                ' Image.FromFile throws if logo.jpg is missing from the startup folder. The catch
                ' below shows the message, and the sheet's PrintInfo is then left unchanged.
                .Images = New Image() {Image.FromFile(IO.Path.Combine(Application.StartupPath, "logo.jpg"))}
                ' This later assignment overrides the earlier False, so the print dialog is shown.
                .ShowPrintDialog = True
            End With
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi
        Catch ex As Exception
            MsgLogBox(ex)

        End Try
    End Sub

    Private Sub vS1_ActiveSheetChanging(ByVal sender As System.Object, ByVal e As ActiveSheetChangingEventArgs) Handles vS1.ActiveSheetChanging
    End Sub

End Class
