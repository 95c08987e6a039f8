' Builds a printable sheet from a spreadsheet template and two stored-procedure results, then
' prints it with preview. On load, FORM_INIT sets up the toolbar, opens the XML template beside
' the executable and splits the caller's caret-delimited parameter string into Param_Arr.
' DATA_INIT then runs DATA_SEARCH01, which fills fixed header cells from the first procedure and
' then calls DATA_SEARCH02 to list detail rows from row 13 and place an image. Both searches share
' DS01, Dsu01 and the progress controls, and both end the application when their query returns no
' rows or throws. The print button applies the PrintInfo built by form_print_setting_VS1 to the
' active sheet and prints it.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.IO
Public Class P_PACKING_LIST : Inherits Peace.B_PFP1
    ''' <summary>
    ''' Row count of the latest query plus one, set by each search; a value above 10000 triggers
    ''' PRG_SET.
    ''' </summary>
    Dim Dsu01 As Integer
    ''' <summary>
    ''' One PrintInfo reused by every print; form_print_setting_VS1 overwrites its settings and
    ''' assigns it to the active sheet.
    ''' </summary>
    Dim pi As PrintInfo = New PrintInfo()
    ''' <summary>
    ''' Used twice: as the template file name (with ".xml" added) and as the REPORT_NAME filter for
    ''' the print-settings lookup, so it must be set before FORM_INIT runs.
    ''' </summary>
    Dim xREPORT_NAME As String = ""

    ''' <summary>
    ''' Start row for both searches; each loop begins with xROW equal to this, and the copy blocks
    ''' run only once xROW has moved past it.
    ''' </summary>
    Dim pROW = 0
    Dim rHEIGHT = 38        '품명
    Dim rHEIGHT2 = 28       '시방

    Dim GAP_NOMALETC(10) As Double
    Dim DROWS(10) As Integer
    ''' <summary>
    ''' Only element 0 is ever written, and both searches set it to 1 whether or not rows came back.
    ''' </summary>
    Dim H_FLAG(9) As Integer

    ''' <summary>
    ''' Filled once by Parameter during FORM_INIT; DATA_SEARCH01 reads indexes 0 to 2 and
    ''' DATA_SEARCH02 reads index 1, so the caller's string needs at least three caret-separated
    ''' parts.
    ''' </summary>
    Dim Param_Arr As New List(Of String)
    '**특이사항
    '**바코드
    Dim STR_REMK As String = ""
    Dim xBARCODE As String = ""
    Dim RGCD_VALUE(13) As Integer
    Dim codRGCD() As String = {""}
    ''' <summary>
    ''' The image path is built by plain concatenation (this value, then scrno, "\", img no,
    ''' extension), so the value must already end with a path separator.
    ''' </summary>
    Private ReadOnly NET_IMAGE_PATH As String = M_L_VAR.cNET_IMAGE_PATH
    ''' <summary>
    ''' The report name is assigned first because FORM_INIT builds the template path from it, and
    ''' DATA_INIT depends on the Param_Arr that FORM_INIT fills.
    ''' </summary>
    Private Sub P_PACKING_LIST_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        xREPORT_NAME = "F_PRINT_JEDO_JISI"
        Me.Text = Me.Text & " [" & Me.Name & "]"
        FORM_INIT()
        DATA_INIT()
    End Sub

    Private Sub FORM_INIT()
        ' Arr1 enables all five toolbar slots, while Arr2 passes True only for index 4.
        Dim Arr1(4) As Boolean : Arr1(0) = True : Arr1(1) = True : Arr1(2) = True : Arr1(3) = True : Arr1(4) = True
        Dim Arr2(4) As Boolean : Arr2(0) = False : Arr2(1) = False : Arr2(2) = False : Arr2(3) = False : Arr2(4) = True
        M_L_CTRL.TLS_SET(Me.tlsMain, Arr1, Arr2, Nothing)

        grpCondHide(vS1)
        grpCond.Visible = False

        Dim xPATH As String = ""
        ' Leaving here also skips the template load and the Parameter call below, so Param_Arr
        ' stays empty for the searches.
        If Not Directory.Exists(Application.StartupPath & "\") Then Exit Sub
        xPATH = Application.StartupPath & "\" & xREPORT_NAME
        If xPATH = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Exit Sub
        End If
        ' Example: with the report name above, the template opened is "<startup
        ' path>\F_PRINT_JEDO_JISI.xml".
        xPATH = xPATH & ".xml"
        ' A failed open is only shown as a message, so set-up continues on whatever sheet is
        ' loaded.
        OpenSpreadFile(xPATH)

        '****입력사항 (문서양식에 따라 조정 필요 ******
        vS1.ActiveSheet.RowCount = 35
        ' Splits the caller's string on "^" into Param_Arr, e.g. "A^B^C" gives {"A","B","C"}.
        Parameter(M_L_VAR.Pub.RPARAMETER)
    End Sub

    Private Sub DATA_INIT()
        ' The header step runs only when the search returns True; on any failure the search has
        ' already called Application.Exit.
        If DATA_SEARCH01() = False Then Exit Sub
        HEADER_SETTING()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Param_Arr is not rebuilt here, so the search repeats with the same parameters as at
        ' load.
        If DATA_SEARCH01() = False Then Exit Sub
        HEADER_SETTING()
    End Sub


    Private Sub vS1_CellClick(ByVal sender As Object, ByVal e As CellClickEventArgs)
        Dim ROW As Integer = e.Row
        Dim Col As Integer = e.Column

        If sender.Equals(vS1) Then
            If e.Button = Windows.Forms.MouseButtons.Right Then

            End If
        End If
    End Sub

    Private Sub vS1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim xRow As Integer = vS1.ActiveSheet.ActiveRow.Index
        '----------------
        Dim Arr1(4) As Boolean : Arr1(0) = False : Arr1(1) = False : Arr1(2) = True : Arr1(3) = False : Arr1(4) = True
        ' While the grid has focus, the second argument enables slots 2 and 4; LostFocus below
        ' returns to slot 4 only.
        M_L_CTRL.TLS_SET(Me.tlsMain, Nothing, Arr1, Nothing)
    End Sub

    Private Sub vS1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Arr2(4) As Boolean : Arr2(0) = False : Arr2(1) = False : Arr2(2) = False : Arr2(3) = False : Arr2(4) = True
        M_L_CTRL.TLS_SET(Me.tlsMain, Nothing, Arr2, Nothing)
    End Sub

    Private Sub vS1_ActiveSheetChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles vS1.ActiveSheetChanged
        ' Clears both the top panel and the condition group whenever another sheet becomes active.
        M_L_CTRL.CTR_CLEAR(pnlTop)
        M_L_CTRL.CTR_CLEAR(grpCond)
    End Sub


    ''' <summary>
    ''' Runs USP_CR_PRT_JD_1 with the first three parameters and writes each returned row into fixed
    ''' cells of the template, using setData(grid, column, row). Every row targets the same cells,
    ''' so with several rows the last one's values remain. Returns True only after DATA_SEARCH02 has
    ''' also run.
    ''' </summary>
    Private Function DATA_SEARCH01() As Boolean
        Dim Data_Row1 As DataRow = Nothing
        Dim Data_Row2 As DataRow = Nothing
        Dim xROW As Integer = 0

        Dim pTROW As Integer = 0
        Dim pIROW As Integer = 0

        Dim xTEMP_NO As String
        Dim xBUN_NO As String

        Dim Re_Text As TextCellType
        Dim ImageType As ImageCellType

        Try
            Re_Text = New TextCellType
            Re_Text.ShrinkToFit = True '내용이 셀에 차면 자동으로 글자 크기 줄임
            ImageType = New ImageCellType
            ImageType.Style = FarPoint.Win.RenderStyle.Stretch '불러오는 그림을 셀 크기에 맞춤
            '-------------------------------------------------------------

            Dim DEPART As String = ""
            Dim DEPART2 As String = ""
            Dim DEPART3 As String = ""

            Dim STOT(16) As Double
            Dim STOT2(16) As Double
            Dim STOT3(16) As Double

            xTEMP_NO = "0"
            xBUN_NO = ""
            STR_REMK = ""

            vS1.Enabled = False
            ProgressBar1.Visible = True
            PanelP11.Visible = True
            Dim INT_CNT As Long = 0

            ' DS01 is shared; DATA_SEARCH02 later replaces it with its own result.
            DS01 = M_G_DB.PrcDS("USP_CR_PRT_JD_1", cn, Param_Arr(0), Param_Arr(1), Param_Arr(2))

            ' No rows: hides the progress UI, shows the message, runs HEADER_SETTING and ends the
            ' application; the function falls out returning False.
            If DS01.Tables(0).Rows.Count = 0 Then
                H_FLAG(0) = 1
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                M_SPREAD.SPR_END(vS1)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", 0, Nothing, Nothing, Nothing, "", "", "")
                Call HEADER_SETTING()

                Application.Exit()
                Exit Function
            Else
                H_FLAG(0) = 1
            End If

            ' Example: 10,000 rows give Dsu01 = 10,001, which crosses the threshold below and
            ' calls PRG_SET.
            Dsu01 = DS01.Tables(0).Rows.Count + 1
            vS1.Enabled = True
            vS1.Visible = False
            vS1.SuspendLayout()
            '----------------------------------
            If Dsu01 > 10000 Then Call M_L_Ctrl.PRG_SET(prg, Me, Dsu01)
            '-----------------------------------------------------------
            Me.ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1
            xROW = pROW
            For Each Data_Row1 In DS01.Tables(0).Rows

                Call PRG_VALUE(prg, xROW + 1)

                ' Maximum is the row count plus one, and this guard keeps Value from exceeding it.
                If Me.ProgressBar1.Maximum > xROW Then Me.ProgressBar1.Value = xROW + 1

                If xROW > pROW Then
                    pIROW = pIROW + 1
                    ' Copies the template row at pROW to xROW, then pIROW's block, and clears the
                    ' row five below xROW; this happens only when xROW is past pROW.
                    Me.vS1.ActiveSheet.CopyRange(pROW, 0, xROW, 0, 1, Me.vS1.ActiveSheet.ColumnCount, False)
                    Me.vS1.ActiveSheet.CopyRange(pIROW, 0, pIROW + (xROW - pROW), 0, 1, Me.vS1.ActiveSheet.ColumnCount, False)
                    Me.vS1.ActiveSheet.ClearRange(xROW + 5, 0, 1, Me.vS1.ActiveSheet.ColumnCount, True)
                End If

                ' The first eight characters of K5711_SAMPNO are read as year, month and day, e.g.
                ' "12345678..." becomes "영업접수일 :1234/56/78".
                M_SPREAD.setData(vS1, 0, 2, "영업접수일 :" & Mid(CStr(Data_Row1.Item("K5711_SAMPNO")), 1, 4) & "/" & Mid(CStr(Data_Row1.Item("K5711_SAMPNO")), 5, 2) & "/" & Mid(CStr(Data_Row1.Item("K5711_SAMPNO")), 7, 2), "", False)
                M_SPREAD.setData(vS1, 2, 5, Data_Row1.Item("GNAME"), "", False)                                                      '품종
                M_SPREAD.setData(vS1, 2, 6, Data_Row1.Item("GNAME2"), "", False)                                                     '품목
                M_SPREAD.setData(vS1, 2, 7, Data_Row1.Item("K5711_BUYER"), "", False)                                                '청소병 
                M_SPREAD.setData(vS1, 2, 8, Data_Row1.Item("K5711_SCRNO"), "", False)                                                '품번
                M_SPREAD.setData(vS1, 2, 9, Data_Row1.Item("K5711_WDSNO"), "", False)                                                '청소번번호
                M_SPREAD.setData(vS1, 2, 10, Data_Row1.Item("NEGU_KNAME"), "", False)                                                '네구
                M_SPREAD.setData(vS1, 2, 11, Data_Row1.Item("K5711_CWAY"), "", False)                                                'CWAY

                M_SPREAD.setData(vS1, 5, 10, Data_Row1.Item("K5711_POG"), "", False)                                                 '포구
                M_SPREAD.setData(vS1, 5, 11, Data_Row1.Item("K5711_MESU"), "", False)

                M_SPREAD.setData(vS1, 7, 5, Data_Row1.Item("FNAME"), "", False)                                                      '소재 
                M_SPREAD.setData(vS1, 7, 6, Data_Row1.Item("K5711_G_SALE"), "", False)
                ' Same slicing as above but joined with dots, e.g. "12345678" gives "1234.56.78";
                ' the next line does the same for JEPAN_FINISHDATE.
                M_SPREAD.setData(vS1, 7, 7, Mid(Data_Row1.Item("JEDO_FINISHDATE"), 1, 4) & "." & Mid(Data_Row1.Item("JEDO_FINISHDATE"), 5, 2) & "." & Mid(Data_Row1.Item("JEDO_FINISHDATE"), 7, 2), "", False)                            '원단출고요청일
                M_SPREAD.setData(vS1, 7, 8, Mid(Data_Row1.Item("JEPAN_FINISHDATE"), 1, 4) & "." & Mid(Data_Row1.Item("JEPAN_FINISHDATE"), 5, 2) & "." & Mid(Data_Row1.Item("JEPAN_FINISHDATE"), 7, 2), "", False)
                M_SPREAD.setData(vS1, 7, 9, Data_Row1.Item("SAMPLE_FINISHDATE"), "", False)                                          '샘플요청일자
                ' Yards and cut count go in one cell, separated by a fixed run of spaces, as
                ' "<yards>  YDS ... <cuts>   CUT".
                M_SPREAD.setData(vS1, 7, 10, Data_Row1.Item("k5711_SP_YD") & "  YDS" & "                        " & Data_Row1.Item("k5711_SP_CUT") & "   CUT", "", False)                                               'SAMPLE CUT
                M_SPREAD.setData(vS1, 7, 11, Data_Row1.Item("K5711_REPEAT"), "", False)                                              '리피트

                M_SPREAD.setData(vS1, 10, 6, Data_Row1.Item("K5711_ORIGINAL_SIZE"), "", False)                                       '사이즈
                M_SPREAD.setData(vS1, 10, 7, Data_Row1.Item("JEDO_SNAME"), "", False)                                                '제직사
                M_SPREAD.setData(vS1, 10, 8, Data_Row1.Item("DESIGN_KIND"), "", False)                                               '디자인 종류 
                M_SPREAD.setData(vS1, 10, 9, Data_Row1.Item("GRM"), "", False)
                M_SPREAD.setData(vS1, 10, 11, Data_Row1.Item("K5711_GROUND"), "", False)                                             '지질 및 색

                ' The remark is placed under a fixed heading and two blank lines in a single cell.
                M_SPREAD.setData(vS1, 6, 27, (" * 특이사항" & vbCrLf & vbCrLf & "") + Data_Row1.Item("K5711_REMK"), "", False)

                M_SPREAD.setData(vS1, 3, 33, Data_Row1.Item("GJNAME"), "", False)


            Next Data_Row1

            ' The detail rows and the image are filled here, inside the same Try; the return value
            ' is not checked.
            Call DATA_SEARCH02()

            '-----------------------------------------------
            vS1.ResumeLayout(True)
            vS1.Enabled = True
            vS1.Visible = True

            ' The grid is enabled and shown again before SPR_END finishes it.
            SPR_END(vS1)
            Return True

        Catch ex As Exception
            ' Any error is logged and the application ends, so callers never continue after a
            ' failed search.
            Call M_CTR.MsgLogBox(ex)
            Application.Exit()
        End Try
    End Function
    ''' <summary>
    ''' Runs USP_CR_PRT_JD_2 with the second parameter and lists one record per row from row 13
    ''' (colour in column 1, quantity in column 3, the K7164_SAMOKSU value in column 4). It then
    ''' places an image chosen from the last record. Like DATA_SEARCH01, it ends the application on
    ''' an empty result or an exception.
    ''' </summary>
    Private Function DATA_SEARCH02() As Boolean
        Dim Data_Row1 As DataRow = Nothing
        Dim Data_Row2 As DataRow = Nothing
        Dim xROW As Integer

        Dim pTROW As Integer
        Dim pIROW As Integer

        Dim xTEMP_NO As String

        Dim Re_Text As TextCellType
        Dim ImageType As ImageCellType


        Try
            Re_Text = New TextCellType
            Re_Text.ShrinkToFit = True '내용이 셀에 차면 자동으로 글자 크기 줄임
            ImageType = New ImageCellType
            ImageType.Style = FarPoint.Win.RenderStyle.Stretch '불러오는 그림을 셀 크기에 맞춤
            '-------------------------------------------------------------

            Dim DEPART As String = ""
            Dim DEPART2 As String = ""
            Dim DEPART3 As String = ""

            Dim STOT(16) As Double
            Dim STOT2(16) As Double
            Dim STOT3(16) As Double

            xROW = 13
            pTROW = 0
            pIROW = 0

            xTEMP_NO = "0"
            STR_REMK = ""

            vS1.Enabled = False
            ProgressBar1.Visible = True
            PanelP11.Visible = True
            Dim INT_CNT As Long = 0

            ' Overwrites the DS01 used by DATA_SEARCH01, whose data has already been written to
            ' the grid.
            DS01 = M_G_DB.PrcDS("USP_CR_PRT_JD_2", cn, Param_Arr(1))

            If DS01.Tables(0).Rows.Count = 0 Then
                H_FLAG(0) = 1
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                M_SPREAD.SPR_END(vS1)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", 0, Nothing, Nothing, Nothing, "", "", "")
                Call HEADER_SETTING()

                Application.Exit()
                Exit Function
            Else
                H_FLAG(0) = 1
            End If

            Dsu01 = DS01.Tables(0).Rows.Count + 1
            vS1.Enabled = True
            vS1.Visible = False
            vS1.SuspendLayout()
            '----------------------------------
            If Dsu01 > 10000 Then Call M_L_Ctrl.PRG_SET(prg, Me, Dsu01)
            '-----------------------------------------------------------
            Me.ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1
            ' This replaces the 13 assigned above; the detail rows are positioned by pTROW, not
            ' xROW.
            xROW = pROW

            ' First detail row; each record moves down one, e.g. three records fill rows 13, 14
            ' and 15.
            pTROW = 13
            For Each Data_Row1 In DS01.Tables(0).Rows

                Call PRG_VALUE(prg, xROW + 1)
                If Me.ProgressBar1.Maximum > xROW Then Me.ProgressBar1.Value = xROW + 1


                If xROW > pROW Then
                    ' Inserts 20 rows at xROW before copying the template row, and clears the row
                    ' 20 below; this happens only when xROW is past pROW.
                    Me.vS1.ActiveSheet.AddRows(xROW, 20)
                    Me.vS1.ActiveSheet.CopyRange(pROW, 0, xROW, 0, 1, Me.vS1.ActiveSheet.ColumnCount, False)
                    Me.vS1.ActiveSheet.CopyRange(pIROW, 0, pIROW + (xROW - pROW), 0, 1, Me.vS1.ActiveSheet.ColumnCount, False)
                    Me.vS1.ActiveSheet.ClearRange(xROW + 20, 0, 1, Me.vS1.ActiveSheet.ColumnCount, True)
                End If

                '----------------------------------------------------------

                M_SPREAD.setData(vS1, 1, pTROW, Data_Row1.Item("K7164_CNAME"), "", False)            '색상
                M_SPREAD.setData(vS1, 3, pTROW, Data_Row1.Item("K7164_AQTY"), "", False)             '수량
                M_SPREAD.setData(vS1, 4, pTROW, Data_Row1.Item("K7164_SAMOKSU"), "", False)          '사모

                pTROW = pTROW + 1
            Next Data_Row1
            xROW = xROW + 1
            ' The image step is skipped when Pub.POS is "2".
            If Pub.POS <> "2" Then
                ' Cell (12, 6) becomes an image cell that stretches the picture to its size.
                vS1.ActiveSheet.Cells(12, 6).CellType = ImageType
                With vS1.Sheets(vS1.ActiveSheetIndex).Cells(12, 6)
                    '*포인터커서위치 기준: 앞으로 수정을 할 때
                    '앞으로 수정될 옵션이 셀의 특성을 가리킬 때 사용
                    .HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                    ' *수직방향 정렬*
                    .VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
                    '셀 패딩(아래위줄 간격)을 0으로 
                    .CellPadding.Bottom = 0
                    .CellPadding.Left = 0
                    .CellPadding.Right = 0
                    .CellPadding.Top = 0
                End With
                ' The .jpg file is used when it exists, otherwise the .jpeg file.
                ' Image.FromFile keeps each file open for as long as the image lives.
                If System.IO.File.Exists(NET_IMAGE_PATH & Trim(Data_Row1.Item("K7164_SCRNO")) & "\" & Trim(Data_Row1.Item("IMG_NO")) & ".jpg") = True Then
                    Dim CHMOK_IMG As Image = Image.FromFile(IO.Path.Combine(NET_IMAGE_PATH & Trim(Data_Row1.Item("K7164_SCRNO")), Trim(Data_Row1.Item("IMG_NO")) & ".jpg"))
                    vS1.ActiveSheet.Cells(12, 6).Value = CHMOK_IMG
                ElseIf System.IO.File.Exists(NET_IMAGE_PATH & Trim(Data_Row1.Item("K7164_SCRNO")) & "\" & Trim(Data_Row1.Item("IMG_NO")) & ".jpeg") = True Then
                    Dim CHMOK_IMG As Image = Image.FromFile(IO.Path.Combine(NET_IMAGE_PATH & Trim(Data_Row1.Item("K7164_SCRNO")), Trim(Data_Row1.Item("IMG_NO")) & ".jpeg"))
                    vS1.ActiveSheet.Cells(12, 6).Value = CHMOK_IMG
                End If
            End If
            vS1.ResumeLayout(True)
            vS1.Enabled = True
            vS1.Visible = True
            SPR_END(vS1)
            Return True

        Catch ex As Exception
            Call M_CTR.MsgLogBox(ex)
            Application.Exit()
        End Try
    End Function

    ''' <summary>
    ''' Writes a totals row at row j. Columns 0 to 3, 16 and 18 are copied from the row above,
    ''' column 4 gets "합 계", and STOT(0) to STOT(8) go in columns 7 to 15. STOT(1) always shows
    ''' three decimals, e.g. 1234.5 becomes "1,234.500". STOT(2) shows two decimals, or "0" when
    ''' zero. The remaining totals are left blank when zero. No value is returned, so the result is
    ''' False.
    ''' </summary>
    Private Function STOT_DISPLAY01(ByVal j As Long, ByRef STOT As Double()) As Boolean
        Dim i As Integer = CInt(j)
        M_SPREAD.setData(vS1, 0, i, M_SPREAD.getData(vS1, 0, i - 1), "", False)
        M_SPREAD.setData(vS1, 1, i, M_SPREAD.getData(vS1, 1, i - 1), "", False)
        M_SPREAD.setData(vS1, 2, i, M_SPREAD.getData(vS1, 2, i - 1), "", False)
        M_SPREAD.setData(vS1, 3, i, M_SPREAD.getData(vS1, 3, i - 1), "", False)
        M_SPREAD.setData(vS1, 4, i, "합 계", "", False)
        M_SPREAD.setData(vS1, 7, i, STOT(0), "", False)
        M_SPREAD.setData(vS1, 8, i, Format(STOT(1), "#,##0.000"), "", False)
        If STOT(2) <> 0 Then
            M_SPREAD.setData(vS1, 9, i, Format(STOT(2), "#,##0.00"), "", False)
        Else
            M_SPREAD.setData(vS1, 9, i, Format(STOT(2), "#,##0"), "", False)
        End If
        M_SPREAD.setData(vS1, 10, i, IIf(STOT(3) <> 0, STOT(3), ""), "", False)
        M_SPREAD.setData(vS1, 11, i, IIf(STOT(4) <> 0, Format(STOT(4), "#,##0.000"), ""), "", False)
        If STOT(5) <> 0 Then
            M_SPREAD.setData(vS1, 12, i, Format(STOT(5), "#,##0.00"), "", False)
        Else
            M_SPREAD.setData(vS1, 12, i, "", "", False)
        End If
        M_SPREAD.setData(vS1, 13, i, IIf(STOT(6) <> 0, STOT(6), ""), "", False)
        M_SPREAD.setData(vS1, 14, i, IIf(STOT(7) <> 0, Format(STOT(7), "#,##0.000"), ""), "", False)
        If STOT(8) <> 0 Then
            M_SPREAD.setData(vS1, 15, i, Format(STOT(8), "#,##0.00"), "", False)
        Else
            M_SPREAD.setData(vS1, 15, i, "", "", False)
        End If
        M_SPREAD.setData(vS1, 16, i, M_SPREAD.getData(vS1, 16, i - 1), "", False)
        M_SPREAD.setData(vS1, 18, i, M_SPREAD.getData(vS1, 18, i - 1), "", False)
    End Function

    ''' <summary>
    ''' The H_FLAG parameter hides the class field of the same name inside this method.
    ''' </summary>
    Private Sub HEADER_SETTING(Optional ByVal xTITLE As String = "", Optional ByVal FLAG As Integer = 0, Optional ByVal H_FLAG() As Integer = Nothing)  '**List Header 정리
        Dim xTITLE2 As String = ""

    End Sub

    Private Function DATA_CHECK() As Boolean

        Try

            Return True

        Catch ex As Exception

            Call M_CTR.MsgLogBox(ex)

            DATA_CHECK = False
        End Try

    End Function

    ''' <summary>
    ''' Splits on "^" and appends each piece to Param_Arr without clearing it first, so a second
    ''' call would leave the first call's values at indexes 0 to 2. Adjacent carets give empty
    ''' items, e.g. "A^^C" gives {"A","","C"}. Returns the shared list itself.
    ''' </summary>
    Private Function Parameter(ByVal tmpStr As String) As List(Of String)
        '<문자열을 나누고자 할 때>-------------------------------
        '임의의 문자열을 특정부호(ex; ,/-/@) 부터 잘라 배열로 리턴
        Dim sTmp() As String
        sTmp = Split(tmpStr, "^")
        For i As Integer = 0 To UBound(sTmp)
            Param_Arr.Add(sTmp(i))
        Next
        Return Param_Arr

    End Function

    ''' <summary>
    ''' The branches for buttons 1 to 3 contain only empty Try blocks; the tsbMain5 branch is the
    ''' only one with statements.
    ''' </summary>
    Public Overrides Sub tlbMain_Click(ByVal btn As System.Windows.Forms.ToolStripSplitButton)
        Dim r As Integer = vS1.ActiveSheet.ActiveRow.Index

        '----------------
        If btn.Equals(tsbMain1) Then
            '<신규 레코드>---------------------------------------
            Try

            Catch ex As Exception

                Call M_CTR.MsgLogBox(ex)

            End Try
        End If

        '--------------------------------------------------

        If btn.Equals(tsbMain2) Then
            '<삭제 레코드>--------------------------
            Try

            Catch ex As Exception

                Call M_CTR.MsgLogBox(ex)

            End Try

        End If

        If btn.Equals(tsbMain3) Then
            '<저장 레코드>--------------------------
            Try

            Catch ex As Exception

                Call M_CTR.MsgLogBox(ex)

            End Try
        End If

        If btn.Equals(tsbMain5) Then
            '<인쇄>--------------------------
            form_print_setting_VS1()
            ' Runs even when form_print_setting_VS1 returned early, in which case the sheet prints
            ' with the PrintInfo it already had.
            vS1.PrintSheet(vS1.ActiveSheetIndex)
        End If
    End Sub
    Public Overrides Sub cmsMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' The Boolean from Open is kept but never checked; exceptions are shown to the user and not
    ''' rethrown.
    ''' </summary>
    Private Sub OpenSpreadFile(ByVal filename As String)
        Dim sOpenPath As String
        sOpenPath = filename
        Try
            Dim v As Boolean
            v = vS1.Open(sOpenPath)
        Catch ex As Exception
            MsgBoxEx(ex.Message, 0, Nothing, Nothing, Nothing, "", "", "").ToString()
        End Try
    End Sub
    ''' <summary>
    ''' Removes "/", "-" and spaces; only an 8-character result is turned into Korean date text,
    ''' e.g. "1234-56-78" becomes "1234년 56월 78일". Any other length returns "". A non-empty Mask is
    ''' applied afterwards with Format.
    ''' </summary>
    Public Function STR2DATE_KOR(ByVal [Text] As String, Optional ByVal Mask As String = "") As String

        Dim tmpstr As String = ""
        [Text] = [Text].Replace("/", "")
        [Text] = [Text].Replace("-", "")
        [Text] = [Text].Replace(" ", "")

        '문자열 체크
        If [Text].Length = 8 Then
            tmpstr = Mid([Text], 1, 4) + "년" + " "
            tmpstr += Mid([Text], 5, 2) + "월" + " "
            tmpstr += Mid([Text], 7, 2) + "일"
        End If

        If tmpstr <> "" And Mask <> "" Then
            tmpstr = Format(tmpstr, Mask)
        End If

        Return tmpstr

    End Function
    ''' <summary>
    ''' Loads this report's settings by name through T_REPORT.SEARCH_REPORT, builds smart-print
    ''' rules and page options in pi, and assigns pi to the active sheet. If the lookup returns
    ''' False, nothing is changed.
    ''' </summary>
    Private Sub form_print_setting_VS1()  '**S1
        Dim smartPrintRulesCollection As SmartPrintRulesCollection
        Try
            ' Must run first: the RepeatRowEnd, Orientation and Centering values read below come
            ' from T_REPORT.D_REPORT, which this lookup fills.
            If T_REPORT.SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") = False Then Exit Sub

            smartPrintRulesCollection = New FarPoint.Win.Spread.SmartPrintRulesCollection()

            ' The scale rule lets smart printing reduce from 100% down to 10% in 1% steps, and the
            ' landscape rule allows turning the page, to fit the sheet.
            smartPrintRulesCollection.Add(New FarPoint.Win.Spread.ScaleRule(ResetOption.None, 1.0!, 0.1!, 0.01!))
            smartPrintRulesCollection.Add(New FarPoint.Win.Spread.LandscapeRule(ResetOption.None))
            pi.SmartPrintRules = smartPrintRulesCollection
            With pi
                .ZoomFactor = 1                                                 '**인쇄할 내용을 확대/축소 비율(1보다 크면 확대, 작으면 축소)
                .FirstPageNumber = 1                                            '**첫째 페이지 번호
                .PrintType = CType(1, FarPoint.Win.Spread.PrintType)            '**인쇄할 페이지 범위
                .PageOrder = FarPoint.Win.Spread.PrintPageOrder.OverThenDown    '**인쇄 방향
                .BestFitCols = False                                            '**열 폭 조절
                .BestFitRows = False                                            '**행 높이 조절
                .PageStart = -1                                                 '**인쇄 영역의 시작 위치
                .PageEnd = -1                                                   '**인쇄 영역의 끝 위치
                .Preview = True                                                 '**미리보기 창 사용여부
                .ShowBorder = False                                             '**시트 테두리 및 시트 그림자 인쇄여부
                .ShowGrid = False                                               '**격자무늬 인쇄여부
                .ShowColor = True                                               '**색상 인쇄여부
                .ShowShadows = True                                             '**셀의 그림자, 테두리(행 머리글 및 열 머리글 포함) 인쇄여부
                .ShowColumnHeader = CType(2, FarPoint.Win.Spread.PrintHeader)   '**열 머리글 인쇄방법
                .ShowRowHeader = CType(2, FarPoint.Win.Spread.PrintHeader)      '**행 머리글 인쇄방법
                .ShowColumnFooter = CType(0, FarPoint.Win.Spread.PrintHeader)   '**열 꼬리글 인쇄방법
                .ShowColumnFooterEachPage = True
                .ShowTitle = CType(0, FarPoint.Win.Spread.PrintTitle)           '**스프레드 쉬트 인쇄 제목 출력방법
                .ShowSubtitle = CType(0, FarPoint.Win.Spread.PrintTitle)
                ' Overridden to True near the end of this block, so the print dialog is shown.
                .ShowPrintDialog = False                                        '**인쇄 여부를 묻는 대화상자 표시여부
                .UseMax = True                                                  '**시트의 행수를 계산하여 인쇄할 마지막 행을 결정할지 여부
                .UseSmartPrint = True                                           '**사용된 셀의 내용을 판단하여 대상 범위를 결정
                .Opacity = 255
                .PrintNotes = PrintNotes.None
                .PrintShapes = True
                .RepeatColStart = -1
                .RepeatColEnd = -1
                .RepeatRowStart = 0
                .SmartPrintPagesTall = 100
                .SmartPrintPagesWide = 1
                .HeaderHeight = -1
                .FooterHeight = -1
                .PrintToPdf = False
                .PdfWriteMode = CType(0, FarPoint.Win.Spread.PdfWriteMode)
                .PdfWriteTo = CType(0, FarPoint.Win.Spread.PdfWriteTo)
                '--------------------------------------------------------------------------------------

                .Margin.Top = 20                 '머리말과 본문내용 간격 -계산서출력시 4정도가 적당-
                .Margin.Bottom = 1               '꼬리말과 본문내용 간격
                .RepeatRowEnd = T_REPORT.D_REPORT.REPEATROWEND                                        '지정한행이후 모든행을 크기조절 (본문이 여러장일때 항상파악하기힘듬 0 설정))
                .Orientation = T_REPORT.D_REPORT.ORIENTATION                  '페이지방향 0:세로방향     1:가로방향 
                .Centering = T_REPORT.D_REPORT.CENTERING                   '가운데맞춤        0: 사용않함 1:전체 2:가로 (3: 세로)
                ' logo.jpg is read from the startup folder on every print; if it is missing, the
                ' exception skips the sheet assignment below and is logged.
                .Images = New System.Drawing.Image() {System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "logo.jpg"))}

                ' Centres the date from Pub.DAT, converted by STR2DATE_KOR, and right-aligns image
                ' 0 from Images (the logo) through "/g".
                .Footer = "/c " & STR2DATE_KOR(Pub.DAT) & "   " & "/r /g""0"" "
                '                                ! ~ [ ]                                             : 그림출력
                '                                /p                                                  : 쪽번호
                '                                /n                                                  : 전체페이지수
                '                                /d                                                  : 날짜 (단순)
                '                                /t                                                  : 시간
                '                                /f                                                  : 파일명
                '                                /b                                                  : 탭명
                '                                /l                                                  : 좌로정렬
                '                                /c                                                  : 가운데정렬
                '                                /r                                                  : 우로정렬
                '                                /i["문자열"]                                          : 이후지정된 문자열 출력
                .Margin.Right = 10           'RIGHT MARGIN : 100 = 1CM (기본값 : 118)
                .Margin.Left = 20            'LEFT MARGIN
                .ShowPrintDialog = True      '출력화면 표시
            End With
            '폼에대한 프린트 설정을 시트별로 설정함.
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi
            '※시트별로 설정해야 다른 시트도 설정이 가능


        Catch ex As Exception
            Call M_CTR.MsgLogBox(ex)


        End Try
    End Sub

    Private Sub vS1_ActiveSheetChanging(sender As System.Object, e As FarPoint.Win.Spread.ActiveSheetChangingEventArgs) Handles vS1.ActiveSheetChanging

    End Sub
End Class
