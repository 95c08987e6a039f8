' Builds a printable knitting-equipment stop-reason report on the vS1 spreadsheet from a layout
' template plus the rows returned by a stored procedure. On load, the caret-separated string in
' Pub.RPARAMETER is split into Param_Arr, the XML template is opened, and the header cells are
' filled. After that, DATA_SEARCH01 runs the procedure and writes one sheet row per result row,
' starting at template row pROW. Param_Arr(4) selects one of three grouping layouts, and that
' choice drives the column labels, the data columns, the total-row styling and the title together.
' Printing applies a PrintInfo built from the report settings looked up by report name.
Imports System.Drawing
Imports System.IO
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Public Class P_RPT_KNIT_EQUIMENT_STOP_REASON
    ''' <summary>
    ''' Result row count plus one. It decides whether PRG_SET is called, which happens only above
    ''' 10000.
    ''' </summary>
    Dim Dsu01 As Integer
    ''' <summary>
    ''' One PrintInfo instance kept for the life of the form. form_print_setting_VS1 reconfigures it
    ''' each time and assigns it to the active sheet before PrintSheet runs.
    ''' </summary>
    Dim pi As New FarPoint.Win.Spread.PrintInfo
    Dim xREPORT_NAME As String = ""
    ''' <summary>
    ''' Row 15 is both the first data row and the formatting template. Every later data row copies
    ''' its styling from this row, so it must survive the clears that FORM_INIT and btnSearch_Click
    ''' perform.
    ''' </summary>
    Dim pROW = 15
    Dim xSUB_GUBUN = ""
    Dim REPORT_GUBN As String = ""
    Dim xGNAME As String
    ''' <summary>
    ''' Height applied to every data row, both to the rows inserted in DATA_SEARCH01 and again to
    ''' all non-empty rows after the loop.
    ''' </summary>
    Dim RHEIGHT = 10
    Dim XPROCEDURE As String
    ''' <summary>
    ''' Filled only by Parameter, in split order. Indexes 0 to 6 go to the stored procedure, and
    ''' index 7 is printed as the reporter, so at least eight "^"-separated fields are required or
    ''' the index reads throw.
    ''' </summary>
    Dim Param_Arr As New List(Of String)

    Private Sub P_RPT_KNIT_EQUIMENT_STOP_REASON_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Parameter has to run first because FORM_INIT and HEADER_SETTING both index Param_Arr.
        ' XPROCEDURE and xREPORT_NAME must also be set before FORM_INIT, which builds the template
        ' path from xREPORT_NAME.
        Parameter(Pub.RPARAMETER)
        Me.XPROCEDURE = "[FJFQ0304_MACH_STOP]"
        Me.xREPORT_NAME = "F_RPT_KNIT_EQUIMENT_STOP_REASON"

        Me.Text = Me.Text + " [" + Me.Name + "]"
        FORM_INIT()
        DATA_INIT()
        DATA_SEARCH01()
    End Sub

    ''' <summary>
    ''' Prepares the sheet: opens the template, clears the data area, loads the signature image, and
    ''' writes the three grouping labels that match the layout in Param_Arr(4).
    ''' </summary>
    Private Sub FORM_INIT()
        Dim xRPTFILE As String
        TLS_SET(tlsMain, {True, True, True, True, True}, {False, False, False, False, True}, Nothing)
        grpCondHide(vS1)
        grpCond.Visible = False

        xRPTFILE = ""
        ' If the startup folder check fails, the template is never opened and the labels and image
        ' below are skipped.
        If Not Directory.Exists(Application.StartupPath & "\") Then Exit Sub
        xRPTFILE = Application.StartupPath & "\" & xREPORT_NAME
        If xRPTFILE = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Exit Sub
        End If
        ' With xREPORT_NAME set as in Load, the template path becomes the startup folder plus
        ' "\F_RPT_KNIT_EQUIMENT_STOP_REASON.xml".
        xRPTFILE = xRPTFILE & ".xml"
        OpenSpreadFile(xRPTFILE)

        With vS1.ActiveSheet
            ' Only the contents of row pROW are cleared, because dataOnly is True, so its
            ' formatting remains as the copy source. Everything below it is cleared completely.
            .ClearRange(pROW, 0, 1, .ColumnCount, True)
            .ClearRange(pROW + 1, 0, .RowCount, .ColumnCount, False)
            ' The image is stretched into the template shape "rectangle1" only when that shape
            ' exists. Image.FromFile throws if SIGN.PNG is missing from the startup folder.
            If Not IsNothing(.GetShape("rectangle1")) Then
                CType(.GetShape("rectangle1"), ElementWindowless).BackgroundImage = New FarPoint.Win.Picture(Image.FromFile(IO.Path.Combine(Application.StartupPath, "SIGN.PNG")))
                CType(.GetShape("rectangle1"), ElementWindowless).BackgroundImage.Style = RenderStyle.Stretch
            End If
        End With

        ' This 4.5-point font is later overwritten for rows 0 to 12 by LEFT_HEADER_SET, which
        ' DATA_INIT runs after FORM_INIT, so the last call wins.
        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 10, 0).Font = New Font("굴림", 4.5F)
        ' Row 14 holds the column labels for columns 0 to 2. Their order must match the field
        ' order DATA_SEARCH01 writes for the same Param_Arr(4) value: "1" and "2" swap the first
        ' two, and any other value switches to a machine-, item- and person-based layout.
        If Param_Arr(4) = "1" Then
            setData(vS1, 0, 14, "생산과", "", False)
            setData(vS1, 1, 14, "품목", "", False)
            setData(vS1, 2, 14, "호기", "", False)
        ElseIf Param_Arr(4) = "2" Then
            setData(vS1, 0, 14, "품목", "", False)
            setData(vS1, 1, 14, "생산과", "", False)
            setData(vS1, 2, 14, "호기", "", False)
        Else
            setData(vS1, 0, 14, "호기", "", False)
            setData(vS1, 1, 14, "품목", "", False)
            setData(vS1, 2, 14, "개인", "", False)
        End If

    End Sub

    Private Sub DATA_INIT()
        HEADER_SETTING("")
    End Sub

    ''' <summary>
    ''' Re-runs the query after shrinking the sheet back to the header plus the single template row.
    ''' This keeps rows inserted by a previous search from being left behind.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        With vS1.ActiveSheet
            .ClearRange(pROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            .ClearRange(pROW + 1, 0, .RowCount, vS1.ActiveSheet.ColumnCount, False)
            .RowCount = pROW + 1
        End With
        ' DATA_CHECK currently always returns True, so each click re-queries with the same
        ' Param_Arr values set at load.
        If DATA_CHECK() = True Then
            DATA_SEARCH01()
        End If
        TLS_SET(tlsMain, Nothing, {False, False, False, False, True}, Nothing)

    End Sub

    Private Sub vS1_CellClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs)
        Dim col As Integer
        Dim row As Integer
        row = e.Row
        col = e.Column

        If sender.Equals(vS1) AndAlso e.Button = Windows.Forms.MouseButtons.Right Then
        End If
    End Sub

    Private Sub vS1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim crow As Integer
        crow = vS1.ActiveSheet.ActiveRow.Index
        TLS_SET(tlsMain, Nothing, {False, False, True, False, True}, Nothing)
    End Sub
    Private Sub vS1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TLS_SET(tlsMain, Nothing, {False, False, False, False, True}, Nothing)
    End Sub

    ''' <summary>
    ''' ActiveSheetIndex is an Integer compared with the string "2". VB converts the string, so the
    ''' test is true when the third sheet (index 2) is active.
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
    ''' Fills the sheet from the stored procedure result. It returns False on an empty result or an
    ''' exception and True after all rows are written. Layout is suspended during the fill, and
    ''' every exit path calls ResumeLayout and hides the progress panel.
    ''' </summary>
    Private Function DATA_SEARCH01() As Boolean
        Try
            Dim DR01 As DataRow = Nothing
            Dim Record As Integer = 0
            vS1.SuspendLayout()
            ProgressBar1.Visible = True
            PanelP11.Visible = True

            Dim PRTCNT As Long = 1
            Dim chk As Integer = 1
            Dim ROW_IN As Integer = 0
            Dim ROW_CNT As Integer = 0
            Dim HROW As Integer
            Dim iRow As Integer = pROW
            Dim k As Integer = 0
            Dim vtmp1 = "0", vtmp2 = "0", vtmp3 = "0"
            Dim vsObjFlag, vsObjFlag1 As String

            Dim CellType_Left1 As New TextCellType
            CellType_Left1.ShrinkToFit = True

            vsObjFlag = ""
            vsObjFlag1 = ""
            ' ShrinkToFit on the template row carries over to every inserted row, because those
            ' rows copy pROW's formatting.
            vS1.ActiveSheet.Cells(pROW, 0, pROW, vS1.ActiveSheet.ColumnCount - 1).CellType = CellType_Left1

            ' The procedure receives Param_Arr(0) through Param_Arr(6) positionally. The columns
            ' read below (FT_NAME, TG_NAME, MACH_NAME, EMP_KNAME, AB, STOP_TIME, STOP1, STOP_NOTE)
            ' must exist in the first result table.
            DS01 = PrcDS(Me.XPROCEDURE, cn, Param_Arr(0), Param_Arr(1), Param_Arr(2), Param_Arr(3), Param_Arr(4), Param_Arr(5), Param_Arr(6))

            ' With no rows, the header is still rebuilt so the title and left labels show for the
            ' empty report.
            If DS01.Tables(0).Rows.Count = 0 Then
                ProgressBar1.Visible = False
                PanelP11.Visible = False
                vS1.ResumeLayout(True)
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", Nothing, Nothing, Nothing, Nothing, "", "", "")
                HEADER_SETTING("")
                Return False
            End If

            ' For 10000 rows Dsu01 is 10001, so PRG_SET is not called. At 10000 rows plus one it
            ' is.
            Dsu01 = DS01.Tables(0).Rows.Count + 1
            If Dsu01 > 10000 Then PRG_SET(prg, Me, Dsu01)
            ProgressBar1.Maximum = DS01.Tables(0).Rows.Count + 1

            HROW = pROW
            ROW_CNT = 0
            vS1.ActiveSheet.ClearRange(HROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
            vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 0, HROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = Color.FromArgb(255, 255, 255)
            ' Column 0 merges any equal adjacent values. Columns 1 and 2 use Restricted, so they
            ' merge only inside ranges already merged to their left, which keeps sub-groups from
            ' crossing a column-0 group.
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(0, FarPoint.Win.Spread.Model.MergePolicy.Always)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Restricted)
            vS1.Sheets(vS1.ActiveSheetIndex).SetColumnMerge(2, FarPoint.Win.Spread.Model.MergePolicy.Restricted)

            HROW = pROW
            '//>>>------------------------------------------------------------------------<<<
            For Each DR01 In DS01.Tables(0).Rows
                ' The first result row reuses template row pROW as-is. Each later row is inserted
                ' at HROW, sized, given pROW's formatting by CopyRange, and then data-cleared so
                ' only the styling remains.
                If HROW > pROW Then
                    vS1.ActiveSheet.AddRows(HROW, 1)
                    vS1.ActiveSheet.SetRowHeight(HROW, RHEIGHT)
                    vS1.ActiveSheet.CopyRange(pROW, 0, HROW, 0, 1, vS1.ActiveSheet.ColumnCount, False)
                    vS1.ActiveSheet.ClearRange(HROW, 0, 1, vS1.ActiveSheet.ColumnCount, True)
                End If

                ' The grouping fields go into columns 0 to 2 in the same order as the row 14
                ' labels. The shift, time, reason and note fields always go to columns 3, 4, 7 and
                ' 18.
                If Param_Arr(4) = "1" Then
                    setData(vS1, 0, HROW, DR01("FT_NAME"), "", False)
                    setData(vS1, 1, HROW, DR01("TG_NAME"), "", False)
                    setData(vS1, 2, HROW, DR01("MACH_NAME"), "", False)
                ElseIf Param_Arr(4) = "2" Then
                    setData(vS1, 0, HROW, DR01("TG_NAME"), "", False)
                    setData(vS1, 1, HROW, DR01("FT_NAME"), "", False)
                    setData(vS1, 2, HROW, DR01("MACH_NAME"), "", False)
                Else
                    setData(vS1, 0, HROW, DR01("MACH_NAME"), "", False)
                    setData(vS1, 1, HROW, DR01("TG_NAME"), "", False)
                    setData(vS1, 2, HROW, DR01("EMP_KNAME"), "", False)
                End If

                setData(vS1, 3, HROW, DR01("AB"), "", False)               '주/야
                setData(vS1, 4, HROW, DR01("STOP_TIME"), "", False)        '시간
                setData(vS1, 7, HROW, DR01("STOP1"), "", False)            '만성정지 사유 1
                setData(vS1, 18, HROW, DR01("STOP_NOTE"), "", False)       '비 고

                ' Total rows are detected by trimmed text in the grouping columns. A "계" row is
                ' shaded from column 1 to the end and centered in column 1. A "소계" or "합계" row is
                ' shaded across the whole row and centered in column 0. Which field is tested
                ' depends on the layout, so the first matching branch decides.
                If Param_Arr(4) = "1" Then
                    If Trim(DR01("TG_NAME")) = "계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 1, HROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT7
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 1, HROW, 0 + 1).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(DR01("FT_NAME")) = "소계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 0, HROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT8
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 0, HROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(DR01("FT_NAME")) = "합계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 0, HROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT9
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 0, HROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                    End If
                ElseIf Param_Arr(4) = "2" Then
                    If Trim(DR01("FT_NAME")) = "계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 1, HROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT7
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 1, HROW, 0 + 1).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(DR01("TG_NAME")) = "소계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 0, HROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT8
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 0, HROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(DR01("TG_NAME")) = "합계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 0, HROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT9
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 0, HROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                    End If
                Else
                    If Trim(DR01("TG_NAME")) = "계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 1, HROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT7
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 1, HROW, 0 + 1).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(DR01("MACH_NAME")) = "소계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 0, HROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT8
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 0, HROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                    ElseIf Trim(DR01("MACH_NAME")) = "합계" Then
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 0, HROW, vS1.ActiveSheet.ColumnCount - 1).BackColor = cRPTETOT9
                        vS1.Sheets(vS1.ActiveSheetIndex).Cells(HROW, 0, HROW, 0).HorizontalAlignment = CellHorizontalAlignment.Center
                    End If
                End If

                vtmp2 = Trim(DR01(ROW_CNT + 1))

                ' Every 60 data rows closes a block. Rows of even-numbered blocks get a trailing
                ' space appended in column 0, so adjacent blocks never hold identical column-0
                ' text and the Always merge cannot span a block boundary. For example, with pROW
                ' 15 the first block closes at HROW 74, since 74 - 15 + 1 = 60; rows 15 to 74 get
                ' the space, and the next block starts at 75.
                If HROW > pROW And ((HROW - pROW + 1) Mod 60 = 0) Then
                    vsObjFlag1 = ""
                    ' Odd blocks are rewritten with their own value, which leaves the text
                    ' unchanged.
                    If (k Mod 2) = 0 Then
                        vsObjFlag1 = " "
                        For j = iRow To HROW
                            setData(vS1, 0, j, getData(vS1, 0, j) & vsObjFlag1, "", False)
                        Next
                    Else
                        For j = iRow To HROW
                            setData(vS1, 0, j, getData(vS1, 0, j), "", False)
                        Next
                    End If
                    iRow = HROW + 1
                    k = k + 1
                End If
                HROW = HROW + 1
            Next
            '//>>>------------------------------------------------------------------------<<<
            If HROW > pROW Then
                ' Closes the last, partial block with the same parity rule. HROW has already moved
                ' one past the last written row, so the range ends at HROW - 1.
                vsObjFlag1 = ""
                If (k Mod 2) = 0 Then
                    vsObjFlag1 = " "
                    For j = iRow To HROW - 1
                        setData(vS1, 0, j, getData(vS1, 0, j) & vsObjFlag1, "", False)
                    Next
                Else
                    For j = iRow To HROW - 1
                        setData(vS1, 0, j, getData(vS1, 0, j), "", False)
                    Next
                End If
                iRow = HROW + 1
                k = k + 1
            End If

            ' Row heights are reapplied from pROW to the last non-empty row, including the first
            ' template row, which the loop never resized.
            For HROW = pROW To vS1.ActiveSheet.NonEmptyRowCount - 1
                vS1.ActiveSheet.SetRowHeight(HROW, RHEIGHT)
            Next

            ' The title is rebuilt after the data is written.
            HEADER_SETTING("")
            ProgressBar1.Visible = False
            PanelP11.Visible = False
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
    ''' Writes the report title into row 9, column 6, built from Param_Arr(1), (3), (4) and (5); the
    ''' xTITLE argument is not used. For example, with (1) empty, (3) "1", (4) "2" and (5) "A", the
    ''' result is "본작업 자체 A조 편직부 설비 품목별 일생산 정지사유".
    ''' </summary>
    Private Sub HEADER_SETTING(Optional ByVal xTITLE As String = "")
        Dim xAB As String
        Dim xGUBN As String 'Param_Arr(1)
        Dim xGUBN1 As String 'Param_Arr(3)
        Dim xGUBN2 As String 'Param_Arr(4)
        Dim s_col, s_row As Integer

        LEFT_HEADER_SET()
        s_col = 6
        s_row = 9
        ' The second character of Param_Arr(1) becomes the number in the title text. For "13",
        ' that gives "생산3과". An empty value uses the fixed "편직부".
        If Param_Arr(1) <> "" Then xGUBN = "생산" + Mid(Param_Arr(1), 2, 1) + "과" Else xGUBN = "편직부"
        If Param_Arr(3) = "1" Then
            xGUBN1 = "본작업"
        ElseIf Param_Arr(3) = "2" Then
            xGUBN1 = "샘플"
        Else
            xGUBN1 = "샘플.본작업"
        End If
        If Param_Arr(4) = "1" Then
            xGUBN2 = "과별"
        ElseIf Param_Arr(4) = "2" Then
            xGUBN2 = "품목별"
        Else
            xGUBN2 = "호기별개인"
        End If
        If Param_Arr(5) = "A" Then
            xAB = "A조"
        ElseIf Param_Arr(5) = "B" Then
            xAB = "B조"
        Else
            xAB = "A조.B조"
        End If
        setData(vS1, s_col, s_row, xGUBN1 & " 자체 " & xAB & " " & xGUBN & " 설비 " & xGUBN2 & " 일생산 정지사유", "", False)
        With vS1.Sheets(vS1.ActiveSheetIndex).Cells(s_row, s_col, s_row, s_col)
            .HorizontalAlignment = CellHorizontalAlignment.Center
            .VerticalAlignment = CellVerticalAlignment.Bottom
            .Font = New Font("굴림", 12, FontStyle.Bold Or FontStyle.Underline)
        End With

    End Sub

    ''' <summary>
    ''' Fills the labels in column 0, rows 9 to 12: site name, base date from Param_Arr(0), print
    ''' time from SQLServer_Now_Word, and the reporter from Param_Arr(7).
    ''' </summary>
    Private Sub LEFT_HEADER_SET()

        Dim xREPORT_TITLE As String = ""
        Dim xORDERNO As String = ""  'ORDER NO.

        vS1.Sheets(vS1.ActiveSheetIndex).Cells(0, 0, 4, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left

        setData(vS1, 0, 9, "사업장 : " & cSJNAME, "", False)
        setData(vS1, 0, 10, "기준일 : " & DATE2STRINGDATE2(Param_Arr(0), ""), "", False)
        setData(vS1, 0, 11, "출력일 : " & SQLServer_Now_Word(), "", False)
        setData(vS1, 0, 12, "보고자 : " & Param_Arr(7), "", False)

        ' The 6-point font and left alignment cover rows 0 to 12 in column 0, which overrides the
        ' 4.5-point font FORM_INIT set on rows 0 to 10.
        vS1.ActiveSheet.Cells(0, 0, 12, 0).CellPadding.Top = 0
        vS1.ActiveSheet.Cells(0, 0, 12, 0).Font = New Font("굴림", 6)
        vS1.ActiveSheet.Cells(0, 0, 12, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left

    End Sub


    ''' <summary>
    ''' The Try only wraps an assignment, so this returns True on every call.
    ''' </summary>
    Private Function DATA_CHECK() As Boolean
        Try
            DATA_CHECK = True
            Exit Function
        Catch ex As Exception
            MsgLogBox(ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Appends each "^"-separated field to Param_Arr, so a second call would extend the list rather
    ''' than replace it. Empty fields are kept as empty strings, which keeps positions stable. For
    ''' example, "a^^b" gives three entries.
    ''' </summary>
    Private Function Parameter(ByVal tmpStr As String) As List(Of String)
        Dim Spl As String()

        Spl = Strings.Split(tmpStr, "^")

        Dim i As Integer = 0
        For i = 0 To UBound(Spl)
            Param_Arr.Add(Spl(i))
        Next
        Return Param_Arr
    End Function

    ''' <summary>
    ''' Buttons 1 to 3 have empty handlers. Only tsbMain5 does anything: it prints the active sheet.
    ''' </summary>
    Public Overrides Sub tlbMain_Click(ByVal btn As ToolStripSplitButton)
        Dim Row As Integer = vS1.ActiveSheet.ActiveRow.Index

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

        ' PrintSheet runs even when form_print_setting_VS1 returns early because no report setting
        ' matched. In that case the sheet prints with whatever PrintInfo it already had.
        If btn.Equals(tsbMain5) Then
            form_print_setting_VS1()
            vS1.PrintSheet(vS1.ActiveSheetIndex)
        End If
    End Sub

    ''' <summary>
    ''' Loads the template into vS1. A failure is shown as a message and not rethrown, so FORM_INIT
    ''' continues clearing and labelling whatever sheet is loaded.
    ''' </summary>
    Private Sub OpenSpreadFile(ByVal filename As String)
        Dim errStr As String
        Dim strPath As String = filename

        Try
            Dim bSuccess As Boolean = vS1.Open(strPath)
        Catch ex As Exception
            errStr = ex.Message
            MsgBoxEx(errStr, Nothing, Nothing, Nothing, Nothing, "", "", "").ToString()
        End Try

    End Sub

    ''' <summary>
    ''' Configures the shared PrintInfo from the report-setting lookup plus fixed smart-print
    ''' options, then assigns it to the active sheet.
    ''' </summary>
    Private Sub form_print_setting_VS1()
        ' Print a Range header on each page.
        Try
            ' The lookup is filtered by xREPORT_NAME. D_REPORT supplies the margins, repeat rows,
            ' orientation and centering read further down.
            If SEARCH_REPORT(True, " WHERE REPORT_NAME = '" & xREPORT_NAME & "' ") = False Then
                Exit Sub
            End If

            Dim smartPrint As New SmartPrintRulesCollection()  'rulesList
            ' Scale rule: start at 1.0 and step down by 0.01 to no lower than 0.1 while looking
            ' for a fit.
            smartPrint.Add(New FarPoint.Win.Spread.ScaleRule(FarPoint.Win.Spread.ResetOption.None, 1.0F, 0.1F, 0.01F))
            smartPrint.Add(New FarPoint.Win.Spread.BestFitColumnRule(FarPoint.Win.Spread.ResetOption.None))
            smartPrint.Add(New FarPoint.Win.Spread.LandscapeRule(FarPoint.Win.Spread.ResetOption.None))

            ' Together with UseSmartPrint and SmartPrintPagesWide = 1, these rules try to fit the
            ' sheet to one page width, allowing up to 500 pages tall.
            pi.SmartPrintRules = smartPrint

            With pi
                .ZoomFactor = 1.0F
                .FirstPageNumber = 1            'Page
                .PrintType = FarPoint.Win.Spread.PrintType.All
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
                ' Rows 0 through RepeatRowEnd (from D_REPORT) repeat at the top of every printed
                ' page, so the title and column labels appear on each page.
                .RepeatRowStart = 0
                .SmartPrintPagesTall = 500
                .SmartPrintPagesWide = 1
                .HeaderHeight = -1
                .FooterHeight = 10
                .PrintToPdf = False
                .PdfWriteMode = FarPoint.Win.Spread.PdfWriteMode.[New]
                .PdfWriteTo = FarPoint.Win.Spread.PdfWriteTo.File

                ' These CInt conversions throw if the looked-up values are not numeric. The
                ' exception is logged, and the sheet keeps its previous PrintInfo.
                .Margin.Top = CInt(D_REPORT.MARGIN_TOP)
                .Margin.Bottom = CInt(D_REPORT.MARGIN_BOTTON)
                .RepeatRowEnd = CInt(D_REPORT.REPEATROWEND)
                .Orientation = CInt(D_REPORT.ORIENTATION)
                .Centering = CInt(D_REPORT.CENTERING)
                ' The footer codes right-align an 8-point "Page n of total".
                .Footer = "/r /fz" & Chr(34) & "8" & Chr(34) & " Page /p of /pc"
                ' This overrides the earlier ShowPrintDialog = False, so the print dialog is
                ' shown.
                .ShowPrintDialog = True
            End With

            ' Assigning PrintInfo to the sheet is what makes these settings take effect for the
            ' PrintSheet call that follows in tlbMain_Click.
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi

        Catch ex As Exception
            MsgLogBox(ex)
        End Try

    End Sub
End Class
