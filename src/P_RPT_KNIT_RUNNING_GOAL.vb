' Builds a printable report grid of machine rows (feeders, RPM, rolls, targets) in a FarPoint
' Spread control from a caret-separated parameter string. On load the string is split into
' Param_Arr, which decides the XML sheet template, the order of the first three columns and which
' target columns are filled. FORM_INIT loads and clears that template, DATA_INIT writes the header
' block, and DATA_SEARCH01 runs the stored procedure and writes one grid row per result row
' starting at the template row pROW. Every added row copies pROW's formatting, so that row must
' exist before a search. Printing applies smart-print settings partly taken from a report record
' looked up by the same template name.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread.CellType

Public Class P_RPT_KNIT_RUNNING_GOAL
    ''' <summary>
    ''' Result row count plus one; above 10000 it also triggers PRG_SET in DATA_SEARCH01.
    ''' </summary>
    Dim Dsu01 As Integer

    ''' <summary>
    ''' Print settings object kept for the form's life; form_print_setting_VS1 reassigns its
    ''' properties and hands it to the active sheet on each print.
    ''' </summary>
    Dim pi As New FarPoint.Win.Spread.PrintInfo

    ''' <summary>
    ''' Chosen on Load from Param_Arr(6); it names both the XML template under the startup folder
    ''' and the report record that supplies print margins, repeated rows and orientation.
    ''' </summary>
    Dim xREPORT_NAME As String = ""

    ''' <summary>
    ''' Template data row: the first result is written here, later rows copy its formatting, column
    ''' header labels go two rows above it (row 14), and clears never touch rows before it.
    ''' </summary>
    Dim pROW = 16
    Dim xSUB_GUBUN = ""
    Dim REPORT_GUBN As String = ""
    Dim xGNAME As String
    ''' <summary>
    ''' Row height given to every data row, both as rows are inserted and in the final pass over all
    ''' rows.
    ''' </summary>
    Dim RHEIGHT = 10

    Dim XPROCEDURE As String

    ''' <summary>
    ''' Filled once by Parameter on Load and never cleared; indices 0-7 go to the stored procedure
    ''' in order and index 8 is the reporter name, so the source string needs at least nine fields.
    ''' </summary>
    Dim Param_Arr As New List(Of String)

    ''' <summary>
    ''' Order matters: Param_Arr must be filled before FORM_INIT because the template name and
    ''' header labels depend on it, and DATA_INIT writes into the sheet FORM_INIT has just loaded.
    ''' No handler wraps these calls, so a parameter string with too few fields raises an exception
    ''' here.
    ''' </summary>
    Private Sub P_RPT_KNIT_EQUIMENT_GOAL_RUNNING_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim X As Integer = 0

        '인수 배열 확인
        '****************************************************************       
        Parameter(Pub.RPARAMETER)
        '****************************************************************  

        XPROCEDURE = "[FJFQ0304_MACH_WORK]"

        ' A blank field 6 selects neither the quantity-only nor the amount-only mode; it picks the
        ' _ALL template, and DATA_SEARCH01 then fills both target columns 16 and 17.
        If Param_Arr(6) = "" Then      '엑셀 작업에서 불렀는지 전체 목표간리에서 불엇는지 확인 작업
            xREPORT_NAME = "F_RPT_KNIT_RUNNING_GOAL_ALL"
        Else
            xREPORT_NAME = "F_RPT_KNIT_RUNNING_GOAL"
        End If

        Me.Text = Me.Text & " [" & Me.Name & "]"

        FORM_INIT()      '폼 초기화
        DATA_INIT()      '자료 초기화
        DATA_SEARCH01()  '자료 조회 및 표시

    End Sub
    ''' <summary>
    ''' Loads the template sheet, strips old data, attaches the signature image and labels the
    ''' grouping and target columns; it returns early without loading anything if the startup folder
    ''' check fails.
    ''' </summary>
    Private Sub FORM_INIT()    '폼초기화
        Dim xFileName0 As String

        M_L_CTRL.TLS_SET(tlsMain, {True, True, True, True, True}, {False, False, False, False, True})

        grpCondHide(vS1)
        grpCond.Visible = False

        xFileName0 = ""
        If System.IO.Directory.Exists(Application.StartupPath & "\") = False Then
            Exit Sub
        End If

        xFileName0 = Application.StartupPath & "\" & xREPORT_NAME
        If xFileName0 = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Exit Sub
        End If
        ' For example, with the blank field 6 this becomes the startup folder plus
        ' F_RPT_KNIT_RUNNING_GOAL_ALL.xml.
        xFileName0 = xFileName0 & ".xml"  '기존자료 수정 저장

        OpenSpreadFile(xFileName0)

        ' The template row is cleared data-only so its styles remain, while everything below is
        ' cleared completely; only row pROW then carries the formatting that new rows copy.
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)

        ' The image is read from SIGN.PNG in the startup folder only when the template contains a
        ' shape with that name; Image.FromFile throws if the file is missing, and nothing here
        ' catches it.
        If IsNothing(vS1.ActiveSheet.GetShape("rectangle1")) = False Then
            CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage = New FarPoint.Win.Picture(Image.FromFile(IO.Path.Combine(Application.StartupPath, "SIGN.PNG")))
            CType(vS1.ActiveSheet.GetShape("rectangle1"), FarPoint.Win.ElementWindowless).BackgroundImage.Style = FarPoint.Win.RenderStyle.Stretch
        End If

        ' LEFT_HEADER_SET later sets rows 0-12 of column 0 to a 6-point font, so this size is
        ' replaced for all of these rows once DATA_INIT runs.
        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 10, 0).Font = New Font("굴림", 4.5)

        ' Grouping field 4 fixes the order of columns 0-2: "1" puts the section first, "2" puts
        ' the item first, and any other value puts the person first. DATA_SEARCH01 fills and
        ' colours the data columns in the same order, so both places must change together.
        If Param_Arr(4) = "1" Then
            M_SPREAD.setData(vS1, 0, pROW - 2, "생산과", "", False)
            M_SPREAD.setData(vS1, 1, pROW - 2, "품목", "", False)
            M_SPREAD.setData(vS1, 2, pROW - 2, "호기", "", False)
        ElseIf Param_Arr(4) = "2" Then
            M_SPREAD.setData(vS1, 0, pROW - 2, "품목", "", False)
            M_SPREAD.setData(vS1, 1, pROW - 2, "생산과", "", False)
            M_SPREAD.setData(vS1, 2, pROW - 2, "호기", "", False)
        Else
            M_SPREAD.setData(vS1, 0, pROW - 2, "개인", "", False)
            M_SPREAD.setData(vS1, 1, pROW - 2, "품목", "", False)
            M_SPREAD.setData(vS1, 2, pROW - 2, "호기", "", False)
        End If

        ' Only the single-target modes relabel column 16; with any other value the headers of
        ' columns 16 and 17 stay as the template has them.
        If Param_Arr(6) = "1" Then
            M_SPREAD.setData(vS1, 16, pROW - 2, "목표량", "", False)
        ElseIf Param_Arr(6) = "2" Then
            M_SPREAD.setData(vS1, 16, pROW - 2, "목표금", "", False)
        End If

    End Sub
    ''' <summary>
    ''' Rewrites the header block; it runs again after each search and on an empty result, so titles
    ''' always match Param_Arr.
    ''' </summary>
    Private Sub DATA_INIT()
        Call HEADER_SETTING("")
    End Sub

    ''' <summary>
    ''' Setting RowCount to pROW + 1 drops all earlier result rows and leaves the template row last,
    ''' which DATA_SEARCH01 copies from. The query reuses the same Param_Arr, so repeating a search
    ''' asks for the same conditions.
    ''' </summary>
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        vS1.ActiveSheet.ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
        vS1.ActiveSheet.ClearRange(pROW + 1, 0, vS1.ActiveSheet.RowCount, vS1.ActiveSheet.ColumnCount, False)
        vS1.ActiveSheet.RowCount = pROW + 1

        If DATA_CHECK() = True Then
            DATA_SEARCH01()
        End If

        M_L_CTRL.TLS_SET(tlsMain, Nothing, {False, False, False, False, True})

    End Sub
    Private Sub vS1_CellClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs)
        Dim X As Integer
        Dim Y As Integer

        X = e.Row
        Y = e.Column
        If sender.Equals(vS1) = True Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns the third flag of the second array on while the grid has focus; vS1_LostFocus turns it
    ''' back off.
    ''' </summary>
    Private Sub vS1_GotFocus(sender As Object, e As EventArgs)
        Dim ROW As Integer = vS1.ActiveSheet.ActiveRow.Index

        M_L_CTRL.TLS_SET(tlsMain, Nothing, {False, False, True, False, True})

    End Sub
    Private Sub vS1_LostFocus(sender As Object, e As EventArgs)
        M_L_CTRL.TLS_SET(tlsMain, Nothing, {False, False, False, False, True})
    End Sub


    ''' <summary>
    ''' ActiveSheetIndex is an Integer compared with the string "2"; under Option Strict Off the
    ''' values are converted, so only the sheet at index 2 hides the YSNAME controls.
    ''' </summary>
    Private Sub vS1_ActiveSheetChanged(sender As Object, e As EventArgs) Handles vS1.ActiveSheetChanged
        If vS1.ActiveSheetIndex = "2" Then
            cboYSNAME.Visible = False
            txtYSNAME.Visible = False
        Else
            cboYSNAME.Visible = True
            txtYSNAME.Visible = True
        End If
    End Sub


#Region "조회 함수 DATA_SEARCH01()"
    ''' <summary>
    ''' Returns False on an empty result or an error and True after rows are written. Layout is
    ''' suspended first, so every exit path below resumes it and hides the progress controls.
    ''' </summary>
    Private Function DATA_SEARCH01() As Boolean

        Try
            Dim DR01 As DataRow = Nothing
            Dim KG_CNT As Integer = 0

            vS1.SuspendLayout()
            ProgressBar1.Visible = True
            PanelP11.Visible = True

            Dim getROW As Integer = 0
            Dim ICOUNT As Integer = 0

            Dim ROW1 As Integer
            Dim COL1 As Integer

            Dim SumQTY As Long = 0   '수량

            Dim ROW As Integer = 0
            Dim COL As Integer = 0
            Dim D_ROW2 As Integer = pROW '합계
            Dim D_COL As Integer = 0

            Dim F_01 As String = "0"
            Dim F_02 As String = "0"
            Dim F_03 As String = "0"
            Dim STR_SUM As String = ""

            Dim zTITLE As String = ""

            Dim fromROW As Integer = pROW

            ' The shrink-to-fit text cell type goes on the template row before any copying, so
            ' every copied row inherits it.
            Dim cell As New TextCellType
            cell.ShrinkToFit = True

            vS1.ActiveSheet.Cells(pROW, 0, pROW, vS1.ActiveSheet.ColumnCount - 1).CellType = cell

            Dim ERRNUM As Integer = 1      'ERROR 문구 순번
            Dim DRCNT As Integer = 1      'DataTable Rows Count, 
            Dim exRow As String = ""
            Dim exRow1 As Integer = 0
            Dim exRow2 As Integer = 0
            Dim exCol2 As Integer = 0


            ' Fields 0 to 7 are passed in order, so the layout of the parameter string must match
            ' the procedure's parameter order.
            DS01 = PrcDS(XPROCEDURE, cn, Param_Arr(0), Param_Arr(1), Param_Arr(2), Param_Arr(3), Param_Arr(4), Param_Arr(5), Param_Arr(6), Param_Arr(7))
            ' With no rows the grid keeps only the cleared template row, the header is rewritten
            ' and no data row is added.
            If DS01.Tables(0).Rows.Count = 0 Then
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                vS1.ResumeLayout(True)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.")
                Call HEADER_SETTING("")
                Return False
            End If

            ' For example, 12000 result rows give Dsu01 = 12001, which exceeds 10000 and calls
            ' PRG_SET.
            Dsu01 = CType(DS01.Tables(0).Rows.Count + 1, Integer)

            If Dsu01 > 10000 Then
                PRG_SET(prg, Me, Dsu01)
            End If

            ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1
            ROW1 = pROW
            COL1 = 0

            vS1.ActiveSheet.ClearRange(ROW1, 0, 1, vS1.ActiveSheet.ColumnCount, True)

            vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 0, ROW1, vS1.ActiveSheet.ColumnCount - 1).BackColor = Color.FromArgb(255, 255, 255)
            ' Always merges any run of equal adjacent values in column 0; Restricted lets columns
            ' 1 and 2 merge only inside ranges already merged in the column to their left, so
            ' their names never merge across different first-column groups.
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, FarPoint.Win.Spread.Model.MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(2, FarPoint.Win.Spread.Model.MergePolicy.Restricted)

            ROW1 = pROW

            ' The first record is written straight into the template row; each later record
            ' inserts a row at ROW1, copies the template row's styles and values into it, then
            ' clears the values, so only the formatting is inherited.
            For Each DR01 In DS01.Tables(0).Rows
                If ROW1 > pROW Then
                    vS1.ActiveSheet.AddRows(ROW1, 1)
                    vS1.ActiveSheet.SetRowHeight(ROW1, RHEIGHT)
                    vS1.ActiveSheet.CopyRange(pROW, 0, ROW1, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.ClearRange(ROW1, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                End If
                If Param_Arr(4) = "1" Then
                    Call M_SPREAD.setData(vS1, 0, ROW1, DR01("FT_NAME"), "", False)
                    Call M_SPREAD.setData(vS1, 1, ROW1, DR01("TG_NAME"), "", False)
                    Call M_SPREAD.setData(vS1, 2, ROW1, DR01("MACH_NAME"), "", False)
                ElseIf Param_Arr(4) = "2" Then
                    Call M_SPREAD.setData(vS1, 0, ROW1, DR01("TG_NAME"), "", False)
                    Call M_SPREAD.setData(vS1, 1, ROW1, DR01("FT_NAME"), "", False)
                    Call M_SPREAD.setData(vS1, 2, ROW1, DR01("MACH_NAME"), "", False)
                Else
                    Call M_SPREAD.setData(vS1, 0, ROW1, DR01("EMP_KNAME"), "", False)
                    Call M_SPREAD.setData(vS1, 1, ROW1, DR01("TG_NAME"), "", False)
                    Call M_SPREAD.setData(vS1, 2, ROW1, DR01("MACH_NAME"), "", False)
                End If

                Call M_SPREAD.setData(vS1, 3, ROW1, DR01("COM_NAME"), "", False)
                Call M_SPREAD.setData(vS1, 4, ROW1, DR01("STYLE_NO"), "", False)
                Call M_SPREAD.setData(vS1, 5, ROW1, DR01("BODY_GUBN"), "", False)
                Call M_SPREAD.setData(vS1, 6, ROW1, DR01("WS_SNAME"), "", False)
                ' Zero values in the numeric columns 7-15 are shown as blank cells instead of 0.
                Call M_SPREAD.setData(vS1, 7, ROW1, IIf(DR01("MACH_FEEDER") = 0, "", DR01("MACH_FEEDER")), "", False)
                Call M_SPREAD.setData(vS1, 8, ROW1, IIf(DR01("BAS_FEEDER") = 0, "", DR01("BAS_FEEDER")), "", False)
                Call M_SPREAD.setData(vS1, 9, ROW1, IIf(DR01("CHIM_SU") = 0, "", DR01("CHIM_SU")), "", False)
                Call M_SPREAD.setData(vS1, 10, ROW1, IIf(DR01("TGT_RPM") = 0, "", DR01("TGT_RPM")), "", False)
                Call M_SPREAD.setData(vS1, 11, ROW1, IIf(DR01("RPM") = 0, "", DR01("RPM")), "", False)
                Call M_SPREAD.setData(vS1, 12, ROW1, IIf(DR01("UNITCOUNT") = 0, "", DR01("UNITCOUNT")), "", False)
                Call M_SPREAD.setData(vS1, 13, ROW1, IIf(DR01("ROLL_KG") = 0, "", DR01("ROLL_KG")), "", False)
                Call M_SPREAD.setData(vS1, 14, ROW1, IIf(DR01("ROLL_CNT") = 0, "", DR01("ROLL_CNT")), "", False)
                Call M_SPREAD.setData(vS1, 15, ROW1, IIf(DR01("CHG_RATE") = 0, "", DR01("CHG_RATE")), "", False)
                ' Totals are recognised by reading the grid back: when column 0 holds the
                ' grand-total or subtotal marker, or column 1 holds the sum marker, a zero target
                ' is still shown as 0, while ordinary rows show it blank. This relies on columns
                ' 0-2 having been written just above.
                If Param_Arr(6) = "1" Then
                    If Trim(M_SPREAD.getData(vS1, 0, ROW1)) = "합계" Or Trim(M_SPREAD.getData(vS1, 0, ROW1)) = "소계" Or Trim(M_SPREAD.getData(vS1, 1, ROW1)) = "계" Then
                        Call M_SPREAD.setData(vS1, 16, ROW1, DR01("TARGET_QTY"), "", False)
                    Else
                        Call M_SPREAD.setData(vS1, 16, ROW1, IIf(DR01("TARGET_QTY") = 0, "", DR01("TARGET_QTY")), "", False)
                    End If
                ElseIf Param_Arr(6) = "2" Then
                    If Trim(M_SPREAD.getData(vS1, 0, ROW1)) = "합계" Or Trim(M_SPREAD.getData(vS1, 0, ROW1)) = "소계" Or Trim(M_SPREAD.getData(vS1, 1, ROW1)) = "계" Then
                        Call M_SPREAD.setData(vS1, 16, ROW1, DR01("TARGET_AMT"), "", False)
                    Else
                        Call M_SPREAD.setData(vS1, 16, ROW1, IIf(DR01("TARGET_AMT") = 0, "", DR01("TARGET_AMT")), "", False)
                    End If
                Else
                    If Trim(M_SPREAD.getData(vS1, 0, ROW1)) = "합계" Or Trim(M_SPREAD.getData(vS1, 0, ROW1)) = "소계" Or Trim(M_SPREAD.getData(vS1, 1, ROW1)) = "계" Then
                        Call M_SPREAD.setData(vS1, 16, ROW1, DR01("TARGET_QTY"), "", False)
                        Call M_SPREAD.setData(vS1, 17, ROW1, DR01("TARGET_AMT"), "", False)
                    Else
                        Call M_SPREAD.setData(vS1, 16, ROW1, IIf(DR01("TARGET_QTY") = 0, "", DR01("TARGET_QTY")), "", False)
                        Call M_SPREAD.setData(vS1, 17, ROW1, IIf(DR01("TARGET_AMT") = 0, "", DR01("TARGET_AMT")), "", False)
                    End If
                End If


                ' Colouring tests the same source fields written to columns 0 and 1 for this
                ' grouping: the sum marker colours from column 1 rightwards, the subtotal and
                ' grand-total markers colour the whole row. The sum test comes first, so a row
                ' matching it never gets the other colours.
                If Param_Arr(4) = "1" Then
                    If Trim(DR01("TG_NAME")) = "계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 1, ROW1, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT7
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 1, ROW1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    ElseIf Trim(DR01("FT_NAME")) = "소계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 0, ROW1, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT8
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 0, ROW1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    ElseIf Trim(DR01("FT_NAME")) = "합계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 0, ROW1, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT11
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 0, ROW1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    End If
                ElseIf Param_Arr(4) = "2" Then
                    If Trim(DR01("FT_NAME")) = "계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 1, ROW1, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT7
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 1, ROW1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    ElseIf Trim(DR01("TG_NAME")) = "소계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 0, ROW1, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT8
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 0, ROW1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    ElseIf Trim(DR01("TG_NAME")) = "합계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 0, ROW1, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT11
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 0, ROW1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    End If
                Else
                    If Trim(DR01("TG_NAME")) = "계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 1, ROW1, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT7
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 1, ROW1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    ElseIf Trim(DR01("EMP_KNAME")) = "소계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 0, ROW1, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT8
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 0, ROW1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    ElseIf Trim(DR01("EMP_KNAME")) = "합계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 0, ROW1, vS1.ActiveSheet.ColumnCount - 1).BackColor = M_CTR.cRPTETOT11
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(ROW1, 0, ROW1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    End If
                End If


                STR_SUM = Trim(DR01(COL1 + 1))

                ' With pROW 16, (ROW1 - 15) Mod 60 is 0 at ROW1 = 75, 135, 195 and so on, so each
                ' block spans 60 rows, the first being rows 16-75.
                If ROW1 > pROW And (ROW1 - pROW + 1) Mod 60 = 0 Then    '60줄마다

                    exRow = ""
                    ' Even-numbered blocks get a trailing space added to column 0 and odd blocks
                    ' are rewritten unchanged, so adjacent blocks never hold identical text at a
                    ' boundary. The Always merge on column 0, and the Restricted merges that
                    ' depend on it, therefore split there: "A" in rows 70-80 becomes "A " in rows
                    ' 70-75 and stays "A" in rows 76-80, giving two merged cells.
                    If ICOUNT Mod 2 = 0 Then
                        exRow = " "
                        For exRow1 = fromROW To ROW1
                            Call M_SPREAD.setData(vS1, 0, exRow1, M_SPREAD.getData(vS1, 0, exRow1) & exRow, "", False)
                        Next
                    Else
                        For exRow1 = fromROW To ROW1
                            Call M_SPREAD.setData(vS1, 0, exRow1, M_SPREAD.getData(vS1, 0, exRow1), "", False)
                        Next
                    End If

                    fromROW = ROW1 + 1
                    ICOUNT += 1

                End If
                ROW1 += 1
            Next

            ' ROW1 is now one past the last written row, so the last partial block runs to ROW1 -
            ' 1 and continues the parity. With exactly 60 records fromROW is 76 and ROW1 - 1 is
            ' 75, so the loop body does not run.
            If ROW1 > pROW Then
                exRow = ""
                If ICOUNT Mod 2 = 0 Then
                    exRow = " "
                    For exRow2 = fromROW To ROW1 - 1
                        Call M_SPREAD.setData(vS1, 0, exRow2, M_SPREAD.getData(vS1, 0, exRow2) & exRow, "", False)
                    Next
                Else
                    For exRow2 = fromROW To ROW1 - 1
                        Call M_SPREAD.setData(vS1, 0, exRow2, M_SPREAD.getData(vS1, 0, exRow2), "", False)
                    Next
                End If

                fromROW = ROW1 + 1
                ICOUNT += 1

            End If

            ' This also sizes the template row, which the insert loop never resized; it covers
            ' rows from pROW to the last non-empty row.
            For ROW1 = pROW To vS1.ActiveSheet.NonEmptyRowCount - 1
                vS1.ActiveSheet.SetRowHeight(ROW1, RHEIGHT)
            Next

            Call HEADER_SETTING("")

            ProgressBar1.Visible = False
            PanelP11.Visible = False
            vS1.ResumeLayout(True)
            Call M_SPREAD.SPR_END(vS1)
            Return True

        Catch ex As Exception
            ' On any failure, such as a column missing from the result set, rows already written
            ' stay in the grid while the progress controls are hidden, layout resumed and the
            ' exception logged.
            ProgressBar1.Visible = False
            PanelP11.Visible = False
            vS1.ResumeLayout(True)
            MsgLogBox(ex)
            Return False
        End Try

    End Function
#End Region
    ''' <summary>
    ''' Writes the left info block, then composes the title from the labels for fields 3, 5, 1, 4
    ''' and 6 in that order, with fixed words between them.
    ''' </summary>
    Private Sub HEADER_SETTING(Optional xTITLE As String = "")

        Call LEFT_HEADER_SET()  '왼쪽 필드 헤더 

        Dim zROW As Integer
        Dim zCol As Integer
        Dim sRatio As String
        Dim sRatio2 As String

        Dim sProc As String

        zROW = 4
        zCol = 9
        sRatio = ""
        sRatio2 = ""


        ' The second character of field 1 becomes the section number: Mid("12", 2, 1) is "2",
        ' giving 생산2과; a blank field gives the department-wide label.
        If Param_Arr(1) <> "" Then
            sProc = "생산" & Mid(Param_Arr(1), 2, 1) & "과"
        Else
            sProc = "편직부"
        End If

        ' Fields 3, 4, 5 and 6 each map listed codes to a fixed label; any other value, blank
        ' included, selects the combined label.
        If Param_Arr(3) = "1" Then
            sRatio = "본작업"
        ElseIf Param_Arr(3) = "2" Then
            sRatio = "샘플"
        Else
            sRatio = "샘플.본작업"
        End If

        If Param_Arr(4) = "1" Then
            sRatio2 = "과별"
        ElseIf Param_Arr(4) = "2" Then
            sRatio2 = "품목별"
        Else
            sRatio2 = "개인별호기"
        End If

        Dim sRatio3 As String

        If Param_Arr(5) = "A" Then
            sRatio3 = "A조"
        ElseIf Param_Arr(5) = "B" Then
            sRatio3 = "B조"
        Else
            sRatio3 = "A조.B조"
        End If


        Dim sRatio4 As String
        If Param_Arr(6) = "1" Then
            sRatio4 = "일목표량"
        ElseIf Param_Arr(6) = "2" Then
            sRatio4 = "일목표금"
        Else
            sRatio4 = "일목표량.일목표금"
        End If

        Call M_SPREAD.setData(vS1, zROW, zCol, sRatio & " 자체 " & sRatio3 & " " & sProc & " 가동 " & sRatio2 & " " & sRatio4, "", False)
        ' zCol is the row and zROW the column in this range, so the format goes on row 9, column
        ' 4, the same cell setData just wrote with its column-then-row order.
        With vS1.Sheets(vS1.ActiveSheetIndex).Cells(zCol, zROW, zCol, zROW)
            .HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            .VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
            .Font = New Font("굴림", 12, FontStyle.Bold Or FontStyle.Underline)
        End With

    End Sub

    ''' <summary>
    ''' Writes four info lines into column 0, rows 9-12: site name, base date (field 0 converted by
    ''' DATE2STRINGDATE2), print time from SQLServer_Now_Word and the reporter from field 8. A
    ''' Param_Arr with fewer than nine entries makes the last of these throw.
    ''' </summary>
    Private Sub LEFT_HEADER_SET()
        Dim aZZTEXT As String = ""
        Dim STR As String = ""
        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 4, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left

        Call M_SPREAD.setData(vS1, 0, 9, "사업장 : " & cSJNAME, "", False)
        Call M_SPREAD.setData(vS1, 0, 10, "기준일 : " & M_G_CONV.DATE2STRINGDATE2(Param_Arr(0)), "", False)
        Call M_SPREAD.setData(vS1, 0, 11, "출력일 : " & M_G_DB.SQLServer_Now_Word, "", False)
        Call M_SPREAD.setData(vS1, 0, 12, "보고자 : " & Param_Arr(8), "", False)


        ' These formats cover rows 0-12 and so override the 4.5-point font FORM_INIT set on rows
        ' 0-10.
        vS1.ActiveSheet.Cells(0, 0, 12, 0).CellPadding.Top = 0
        vS1.ActiveSheet.Cells(0, 0, 12, 0).Font = New Font("굴림", 6)
        vS1.ActiveSheet.Cells(0, 0, 12, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left

    End Sub


#Region "조회자료 유효성 CHECK 함수 DATA_CHECK()"
    Private Function DATA_CHECK() As Boolean

        Try
            '조회자료 유효성 CHECK 일시, 실적 중 하나만 입력되어도 조회 가능

            '※.자료 조회 시작전 [조회 CHECK]*******************************************

            Return True

        Catch ex As Exception
            MsgLogBox(ex)
            Return False
        End Try

    End Function
#End Region


    ''' <summary>
    ''' Splits on "^" and appends every part, empty ones included, so the position in the string is
    ''' the index: "a^^b" gives "a", "", "b". A second call would append after the first set,
    ''' leaving indices 0-8 unchanged. It returns the same list it filled.
    ''' </summary>
    Private Function Parameter(ByVal tmpStr As String) As List(Of String)
        Dim sAr = Split(tmpStr, "^")

        Dim I As Integer
        For I = 0 To UBound(sAr)
            Param_Arr.Add(sAr(I))
        Next I

        Return Param_Arr
    End Function

    ''' <summary>
    ''' Only the print button acts; print settings are applied before PrintSheet so the active sheet
    ''' prints with them.
    ''' </summary>
    Public Overrides Sub tlbMain_Click(ByVal btn As System.Windows.Forms.ToolStripSplitButton)
        Dim ROW As Integer = vS1.ActiveSheet.ActiveRow.Index


        If btn.Equals(tsbMain1) = True Then
            Try

            Catch ex As Exception
                MsgLogBox(ex)
            End Try
        End If

        If btn.Equals(tsbMain2) = True Then
            Try

            Catch ex As Exception
                MsgLogBox(ex)
            End Try
        End If


        If btn.Equals(tsbMain3) = True Then    '편집
            Try

            Catch ex As Exception
                MsgLogBox(ex)
            End Try
        End If

        If btn.Equals(tsbMain5) = True Then   '인쇄
            ' If the report record is not found, the settings step returns early and the sheet
            ' prints with whatever PrintInfo it already has.
            Call form_print_setting_VS1()  '페이지 설정 함수
            vS1.PrintSheet(vS1.ActiveSheetIndex)
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Opens the XML template into vS1, replacing its content; any error is shown in a message and
    ''' swallowed, so FORM_INIT carries on with the grid as it was.
    ''' </summary>
    Private Sub OpenSpreadFile(ByVal filename As String)
        Dim sFile As String = filename

        Try
            Dim returnValue As Boolean = vS1.Open(sFile)

        Catch ex As Exception
            MsgBoxEx(ex.Message).ToString()
        End Try
    End Sub

    Private Sub form_print_setting_VS1()

        Try

            ' The record found here supplies the margins, repeated rows, orientation and centring
            ' used below; when the lookup returns False none of the settings change.
            If T_REPORT.SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") = False Then
                Exit Sub
            End If

            '인쇄 설정 *********************************************************
            Dim smartPrintRuleList = New FarPoint.Win.Spread.SmartPrintRulesCollection()
            ' ScaleRule tries scales from 1.0 down to 0.1 in steps of 0.01 until the content fits;
            ' together with SmartPrintPagesWide = 1 this aims for one page across.
            smartPrintRuleList.Add(New FarPoint.Win.Spread.ScaleRule(FarPoint.Win.Spread.ResetOption.None, 1.0F, 0.1F, 0.01F))
            smartPrintRuleList.Add(New FarPoint.Win.Spread.BestFitColumnRule(FarPoint.Win.Spread.ResetOption.None))
            smartPrintRuleList.Add(New FarPoint.Win.Spread.LandscapeRule(FarPoint.Win.Spread.ResetOption.None))

            pi.SmartPrintRules = smartPrintRuleList

            With pi

                .ZoomFactor = 1.0F                                '<- 출력물 확대/축소
                .FirstPageNumber = 1
                .PrintType = FarPoint.Win.Spread.PrintType.CellRange
                .PageOrder = FarPoint.Win.Spread.PrintPageOrder.OverThenDown
                .BestFitCols = False
                .BestFitRows = False
                .PageStart = -1
                .PageEnd = -1

                ' Preview opens a print preview instead of sending pages straight to the printer.
                .Preview = True
                .ShowBorder = False
                .ShowGrid = False
                .ShowColor = True
                .ShowShadows = True
                .ShowColumnHeader = FarPoint.Win.Spread.PrintHeader.Hide
                .ShowRowHeader = FarPoint.Win.Spread.PrintHeader.Hide
                .ShowColumnFooter = FarPoint.Win.Spread.PrintHeader.Inherit
                .ShowColumnFooterEachPage = True
                .ShowTitle = FarPoint.Win.Spread.PrintTitle.Hide
                .ShowSubtitle = FarPoint.Win.Spread.PrintTitle.Hide
                ' ShowPrintDialog is set again inside this With block; the later True wins, so the
                ' dialog is shown.
                .ShowPrintDialog = False

                .UseMax = True
                .UseSmartPrint = True
                .Opacity = 255
                .PrintNotes = FarPoint.Win.Spread.PrintNotes.None
                .PrintShapes = True

                .RepeatColStart = -1
                .RepeatColEnd = -1
                ' Rows 0 through RepeatRowEnd from the report record repeat at the top of every
                ' printed page.
                .RepeatRowStart = 0
                .SmartPrintPagesTall = 500
                .SmartPrintPagesWide = 1

                .HeaderHeight = -1
                .FooterHeight = 10

                .PrintToPdf = False
                .PdfWriteMode = FarPoint.Win.Spread.PdfWriteMode.[New]
                .PdfWriteTo = FarPoint.Win.Spread.PdfWriteTo.File

                .Margin.Top = T_REPORT.D_REPORT.MARGIN_TOP
                .Margin.Bottom = T_REPORT.D_REPORT.MARGIN_BOTTON

                .RepeatRowEnd = T_REPORT.D_REPORT.REPEATROWEND

                .Orientation = T_REPORT.D_REPORT.ORIENTATION
                .Centering = T_REPORT.D_REPORT.CENTERING

                ' FarPoint footer codes: /r right-aligns, /fz"8" sets 8-point text, /p and /pc
                ' insert the page number and page count, giving e.g. "Page 2 of 5".
                .Footer = "/r /fz""8"" Page /p of /pc"
                .ShowPrintDialog = True


            End With


            ' Assigning pi to the sheet is what makes PrintSheet use these settings; pi is a
            ' field, so later prints overwrite the same object.
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi

        Catch ex As Exception
            MsgLogBox(ex)
        End Try

    End Sub

End Class
