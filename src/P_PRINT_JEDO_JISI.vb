' Fills a printable sheet from two stored-procedure results and prints it. On load, the layout
' file named after xREPORT_NAME is opened from the application folder into vS1, and the
' caret-separated launch parameter is split into Param_Arr. DATA_SEARCH01 then writes the header
' values and hands off to DATA_SEARCH02 for the detail lines and the image. Both searches share
' the DS01 data set, the progress controls and the form-level counters, so DATA_SEARCH02 must run
' after DATA_SEARCH01 is done with DS01. When either search finds no rows or raises an error, the
' whole application exits. Printing happens only through the fifth toolbar button, which first
' builds PrintInfo from stored report settings.
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports System.Drawing.Printing


''' <summary>
''' Form state is shared across the load, search and print paths, and Parameter must fill Param_Arr
''' before any search runs.
''' </summary>
Public Class P_PRINT_JEDO_JISI
    ''' <summary>
    ''' Row count of the latest result plus one; above 10000 it switches on the extra progress
    ''' display.
    ''' </summary>
    Dim Dsu01 As Integer

    ''' <summary>
    ''' Created once and reused, so each print reapplies its settings to the same object before
    ''' attaching it to the active sheet.
    ''' </summary>
    Dim pi As New PrintInfo                 'Print 설정

    Dim xREPORT_NAME As String = ""
    ''' <summary>
    ''' Start position for the template range copies; it stays 0 in this class, and both searches
    ''' compare their loop counters against it.
    ''' </summary>
    Dim pROW As Object = 0
    Dim rHEIGHT As Object = 38      '행높이
    Dim rHEIGHT2 As Object = 28     '행높이 SUM2
    Dim GAP_NOMALETC(10) As Double
    Dim DROWS(10) As Integer

    Dim H_FLAG(9) As Integer
    ''' <summary>
    ''' Filled by Parameter in launch order: indices 0 to 2 feed the first procedure, and index 1
    ''' alone feeds the second.
    ''' </summary>
    Dim Param_Arr As New List(Of String)

    Dim STR_REMK As String = ""
    Dim xBARCODE As String = ""
    '대표공정 관련----------------------------------------
    Dim RGCD_VALUE(13) As Integer
    Dim codRGCD() As String = {""}
    '----------------------------------------------------
    ' 전산외주 프린터 설정 NETWORK PATH (TEST는 별도 설정 해야함!!!!!!)
    Private ReadOnly NET_IMAGE_PATH As String = M_L_VAR.cNET_IMAGE_PATH

    ''' <summary>
    ''' FORM_INIT must run before DATA_INIT because the search reads Param_Arr, which FORM_INIT
    ''' fills at its end.
    ''' </summary>
    Private Sub P_PRINT_JEDO_JISI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        xREPORT_NAME = "F_PRINT_JEDO_JISI"
        Me.Text = Me.Text & " [" & Me.Name & "]"
        FORM_INIT()
        DATA_INIT()
    End Sub

    Private Sub FORM_INIT()
        Dim xRPT_FILE As String
        M_L_CTRL.TLS_SET(tlsMain, {True, True, True, True, True}, {False, False, False, False, True}, Nothing)
        Me.grpCondHide({vS1})
        Me.grpCond.Visible = False

        xRPT_FILE = ""

        ' If this check fails, the method returns before Parameter runs, Param_Arr stays empty,
        ' and the first search then raises an index error and exits the application.
        If Not System.IO.Directory.Exists(System.Windows.Forms.Application.StartupPath & "\") Then
            Exit Sub
        End If

        xRPT_FILE = System.Windows.Forms.Application.StartupPath & "\" & xREPORT_NAME
        If xRPT_FILE = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Exit Sub
        End If

        xRPT_FILE = xRPT_FILE & ".xml"
        ' A failed open only shows the message, so loading continues with whatever layout vS1
        ' already has.
        OpenSpreadFile(xRPT_FILE)
        ' Fixes the sheet at 35 rows after loading, replacing the row count stored in the layout
        ' file.
        vS1.ActiveSheet.RowCount = 35

        ' RPARAMETER must split on "^" into at least three parts for DATA_SEARCH01.
        Parameter(M_L_VAR.Pub.RPARAMETER)
    End Sub

    Private Sub DATA_INIT()

        ' HEADER_SETTING runs here only on success; on an empty result the search has already
        ' called it.
        If DATA_SEARCH01() = True Then
            HEADER_SETTING()
        End If

    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim r_value As Boolean

        r_value = DATA_SEARCH01()
        If r_value = True Then
            HEADER_SETTING()
        End If
    End Sub

    Private Sub vS1_CellClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs)
        Dim xROW As Integer
        Dim xCOL As Integer

        xROW = e.Row
        xCOL = e.Column

        If sender.Equals(vS1) Then
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
            End If
        End If

    End Sub

    Private Sub vS1_GotFocus(sender As Object, e As EventArgs)
        Dim idx As Integer
        idx = vS1.ActiveSheet.ActiveRow.Index

        M_L_CTRL.TLS_SET(tlsMain, Nothing, {False, False, True, False, True}, Nothing)
    End Sub

    Private Sub vS1_LostFocus(sender As Object, e As EventArgs)
        M_L_CTRL.TLS_SET(tlsMain, Nothing, {False, False, False, False, True}, Nothing)
    End Sub

    ''' <summary>
    ''' Clears the input controls in pnlTop and grpCond whenever the active sheet changes.
    ''' </summary>
    Private Sub vS1_ActiveSheetChanged(sender As Object, e As EventArgs) Handles vS1.ActiveSheetChanged
        M_L_CTRL.CTR_CLEAR(pnlTop)
        M_L_CTRL.CTR_CLEAR(grpCond)
    End Sub


    Private Function DATA_SEARCH01() As Boolean
        Dim DR01 As DataRow
        Dim DR02 As DataRow

        Dim ROWSU02 As Long
        Dim cnPos As Integer
        Dim cnPos1 As Integer
        Dim xLINE As Integer

        Dim tbx01 As TextCellType
        Dim img As ImageCellType

        Dim CURRSEQ As String
        Dim CURRSEQ1, CURRSEQ2 As String

        Dim BRCD As String

        Dim XPRAH3 As String
        Dim STOT(), XSTOT(), BSTOT() As Double

        Try
            tbx01 = New TextCellType
            tbx01.ShrinkToFit = True
            img = New ImageCellType
            img.Style = FarPoint.Win.RenderStyle.Stretch     '이미지 확장

            DR01 = Nothing
            DR02 = Nothing

            cnPos1 = 0
            cnPos = 0
            xLINE = 0

            ReDim STOT(16)
            ReDim XSTOT(16)

            ReDim BSTOT(16)

            CURRSEQ1 = ""
            CURRSEQ2 = ""
            CURRSEQ = ""
            BRCD = "0"
            XPRAH3 = ""
            STR_REMK = ""

            ' The grid stays disabled while the procedure runs and is re-enabled just before
            ' filling.
            vS1.Enabled = False
            Me.ProgressBar1.Visible = True
            Me.PanelP11.Visible = True
            ROWSU02 = 0


            ' The first three launch parameters are passed in order; if Param_Arr has fewer than
            ' three entries, an exception is raised and caught below.
            DS01 = M_G_DB.PrcDS("USP_CR_PRT_JD_1", cn, {Param_Arr(0), Param_Arr(1), Param_Arr(2)})

            ' Application.Exit only requests shutdown, so Exit Function is still needed to stop
            ' here; the function then returns False.
            If DS01.Tables(0).Rows.Count = 0 Then
                H_FLAG(0) = 1
                Me.ProgressBar1.Visible = False
                Me.PanelP11.Visible = False
                M_SPREAD.SPR_END(vS1)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", 0, Nothing, Nothing, Nothing, "", "", "")
                HEADER_SETTING()
                System.Windows.Forms.Application.Exit()
                Exit Function
            Else
                H_FLAG(0) = 1
            End If
            ' One more than the row count, e.g. 12000 rows gives 12001, which passes the 10000
            ' threshold and sets up prg.
            Dsu01 = DS01.Tables(0).Rows.Count + 1

            vS1.Enabled = True
            vS1.Visible = False
            vS1.SuspendLayout()

            If Dsu01 > 10000 Then
                M_L_CTRL.PRG_SET(prg, Me, Dsu01)
            End If

            ' The maximum is the count plus one, so a value of cnPos1 + 1 stays in range.
            Me.ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1

            cnPos1 = pROW


            ' Every record writes to the same fixed cells, so when several rows come back, the
            ' last row's values remain.
            For Each DR01 In DS01.Tables(0).Rows
                M_L_CTRL.PRG_VALUE(prg, cnPos1 + 1)
                If Me.ProgressBar1.Maximum > cnPos1 Then
                    ProgressBar1.Value = cnPos1 + 1
                End If

                ' Copies the template range down and clears one blank line; it runs only when
                ' cnPos1 is past pROW.
                If cnPos1 > pROW Then
                    xLINE = xLINE + 1
                    vS1.ActiveSheet.CopyRange(pROW, 0, cnPos1, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.CopyRange(xLINE, 0, xLINE + (cnPos1 - pROW), 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.ClearRange(cnPos1 + 5, 0, 1, vS1.ActiveSheet.ColumnCount, True)           '공란한줄 지우기
                End If


                ' K5711_SAMPNO is sliced by position, taking characters 1–4, 5–6 and 7–8 and
                ' joining them with slashes. For example, "12345678" shows as 1234/56/78, and
                ' characters after the eighth are dropped.
                M_SPREAD.setData(vS1, 0, 2, "영업접수일 :" & Mid(DR01("K5711_SAMPNO"), 1, 4) & "/" & Mid(DR01("K5711_SAMPNO"), 5, 2) & "/" & Mid(DR01("K5711_SAMPNO"), 7, 2), "", False)
                M_SPREAD.setData(vS1, 2, 5, DR01("GNAME"), "", False)
                M_SPREAD.setData(vS1, 2, 6, DR01("GNAME2"), "", False)
                M_SPREAD.setData(vS1, 2, 7, DR01("K5711_BUYER"), "", False)
                M_SPREAD.setData(vS1, 2, 8, DR01("K5711_SCRNO"), "", False)
                M_SPREAD.setData(vS1, 2, 9, DR01("K5711_WDSNO"), "", False)
                M_SPREAD.setData(vS1, 2, 10, DR01("NEGU_KNAME"), "", False)
                M_SPREAD.setData(vS1, 2, 11, DR01("K5711_CWAY"), "", False)

                M_SPREAD.setData(vS1, 5, 10, DR01("K5711_POG"), "", False)
                M_SPREAD.setData(vS1, 5, 11, DR01("K5711_MESU"), "", False)

                M_SPREAD.setData(vS1, 7, 5, DR01("FNAME"), "", False)
                M_SPREAD.setData(vS1, 7, 6, DR01("K5711_G_SALE"), "", False)
                ' The two finish dates use the same slicing joined with dots, while
                ' SAMPLE_FINISHDATE is written unformatted.
                M_SPREAD.setData(vS1, 7, 7, Mid(DR01("JEDO_FINISHDATE"), 1, 4) & "." & Mid(DR01("JEDO_FINISHDATE"), 5, 2) & "." & Mid(DR01("JEDO_FINISHDATE"), 7, 2), "", False)
                M_SPREAD.setData(vS1, 7, 8, Mid(DR01("JEPAN_FINISHDATE"), 1, 4) & "." & Mid(DR01("JEPAN_FINISHDATE"), 5, 2) & "." & Mid(DR01("JEPAN_FINISHDATE"), 7, 2), "", False)
                M_SPREAD.setData(vS1, 7, 9, DR01("SAMPLE_FINISHDATE"), "", False)
                ' The run of spaces places the cut count in the same merged cell as the yards.
                M_SPREAD.setData(vS1, 7, 10, DR01("k5711_SP_YD") & "  YDS" & "                        " & DR01("k5711_SP_CUT") & "   CUT", "", False)
                M_SPREAD.setData(vS1, 7, 11, DR01("K5711_REPEAT"), "", False)

                M_SPREAD.setData(vS1, 10, 6, DR01("K5711_ORIGINAL_SIZE"), "", False)
                M_SPREAD.setData(vS1, 10, 7, DR01("JEDO_SNAME"), "", False)
                M_SPREAD.setData(vS1, 10, 8, DR01("DESIGN_KIND"), "", False)
                M_SPREAD.setData(vS1, 10, 9, DR01("GRM"), "", False)
                M_SPREAD.setData(vS1, 10, 11, DR01("K5711_GROUND"), "", False)

                ' Remarks go two line breaks below the fixed label, in the same cell.
                M_SPREAD.setData(vS1, 6, 27, " * 특이사항" + vbNewLine + vbNewLine + DR01("K5711_REMK"), "", False)
                M_SPREAD.setData(vS1, 3, 33, DR01("GJNAME"), "", False)
            Next
            ' Detail lines and the image come from DATA_SEARCH02. Its return value is ignored
            ' because its own failure paths exit the application.
            DATA_SEARCH02()

            ' This outer resume ends the layout suspension, including the nested one opened inside
            ' DATA_SEARCH02.
            vS1.ResumeLayout(True)
            vS1.Enabled = True
            vS1.Visible = True
            M_SPREAD.SPR_END(vS1)
            DATA_SEARCH01 = True

        Catch ex As Exception
            ' Any error is reported through MsgLogBox and ends the application; the function
            ' returns its default False.
            MsgLogBox(ex)
            System.Windows.Forms.Application.Exit()
        End Try

    End Function

    ''' <summary>
    ''' Second pass that writes one detail line per record and places the image; it replaces
    ''' DATA_SEARCH01's result in DS01.
    ''' </summary>
    Private Function DATA_SEARCH02() As Boolean
        Dim DR01 As DataRow
        Dim DR02 As DataRow

        Dim ROWSU02 As Long
        Dim cnPos As Integer
        Dim cnPos1 As Integer
        Dim cnPos2 As Integer

        Dim tbx01 As TextCellType
        Dim img As ImageCellType

        Dim CURRSEQ As String
        Dim CURRSEQ1, CURRSEQ2 As String

        Dim BRCD As String

        Dim STOT(), XSTOT(), BSTOT() As Double

        Try
            tbx01 = New TextCellType
            tbx01.ShrinkToFit = True
            img = New ImageCellType
            img.Style = FarPoint.Win.RenderStyle.Stretch     '이미지 확장

            DR01 = Nothing
            DR02 = Nothing

            cnPos = 13
            cnPos1 = 0
            cnPos2 = 0

            ReDim STOT(16)
            ReDim XSTOT(16)

            ReDim BSTOT(16)

            CURRSEQ1 = ""
            CURRSEQ2 = ""
            CURRSEQ = ""
            BRCD = "0"
            STR_REMK = ""

            vS1.Enabled = False
            Me.ProgressBar1.Visible = True
            Me.PanelP11.Visible = True
            ROWSU02 = 0


            ' Only the second launch parameter is sent.
            DS01 = M_G_DB.PrcDS("USP_CR_PRT_JD_2", cn, {Param_Arr(1)}) 'Param_Arr(1) : 의뢰번호

            ' An empty detail result is handled like an empty header result: a message, then
            ' shutdown.
            If DS01.Tables(0).Rows.Count = 0 Then
                H_FLAG(0) = 1
                Me.ProgressBar1.Visible = False
                Me.PanelP11.Visible = False
                M_SPREAD.SPR_END(vS1)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", 0, Nothing, Nothing, Nothing, "", "", "")
                HEADER_SETTING()
                System.Windows.Forms.Application.Exit()
                Exit Function
            Else
                H_FLAG(0) = 1
            End If
            Dsu01 = DS01.Tables(0).Rows.Count + 1

            vS1.Enabled = True
            vS1.Visible = False
            vS1.SuspendLayout()

            If Dsu01 > 10000 Then
                M_L_CTRL.PRG_SET(prg, Me, Dsu01)
            End If

            Me.ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1

            cnPos = pROW
            ' Detail lines start at position 13 and advance by one per record in columns 1, 3 and
            ' 4. For example, three records fill 13, 14 and 15.
            cnPos1 = 13


            For Each DR01 In DS01.Tables(0).Rows
                M_L_CTRL.PRG_VALUE(prg, cnPos + 1)
                If Me.ProgressBar1.Maximum > cnPos Then
                    ProgressBar1.Value = cnPos + 1
                End If

                If cnPos > pROW Then
                    ' Runs only when cnPos is past pROW; it inserts 20 rows before copying the
                    ' template.
                    vS1.ActiveSheet.AddRows(cnPos, 20)
                    vS1.ActiveSheet.CopyRange(pROW, 0, cnPos, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.CopyRange(cnPos2, 0, cnPos2 + (cnPos - pROW), 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.ClearRange(cnPos + 20, 0, 1, vS1.ActiveSheet.ColumnCount, True)           '공란한줄 지우기
                End If


                M_SPREAD.setData(vS1, 1, cnPos1, DR01("K7164_CNAME"), "", False)
                M_SPREAD.setData(vS1, 3, cnPos1, DR01("K7164_AQTY"), "", False)
                M_SPREAD.setData(vS1, 4, cnPos1, DR01("K7164_SAMOKSU"), "", False)
                cnPos1 = cnPos1 + 1
            Next
            cnPos = cnPos + 1

            ' Image placement is skipped when POS is "2".
            If M_L_VAR.Pub.POS <> "2" Then
                ' Cell (12, 6) becomes a stretched image cell so the picture fills it.
                vS1.ActiveSheet.Cells(12, 6).CellType = img


                Dim spdSHEET As FarPoint.Win.Spread.Cell
                spdSHEET = vS1.Sheets(vS1.ActiveSheetIndex).Cells(12, 6)
                spdSHEET.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                spdSHEET.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
                spdSHEET.CellPadding.Bottom = 0
                spdSHEET.CellPadding.Left = 0
                spdSHEET.CellPadding.Right = 0
                spdSHEET.CellPadding.Top = 0
                spdSHEET = Nothing

                '네트워크 경로 사용
                If IO.File.Exists(NET_IMAGE_PATH & Trim(DR01("K7164_SCRNO")) & "\" & Trim(DR01("IMG_NO")) & ".jpg") = True Then
                    ' DR01 still holds the loop's last record, so its screen number and image
                    ' number choose the file. The .jpg file is tried before .jpeg, and if neither
                    ' exists the cell stays empty.
                    Dim PIC As Image = Image.FromFile(IO.Path.Combine(NET_IMAGE_PATH & Trim(DR01("K7164_SCRNO")), Trim(DR01("IMG_NO")) & ".jpg"))
                    ' Image.FromFile keeps the file open for as long as the image object lives.
                    vS1.ActiveSheet.Cells(12, 6).Value = PIC
                ElseIf IO.File.Exists(NET_IMAGE_PATH & Trim(DR01("K7164_SCRNO")) & "\" & Trim(DR01("IMG_NO")) & ".jpeg") = True Then
                    Dim PIC As Image = Image.FromFile(IO.Path.Combine(NET_IMAGE_PATH & Trim(DR01("K7164_SCRNO")), Trim(DR01("IMG_NO")) & ".jpeg"))
                    vS1.ActiveSheet.Cells(12, 6).Value = PIC
                End If
            End If


            vS1.ResumeLayout(True)
            vS1.Enabled = True
            vS1.Visible = True
            M_SPREAD.SPR_END(vS1)
            DATA_SEARCH02 = True

        Catch ex As Exception
            MsgLogBox(ex)
            System.Windows.Forms.Application.Exit()
        End Try

    End Function

    ''' <summary>
    ''' Writes a total line at position J. Columns 0–3, 16 and 18 are copied from J-1, column 4 gets
    ''' the label, and columns 7–15 take STOT(0) to STOT(8). Zero values are blanked except in
    ''' columns 7–9.
    ''' </summary>
    Private Function STOT_DISPLAY01(J As Long, ByRef STOT As Object) As Boolean
        Dim I As Integer

        I = J


        Call M_SPREAD.setData(vS1, 0, I, M_SPREAD.getData(vS1, 0, I - 1), "", False)
        Call M_SPREAD.setData(vS1, 1, I, M_SPREAD.getData(vS1, 1, I - 1), "", False)
        Call M_SPREAD.setData(vS1, 2, I, M_SPREAD.getData(vS1, 2, I - 1), "", False)
        Call M_SPREAD.setData(vS1, 3, I, M_SPREAD.getData(vS1, 3, I - 1), "", False)
        Call M_SPREAD.setData(vS1, 4, I, "합 계", "", False)
        Call M_SPREAD.setData(vS1, 7, I, STOT(0), "", False)
        ' Three decimals with grouping: 1234.5 gives 1,234.500.
        Call M_SPREAD.setData(vS1, 8, I, Format(STOT(1), "#,##0.000"), "", False)

        ' Zero prints as "0" here rather than blank, unlike the later columns; 12.3 prints as
        ' 12.30.
        If STOT(2) <> 0 Then
            Call M_SPREAD.setData(vS1, 9, I, Format(STOT(2), "#,##0.00"), "", False)
        Else
            Call M_SPREAD.setData(vS1, 9, I, Format(STOT(2), "#,##0"), "", False)
        End If
        Call M_SPREAD.setData(vS1, 10, I, IIf(STOT(3) <> 0, (STOT(3)), ""), "", False)
        Call M_SPREAD.setData(vS1, 11, I, IIf(STOT(4) <> 0, Format(STOT(4), "#,##0.000"), ""), "", False)
        If STOT(5) <> 0 Then
            Call M_SPREAD.setData(vS1, 12, I, Format(STOT(5), "#,##0.00"), "", False)
        Else
            Call M_SPREAD.setData(vS1, 12, I, "", "", False)
        End If
        Call M_SPREAD.setData(vS1, 13, I, IIf(STOT(6) <> 0, STOT(6), ""), "", False)
        Call M_SPREAD.setData(vS1, 14, I, IIf(STOT(7) <> 0, Format(STOT(7), "#,##0.000"), ""), "", False)
        If STOT(8) <> 0 Then
            Call M_SPREAD.setData(vS1, 15, I, Format(STOT(8), "#,##0.00"), "", False)
        Else
            Call M_SPREAD.setData(vS1, 15, I, "", "", False)
        End If
        Call M_SPREAD.setData(vS1, 16, I, M_SPREAD.getData(vS1, 16, I - 1), "", False)
        Call M_SPREAD.setData(vS1, 18, I, M_SPREAD.getData(vS1, 18, I - 1), "", False)
    End Function

    ''' <summary>
    ''' Inside this method, the H_FLAG parameter hides the form-level array of the same name, and
    ''' the body only resets a local.
    ''' </summary>
    Private Sub HEADER_SETTING(Optional ByVal xTITLE As String = "", Optional ByVal FLAG As Integer = 0, Optional ByVal H_FLAG() As Integer = Nothing)
        Dim xCHK_TITLE As String

        xCHK_TITLE = ""
    End Sub

    ''' <summary>
    ''' Returns True as written.
    ''' </summary>
    Private Function DATA_CHECK() As Boolean
        Try
            DATA_CHECK = True
        Catch ex As Exception
            MsgLogBox(ex)
            DATA_CHECK = False
        End Try
    End Function

    ''' <summary>
    ''' Appends each caret-separated part to Param_Arr without clearing it first, e.g. "A^B^C" adds
    ''' A, B and C. A second call appends after the first set, so indices 0–2 keep the first values.
    ''' </summary>
    Private Function Parameter(ByVal tmpStr As String) As List(Of String)
        Dim strArr As String() = Split(tmpStr, "^")
        For i As Integer = 0 To UBound(strArr)
            Param_Arr.Add(strArr(i))
        Next

        Return Param_Arr
    End Function

    Public Overrides Sub tlbMain_Click(btn As ToolStripSplitButton)
        Dim idx As Integer

        idx = vS1.ActiveSheet.ActiveRow.Index

        If btn.Equals(tsbMain1) Then
            Try

            Catch ex As Exception : MsgLogBox(ex)
            End Try
        End If

        If btn.Equals(tsbMain2) Then
            Try

            Catch ex As Exception : MsgLogBox(ex)
            End Try

        End If

        If btn.Equals(tsbMain3) Then
            Try

            Catch ex As Exception : MsgLogBox(ex)
            End Try

        End If

        If btn.Equals(tsbMain5) Then
            ' PrintInfo is rebuilt before every print; if the report lookup fails, the sheet
            ' prints with the PrintInfo it already had.
            form_print_setting_VS1()
            vS1.PrintSheet(vS1.ActiveSheetIndex)
        End If
    End Sub

    Public Overrides Sub cmsMenu_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub OpenSpreadFile(ByVal filename As String)
        Dim fn As String = filename

        Try
            Dim bSucceed As Boolean = vS1.Open(fn)
        Catch ex As Exception
            Dim strmsg As String = ex.Message
            MsgBoxEx(strmsg, 0, Nothing, Nothing, Nothing, "", "", "").ToString()
        End Try
    End Sub

    ''' <summary>
    ''' Removes slashes, dashes and spaces, then turns exactly eight remaining characters into year,
    ''' month and day with Korean unit words, e.g. "1234-56-78" becomes "1234년 56월 78일". Any other
    ''' length returns an empty string, and Mask is applied only to a non-empty result.
    ''' </summary>
    Public Function STR2DATE_KOR(ByVal Text As String, Optional ByVal Mask As String = "") As String
        STR2DATE_KOR = ""

        Text = Text.Replace("/", "")
        Text = Text.Replace("-", "")
        Text = Text.Replace(" ", "")

        If Text.Length = 8 Then
            STR2DATE_KOR = Mid(Text, 1, 4) & "년 "
            STR2DATE_KOR = STR2DATE_KOR & Mid(Text, 5, 2) & "월 "
            STR2DATE_KOR = STR2DATE_KOR & Mid(Text, 7, 2) & "일"
        End If

        If STR2DATE_KOR <> "" And Mask <> "" Then
            STR2DATE_KOR = Format(STR2DATE_KOR, Mask)
        End If
    End Function

    Private Sub form_print_setting_VS1()
        Dim xSmartPrintRulesCollection As SmartPrintRulesCollection
        Try
            ' Looks up the settings row by report name into T_REPORT.D_REPORT, which supplies the
            ' orientation, centering and repeat-row values below. If no row matches, nothing is
            ' changed.
            If T_REPORT.SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") = False Then
                Exit Sub
            End If
            xSmartPrintRulesCollection = New SmartPrintRulesCollection()
            ' Smart printing tries scale factors from 1.0 down to 0.1 in steps of 0.01, and the
            ' landscape rule may switch orientation, to fit the sheet.
            xSmartPrintRulesCollection.Add(New ScaleRule(ResetOption.None, 1.0F, 0.1F, 0.01F))
            xSmartPrintRulesCollection.Add(New LandscapeRule(ResetOption.None))

            pi.SmartPrintRules = xSmartPrintRulesCollection

            With pi
                .ZoomFactor = 1.0F                      '출력배율 : ( 100%, 인쇄물 출력시 확대 축소 퍼센트 조절 )
                .FirstPageNumber = 1
                .PrintType = FarPoint.Win.Spread.PrintType.CurrentPage
                .PageOrder = FarPoint.Win.Spread.PrintPageOrder.OverThenDown

                .BestFitCols = False
                .BestFitRows = False
                .PageStart = -1                         '인쇄시작페이지
                .PageEnd = -1                           '인쇄종료페이지
                .Preview = True                         '미리보기사용
                .ShowBorder = False                      '인쇄시 경계선 나타냄(가로)
                .ShowGrid = False                       '격자선 우무
                .ShowColor = True                       '색상표시 유무
                .ShowShadows = True                     '그림자 표시여부
                .ShowColumnHeader = FarPoint.Win.Spread.PrintHeader.Show
                .ShowRowHeader = FarPoint.Win.Spread.PrintHeader.Show
                .ShowColumnFooter = FarPoint.Win.Spread.PrintHeader.Auto
                .ShowColumnFooterEachPage = True
                .ShowTitle = FarPoint.Win.Spread.PrintTitle.Auto
                .ShowSubtitle = FarPoint.Win.Spread.PrintTitle.Auto

                ' Set False here but overwritten with True at the end of the block, so the dialog
                ' is shown.
                .ShowPrintDialog = False
                .UseMax = True

                ''-----------------------------------------------------------------------------------------
                ''인쇄 옵션 세팅
                ''------------------------------------------------------------------------------------------
                ''SmartPrintRules : 기본값 null로 되어 있으나 속성창에서 클릭하여 전페이지 통합 : 
                ''사용시에는 printInfo에서fitToWidth를 true로 해야만 한다. 
                ''사용-------------------------------------------------------------------------------------
                .UseSmartPrint = True                    '문서동적조정사용
                .Opacity = 255                          '투명도
                .PrintNotes = FarPoint.Win.Spread.PrintNotes.None
                .PrintShapes = True
                .RepeatColStart = -1                    '시작너비고정
                .RepeatColEnd = -1                     '끝너비고정
                .RepeatRowStart = 0                    '상위높이고정
                ' With UseSmartPrint, the sheet is fitted into one page across and up to 100 pages
                ' down.
                .SmartPrintPagesTall = 100               '세로로 합칠 페이지수
                .SmartPrintPagesWide = 1               '가로로 합칠 페이지수

                .HeaderHeight = -1                      '상단 페이지 높이
                .FooterHeight = -1                      '하단 페이지 높이
                .PrintToPdf = False                       'PDF출력사용유무
                .PdfWriteMode = FarPoint.Win.Spread.PdfWriteMode.Normal             'PDF파일에 그림 저장여부
                .PdfWriteTo = FarPoint.Win.Spread.PdfWriteTo.Default             'PDF파일의 저장형태
                .Margin.Top = 20                    '상위여백
                .Margin.Bottom = 1                  '하위여백
                .RepeatRowEnd = T_REPORT.D_REPORT.REPEATROWEND                      '하위높이고정
                .Orientation = T_REPORT.D_REPORT.ORIENTATION
                .Centering = T_REPORT.D_REPORT.CENTERING
                ' logo.jpg must exist in the startup folder; otherwise FromFile throws, the catch
                ' logs it, and pi is never attached.
                .Images = {Drawing.Image.FromFile(IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "logo.jpg"))}
                ' /c centres the Korean-formatted DAT value, and /r /g"0" places the first entry
                ' of Images, the logo, at the right.
                .Footer = "/c " & STR2DATE_KOR(M_L_VAR.Pub.DAT) & _
                "   /r /g" & Chr(34) & "0" & Chr(34) & " "
                .Margin.Right = 10
                .Margin.Left = 20

                .ShowPrintDialog = True
            End With
            ' Attaching pi to the active sheet makes these settings apply to the next PrintSheet
            ' call.
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi
        Catch ex As Exception
            MsgLogBox(ex)

        End Try
    End Sub

    ''' <summary>
    ''' The handler is empty, so sheet switches are never cancelled here; ActiveSheetChanged then
    ''' clears the panel and condition group.
    ''' </summary>
    Private Sub vS1_ActiveSheetChanging(sender As Object, e As ActiveSheetChangingEventArgs) Handles vS1.ActiveSheetChanging
    End Sub
End Class
