''' <summary>
''' Edits a spreadsheet report template, saves it under a name and prints it with stored page
''' settings. vS1 holds the template, which comes from an Excel import or from a saved XML file. vS2
''' lists the saved reports from table T_REPORT. The cr field links the two cell handlers: a
''' mouse-up on vS1 stores the selected range in cr, and btnOK then applies the font, alignment,
''' cell type and size controls to that range. Saving writes vS1 to StartupPath\&lt;name&gt;.xml and
''' replaces the table row of that name. Double-clicking a listed report reloads both the file and
''' its settings, which form_print_setting_VS1 turns into the PrintInfo used when printing.
''' </summary>
Public Class P_REPORT
    ''' <summary>
    ''' Number of rows returned by the last DATA_SEARCH01 query, used to size the clearing of vS2
    ''' before it is refilled.
    ''' </summary>
    Private Dsu01 As Integer = 0
    ''' <summary>
    ''' Column indexes of the report list vS2; the double-click handler ignores a row whose AUTOKEY
    ''' cell reads 0.
    ''' </summary>
    Private Enum vS2COL
        AUTOKEY = 0
        REPORT_NAME = 1
    End Enum

    ''' <summary>
    ''' Order matters: the combo lists must be loaded and preselected before DATA_SEARCH01 fills the
    ''' report list.
    ''' </summary>
    Private Sub P_COMPETENCE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FORM_INIT()
        DATA_INIT()
        DATA_SEARCH01()
    End Sub

    Private Sub FORM_INIT()
        Dim EA1() As Boolean = {True, True, True, True, True}
        Dim EM1() As Boolean = {False, False, False, False, False}
        Dim D01() As String = {"", "", "", "", ""}
        M_L_CTRL.TLS_SET(Me.tlsMain, EA1, EM1, D01)

        ' Each combo gets its list first and then a default index. The saved value is index + 1,
        ' so orientation index 0 becomes 1, which maps to Portrait, and centering index 0 becomes
        ' 1, which maps to Horizontal.
        objFONTSTYLE.Data = My.rs.Sel.rsS_FONTSTYLE
        objFONTSTYLE.cboText.SelectedIndex = 1

        objFONTSORT.Data = My.rs.Sel.rsS_FONTSORT
        objFONTSORT.cboText.SelectedIndex = 1

        objFONTTYPE.Data = My.rs.Sel.rsS_FONTTYPE
        objFONTTYPE.cboText.SelectedIndex = 1

        objORIENTATION.Data = My.rs.Sel.rsS_ORIENTATION
        objORIENTATION.cboText.SelectedIndex = 0

        objCENTERING.Data = My.rs.Sel.rsS_CENTERING
        objCENTERING.cboText.SelectedIndex = 0

        ' These defaults are what form_print_setting_VS1 copies into the page margins and
        ' RepeatRowEnd. The -1 matches the value it substitutes when the repeat-row field is not
        ' numeric.
        objMARGINTOP.Data = "75"
        objMARGINBOTTON.Data = "35"
        objREPEATROWEND.Data = "-1"
        ' Only the selected index of this list is kept, and it is saved as index + 1.
        objSELECTION.Data = "1;2;3;4;5;6;7;8;9"
        objSELECTION.cboText.SelectedIndex = 0
    End Sub

    Private Sub DATA_INIT()

    End Sub

    Private Sub objIMPORTEXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objIMPORTEXCEL.Click
        If ofdExcel.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If System.IO.File.Exists(ofdExcel.FileName) Then
                ' 파일 존재.
                OpenExcelFile(ofdExcel.FileName)
                ' The counts get one added, so a sheet using 5 columns and 12 rows shows 6 and 13.
                ' The print button later trims the sheet to these sizes.
                objCOL.Data = vS1.ActiveSheet.NonEmptyColumnCount + 1
                objROW.Data = vS1.ActiveSheet.NonEmptyRowCount + 1

            Else
                ' 파일 없음.
            End If
        Else
            ' 취소 클릭 시...
        End If
    End Sub

    Private Sub objPRINT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objPRINT.Click
        ' The sheet is cut to the column and row counts typed in the form before printing, so
        ' cells beyond them are not printed.
        vS1.ActiveSheet.ColumnCount = objCOL.Data
        vS1.ActiveSheet.RowCount = objROW.Data
        ' The page settings must be rebuilt from the current controls before PrintSheet, because
        ' PrintSheet uses the PrintInfo attached to the sheet.
        form_print_setting_VS1()
        vS1.PrintSheet(vS1.ActiveSheetIndex)
    End Sub

    ''' <summary>
    ''' Deletes every T_REPORT row whose name matches the trimmed name field, then refreshes the
    ''' list. The template XML file stays on disk.
    ''' </summary>
    Private Sub objREPORTDELETE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objREPORTDELETE.Click
        SQL = " DELETE FROM T_REPORT "
        SQL = (SQL & " WHERE REPORT_NAME = @REPORT_NAME")
        cmd = New SqlClient.SqlCommand(SQL, cn)
        cmd.Parameters.AddWithValue("@REPORT_NAME", Trim(objREPORTNAME.Data))
        cmd.ExecuteNonQuery()
        DATA_SEARCH01()

    End Sub

    Private Sub objREPORTSAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles objREPORTSAVE.Click
        ' The template files sit directly in the application start-up folder, named after the
        ' report.
        If System.IO.Directory.Exists(Application.StartupPath & "\") = False Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\")
        End If
        Dim path = Application.StartupPath & "\" & Trim(objREPORTNAME.Data)
        ' The checks run before any file or row is written.
        If Trim(objREPORTNAME.Data) = "" Then
            MsgBox("FILE 명이 등록 되지 않았습니다. ")
            Exit Sub
        End If
        If Not IsNumeric(objMARGINTOP.Data) OrElse Not IsNumeric(objMARGINBOTTON.Data) OrElse Not IsNumeric(objREPEATROWEND.Data) Then
            MsgBox("여백과 반복행은 숫자로 입력해야 합니다. ")
            Exit Sub
        End If
        path = path & ".xml"
        ' A template that could not be written leaves the table row as it was.
        If SaveSpreadFile(path) = False Then Exit Sub
        ' Removing any row of the same name before the insert means saving under an existing name
        ' replaces that report instead of adding a second row.
        SQL = " DELETE FROM T_REPORT "
        SQL = (SQL & " WHERE REPORT_NAME = @REPORT_NAME")
        cmd = New SqlClient.SqlCommand(SQL, cn)
        cmd.Parameters.AddWithValue("@REPORT_NAME", Trim(objREPORTNAME.Data))
        cmd.ExecuteNonQuery()

        W_REPORT.REPORT_NAME = Trim(objREPORTNAME.Data)
        ' The three values were checked as numbers before the file was written.
        W_REPORT.MARGIN_TOP = CDbl(Trim(objMARGINTOP.Data))
        W_REPORT.MARGIN_BOTTON = CDbl(Trim(objMARGINBOTTON.Data))
        W_REPORT.REPEATROWEND = CDbl(Trim(objREPEATROWEND.Data))
        ' Combo positions are stored one-based, so the double-click loader subtracts 1 to restore
        ' them. For example, Landscape at index 1 is stored as 2.
        W_REPORT.ORIENTATION = objORIENTATION.cboText.SelectedIndex + 1
        W_REPORT.CENTERING = objCENTERING.cboText.SelectedIndex + 1
        W_REPORT.SELECTION = objSELECTION.cboText.SelectedIndex + 1

        T_REPORT.INSERT_REPORT(W_REPORT)
        ' Refreshing the list shows a newly saved name in vS2.
        DATA_SEARCH01()
    End Sub

    Private Sub objGROUP_cboTextSelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

#Region "    SPREADSHEET에서 Excel 파일 불러오기."

    ''' <summary>
    ''' Switching sheets recomputes the counts for the new active sheet, using the same +1 as the
    ''' import.
    ''' </summary>
    Private Sub vS1_ActiveSheetChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vS1.ActiveSheetChanged
        objCOL.Data = vS1.ActiveSheet.NonEmptyColumnCount + 1
        objROW.Data = vS1.ActiveSheet.NonEmptyRowCount + 1
    End Sub

    ''' <summary>
    ''' Records the current selection for btnOK. With no selection, GetSelection(0) throws and a
    ''' message is shown instead.
    ''' </summary>
    Private Sub vS1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles vS1.MouseUp
        Try
            cr = vS1.ActiveSheet.GetSelection(0)
            s = vS1.ActiveSheet.GetClip(cr.Row, cr.Column, cr.RowCount, cr.ColumnCount)
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show("You didn't make a selection!!")
        End Try

    End Sub
    Private List() As TreeNode = Nothing
    ''' <summary>
    ''' Last selection range taken on mouse-up; btnOK does nothing while it is Nothing.
    ''' </summary>
    Private cr As FarPoint.Win.Spread.Model.CellRange
    Private s As String
    ''' <summary>
    ''' A single PrintInfo instance that form_print_setting_VS1 refills on each print.
    ''' </summary>
    Private pi As New FarPoint.Win.Spread.PrintInfo
    ''' <summary>
    ''' Applies the formatting controls to every cell of the stored range. The range runs from Row
    ''' to Row + RowCount - 1 and from Column to Column + ColumnCount - 1, so a selection at row 2,
    ''' column 3 covering 4 rows and 2 columns formats rows 2 to 5 and columns 3 to 4.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim i As Integer
        Dim num As New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim txt As New FarPoint.Win.Spread.CellType.TextCellType()

        If cr Is Nothing Then Exit Sub
        If cr.Row.ToString < 0 Then Exit Sub
        If cr.Column.ToString < 0 Then Exit Sub
        Try
            ' 글꼴 사이즈
            Dim fsize As Integer = CInt(CDbl(objFONTSIZE.Data))
            ' Each style replaces the font as a whole, built from the font name field and the
            ' rounded size. A style text that matches no case leaves the font unchanged.
            Select Case objFONTSTYLE.cboText.Text
                Case "Bold"
                    'Bold the selected Cell(s) Font.
                    vS1.ActiveSheet.Cells(cr.Row.ToString, cr.Column.ToString, cr.Row.ToString + cr.RowCount - 1, cr.ColumnCount + cr.Column.ToString - 1).Font = New Font(Trim(objFONT.Data), CInt(fsize), FontStyle.Bold)
                Case "Italic"
                    'Italics the selected Cell(s) Font.
                    vS1.ActiveSheet.Cells(cr.Row.ToString, cr.Column.ToString, cr.Row.ToString + cr.RowCount - 1, cr.ColumnCount + cr.Column.ToString - 1).Font = New Font(Trim(objFONT.Data), CInt(fsize), FontStyle.Italic)
                Case "Regular"
                    'Standard Font
                    vS1.ActiveSheet.Cells(cr.Row.ToString, cr.Column.ToString, cr.Row.ToString + cr.RowCount - 1, cr.ColumnCount + cr.Column.ToString - 1).Font = New Font(Trim(objFONT.Data), CInt(fsize), FontStyle.Regular)
                Case "Strikeout"
                    'Font Strikeout
                    vS1.ActiveSheet.Cells(cr.Row.ToString, cr.Column.ToString, cr.Row.ToString + cr.RowCount - 1, cr.ColumnCount + cr.Column.ToString - 1).Font = New Font(Trim(objFONT.Data), CInt(fsize), FontStyle.Strikeout)
                Case "UnderLine"
                    'Underline Font
                    vS1.ActiveSheet.Cells(cr.Row.ToString, cr.Column.ToString, cr.Row.ToString + cr.RowCount - 1, cr.ColumnCount + cr.Column.ToString - 1).Font = New Font(Trim(objFONT.Data), CInt(fsize), FontStyle.Underline)
            End Select

            Select Case objFONTSORT.cboText.Text
                Case "Center"
                    vS1.ActiveSheet.Cells(cr.Row.ToString, cr.Column.ToString, cr.Row.ToString + cr.RowCount - 1, cr.ColumnCount + cr.Column.ToString - 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                Case "Distributed"
                    vS1.ActiveSheet.Cells(cr.Row.ToString, cr.Column.ToString, cr.Row.ToString + cr.RowCount - 1, cr.ColumnCount + cr.Column.ToString - 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Distributed
                Case "General"
                    vS1.ActiveSheet.Cells(cr.Row.ToString, cr.Column.ToString, cr.Row.ToString + cr.RowCount - 1, cr.ColumnCount + cr.Column.ToString - 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General

                Case "Justify"
                    vS1.ActiveSheet.Cells(cr.Row.ToString, cr.Column.ToString, cr.Row.ToString + cr.RowCount - 1, cr.ColumnCount + cr.Column.ToString - 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Justify

                Case "Left"
                    vS1.ActiveSheet.Cells(cr.Row.ToString, cr.Column.ToString, cr.Row.ToString + cr.RowCount - 1, cr.ColumnCount + cr.Column.ToString - 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left

                Case "Right"
                    vS1.ActiveSheet.Cells(cr.Row.ToString, cr.Column.ToString, cr.Row.ToString + cr.RowCount - 1, cr.ColumnCount + cr.Column.ToString - 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right

            End Select

            ' A single new cell type object is shared by every cell in the range. For numbers, the
            ' places field sets DecimalPlaces.
            Select Case objFONTTYPE.cboText.Text
                Case "NumberCellType"
                    num.DecimalPlaces = CDbl(objPLACES.Data)
                    vS1.ActiveSheet.Cells(cr.Row.ToString, cr.Column.ToString, cr.Row.ToString + cr.RowCount - 1, cr.ColumnCount + cr.Column.ToString - 1).CellType = num

                Case "TextCellType"
                    txt.WordWrap = True
                    vS1.ActiveSheet.Cells(cr.Row.ToString, cr.Column.ToString, cr.Row.ToString + cr.RowCount - 1, cr.ColumnCount + cr.Column.ToString - 1).CellType = txt

                Case "ButtonCellType"
                    vS1.ActiveSheet.Cells(cr.Row.ToString, cr.Column.ToString, cr.Row.ToString + cr.RowCount - 1, cr.ColumnCount + cr.Column.ToString - 1).CellType = New FarPoint.Win.Spread.CellType.ButtonCellType()

                Case "CheckBoxCellType"
                    vS1.ActiveSheet.Cells(cr.Row.ToString, cr.Column.ToString, cr.Row.ToString + cr.RowCount - 1, cr.ColumnCount + cr.Column.ToString - 1).CellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType

                Case "ComboBoxCellType"
                    vS1.ActiveSheet.Cells(cr.Row.ToString, cr.Column.ToString, cr.Row.ToString + cr.RowCount - 1, cr.ColumnCount + cr.Column.ToString - 1).CellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType

            End Select

            ' Height and width apply to whole rows and columns, not only to the selected cells.
            ' Any conversion failure in this block is swallowed, and the steps already applied
            ' stay in place.
            For i = cr.Row.ToString To cr.Row.ToString + cr.RowCount - 1
                vS1.ActiveSheet.SetRowHeight(i, CInt(objHEIGHT.Data))
            Next i
            For i = cr.Column.ToString To cr.Column.ToString + cr.ColumnCount - 1
                vS1.ActiveSheet.SetColumnWidth(i, CInt(objWIDTH.Data))
            Next i
        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Copies the clicked cell's formatting back into the controls, so pressing btnOK reapplies or
    ''' adjusts it. Header clicks with a negative row are ignored.
    ''' </summary>
    Private Sub vS1_CellClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles vS1.CellClick
        If e.Row < 0 Then Exit Sub
        Try
            objFONTSIZE.Data = Trim(vS1.ActiveSheet.Cells(e.Row, e.Column).Font.Size)
            objFONT.Data = Trim(vS1.ActiveSheet.Cells(e.Row, e.Column).Font.Name)
            ' The combo texts are set from enum names, for example FontStyle.Bold gives "Bold",
            ' which the matching Select Case in btnOK recognises.
            objFONTSTYLE.cboText.Text = vS1.ActiveSheet.Cells(e.Row, e.Column).Font.Style.ToString
            objFONTSORT.cboText.Text = vS1.ActiveSheet.Cells(e.Row, e.Column).HorizontalAlignment.ToString
            objFONTTYPE.cboText.Text = vS1.ActiveSheet.Cells(e.Row, e.Column).CellType.ToString
            objWIDTH.Data = vS1.ActiveSheet.Columns(e.Column, e.Column).Width

            objHEIGHT.Data = vS1.ActiveSheet.Rows(e.Row, e.Row).Height

        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads a listed report: it opens the XML file named after the row, then the table row found
    ''' by AUTOKEY. The file is opened before the settings are read, so the row and column counts
    ''' come from the reopened template.
    ''' </summary>
    Private Sub vS2_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles vS2.CellDoubleClick
        Dim path As String = ""
        If e.Row < 0 Then Exit Sub
        ' Rows whose key reads 0 carry no report and are skipped.
        If getCell(vS2, vS2COL.AUTOKEY, e.Row) = 0 Then Exit Sub
        If System.IO.Directory.Exists(Application.StartupPath & "\") = False Then
            Exit Sub
        End If
        path = Application.StartupPath & "\" & Trim(getCell(vS2, vS2COL.REPORT_NAME, e.Row))
        If path = "" Then
            MsgBox("레포트가 없습니다.  확인 바랍니다.")
            Exit Sub
        End If
        path = path & ".xml"
        OpenSpreadFile(path)

        objCOL.Data = vS1.ActiveSheet.NonEmptyColumnCount + 1
        objROW.Data = vS1.ActiveSheet.NonEmptyRowCount + 1
        ' Stored positions are one-based, so 1 is subtracted to select the combo items again. For
        ' example, a stored CENTERING of 3 selects index 2.
        If T_REPORT.SEARCH_REPORT(getCell(vS2, vS2COL.AUTOKEY, e.Row)) = True Then
            objREPORTNAME.Data = T_REPORT.D_REPORT.REPORT_NAME
            objMARGINTOP.Data = T_REPORT.D_REPORT.MARGIN_TOP
            objMARGINBOTTON.Data = T_REPORT.D_REPORT.MARGIN_BOTTON
            objREPEATROWEND.Data = T_REPORT.D_REPORT.REPEATROWEND
            objORIENTATION.cboText.SelectedIndex = T_REPORT.D_REPORT.ORIENTATION - 1
            objCENTERING.cboText.SelectedIndex = T_REPORT.D_REPORT.CENTERING - 1
            objSELECTION.cboText.SelectedIndex = T_REPORT.D_REPORT.SELECTION - 1
        End If

    End Sub

    ''' <summary>
    ''' An exception from OpenExcel is shown in a message box, and vS1 keeps whatever it held
    ''' before.
    ''' </summary>
    Public Sub OpenExcelFile(ByVal filename As String)
        Dim strExcelFileName As String = filename
        Try
            Dim bResult As Boolean = vS1.OpenExcel(strExcelFileName)

        Catch ex As Exception
            Dim strMsg As String = ex.Message
            Call MsgBoxEx(strMsg, MsgBoxStyle.ApplicationModal, vbNullString, Nothing, Nothing, "", "", "").ToString()
        End Try

    End Sub

    ''' <summary>
    ''' Opens a template saved by SaveSpreadFile. Errors are shown, not raised, so callers continue
    ''' with the current sheet.
    ''' </summary>
    Public Sub OpenSpreadFile(ByVal filename As String)

        Dim strSpreadFileName As String = filename
        Try
            Dim bResult As Boolean = vS1.Open(strSpreadFileName)

        Catch ex As Exception
            Dim strMsg As String = ex.Message
            Call MsgBoxEx(strMsg, MsgBoxStyle.ApplicationModal, vbNullString, Nothing, Nothing, "", "", "").ToString()
        End Try

    End Sub

    Public Function SaveSpreadFile(ByVal filename As String) As Boolean

        Dim strSpreadFileName As String = filename
        Try
            ' False saves the formatting as well as the data, which reopening a template needs.
            ' A failure is shown and returns False, so the table row is not replaced.
            Dim bResult As Boolean = vS1.Save(strSpreadFileName, False)
            Return bResult
        Catch ex As Exception
            Dim strMsg As String = ex.Message
            Call MsgBoxEx(strMsg, MsgBoxStyle.ApplicationModal, vbNullString, Nothing, Nothing, "", "", "").ToString()
            Return False
        End Try
    End Function
#End Region

#Region "DATA_SEARCH01"
    ''' <summary>
    ''' Refills vS2 with every T_REPORT row in name order, putting AUTOKEY and REPORT_NAME at row I,
    ''' which counts from 0. It returns False when the table is empty or the query fails, and True
    ''' otherwise.
    ''' </summary>
    Private Function DATA_SEARCH01() As Boolean
        Dim I As Integer
        Try
            '*****************************************************************************************
            I = 0

            Call SPR_CLEAR(vS2, 0, 20, 20)

            SQL = " SELECT  * FROM T_REPORT "
            SQL += " ORDER BY REPORT_NAME "
            DS01 = SqlDS(SQL, cn)
            If DS01.Tables(0).Rows.Count = 0 Then
                Call SPR_CLEAR(vS2, 0, 20, 20)
                Return False
            End If
            Dsu01 = DS01.Tables(0).Rows.Count
            ' The clear is sized from the row count, so 3 reports pass 4 as the row argument.
            Call SPR_CLEAR(vS2, 0, (Dsu01 + 1), 20)
            I = 0
            ' setData and setCell are both called for each column and row with the same value.
            For Each DR As DataRow In DS01.Tables(0).Rows
                setData(vS2, vS2COL.AUTOKEY, I, DR("AUTOKEY"), "", False)
                setCell(vS2, vS2COL.AUTOKEY, I, DR("AUTOKEY"), "")
                setData(vS2, vS2COL.REPORT_NAME, I, DR("REPORT_NAME"), "", False)
                setCell(vS2, vS2COL.REPORT_NAME, I, DR("REPORT_NAME"), "")
                I = I + 1
            Next
            Return True
            '*****************************************************************************************
        Catch ex As Exception
            MsgLogBox(ex)
            Return False
        End Try
    End Function
#End Region

#Region "form_print_setting_VS1"
    Private Class SmartPrintRules
    End Class

    Private W_REPORT As T_REPORT.T_REPORT_AREA

    ''' <summary>
    ''' Builds the PrintInfo from the form controls and attaches it to the active sheet. If any step
    ''' throws, the error is logged and the final assignment is skipped, so the sheet keeps its
    ''' previous PrintInfo.
    ''' </summary>
    Private Sub form_print_setting_VS1()
        Try
            ' A non-numeric repeat-row value is replaced by -1 before it is assigned to
            ' RepeatRowEnd further down.
            If Not IsNumeric(objREPEATROWEND.Data) Then objREPEATROWEND.Data = -1
            ' The smart print rules are used because UseSmartPrint is set to True below. The
            ' pages-wide and pages-tall limits below go with them.
            Dim printRules As New FarPoint.Win.Spread.SmartPrintRulesCollection()
            printRules.Add(New FarPoint.Win.Spread.ScaleRule(FarPoint.Win.Spread.ResetOption.None, 1.0F, 0.1F, 0.01F))
            printRules.Add(New FarPoint.Win.Spread.BestFitColumnRule(FarPoint.Win.Spread.ResetOption.None))
            printRules.Add(New FarPoint.Win.Spread.LandscapeRule(FarPoint.Win.Spread.ResetOption.None))
            pi.SmartPrintRules = printRules
            With pi
                .ZoomFactor = 1
                .FirstPageNumber = 1
                ' The combo index + 1 is compared with the text cases: index 0 is Portrait, 1 is
                ' Landscape and 2 is Auto. Any other index leaves the orientation as it was.
                Select Case objORIENTATION.cboText.SelectedIndex + 1
                    Case "1" : .Orientation = FarPoint.Win.Spread.PrintOrientation.Portrait
                    Case "2" : .Orientation = FarPoint.Win.Spread.PrintOrientation.Landscape
                    Case "3" : .Orientation = FarPoint.Win.Spread.PrintOrientation.Auto
                End Select
                .PrintType = FarPoint.Win.Spread.PrintType.CurrentPage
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

                ' Index 0 to 3 maps to Horizontal, Vertical, Both and None in that order.
                Select Case objCENTERING.cboText.SelectedIndex + 1
                    Case "1" : .Centering = FarPoint.Win.Spread.Centering.Horizontal
                    Case "2" : .Centering = FarPoint.Win.Spread.Centering.Vertical
                    Case "3" : .Centering = FarPoint.Win.Spread.Centering.Both
                    Case "4" : .Centering = FarPoint.Win.Spread.Centering.None
                End Select
                .RepeatColStart = -1
                .RepeatColEnd = -1
                .RepeatRowStart = -1
                .RepeatRowEnd = objREPEATROWEND.Data
                .SmartPrintPagesTall = 100
                .SmartPrintPagesWide = 1
                .HeaderHeight = -1
                .FooterHeight = -1
                .PrintToPdf = False
                .PdfWriteMode = FarPoint.Win.Spread.PdfWriteMode.[New]
                .PdfWriteTo = FarPoint.Win.Spread.PdfWriteTo.[Default]
                ' The margin fields are assigned as typed. A non-numeric margin throws here and
                ' ends up in the Catch.
                .Margin.Top = objMARGINTOP.Data
                .Margin.Bottom = objMARGINBOTTON.Data
                ' This later assignment replaces the earlier False, so the print dialog is shown.
                .ShowPrintDialog = True
            End With
            vS1.Sheets(vS1.ActiveSheetIndex).PrintInfo = pi
        Catch ex As Exception
            MsgLogBox(ex)

        End Try
    End Sub
#End Region

#Region "그룹트리"
    Private Function GroupDisplay() As Boolean
    End Function
#End Region


    Private Sub objFONTSTYLE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles objFONTSTYLE.Load

    End Sub

    Private Sub objCOL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles objCOL.Load

    End Sub
End Class
