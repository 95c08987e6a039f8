Imports System.Reflection
Imports FarPoint.Win.Spread
Imports NPOI.HSSF.UserModel

''' <summary>
''' The template designer P_REPORT, started as the menu program starts it: an Excel sheet imported,
''' formatted, saved as a template with its print settings in T_REPORT, and reopened from the list.
''' </summary>
Public Class ReportDesignerTests
    Private Const Name As String = "A_BASE_DESIGNER_TEST"

    Private Sub Mouse(ByVal Grid As FpSpread, ByVal Method As String, ByVal Row As Integer, ByVal Col As Integer)
        Dim R = Grid.CellBounds(Row, Col)
        GetType(Control).GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Grid, {New MouseEventArgs(MouseButtons.Left, 1, R.X + 3, R.Y + 3, 0)})
    End Sub

    Private Function Values(ByVal Read As Func(Of String())) As String()
        Dim V As String() = Nothing
        OnUi(Sub() V = Read())
        Return V
    End Function

    <Fact>
    Public Sub ImportedSheetIsSavedAsTemplateWithSettingsAndReopens()
        Dim Xls = IO.Path.Combine(IO.Path.GetTempPath(), Name & ".xls")
        Dim Wb As New HSSFWorkbook
        Dim Ws = Wb.CreateSheet("Sheet1")
        Ws.CreateRow(0).CreateCell(0).SetCellValue("월간 보고서")
        For r = 1 To 3
            Ws.CreateRow(r).CreateCell(0).SetCellValue("ITEM" & r)
            Ws.GetRow(r).CreateCell(1).SetCellValue(r * 1.5)
        Next
        Using Fs As New IO.FileStream(Xls, IO.FileMode.Create)
            Wb.Write(Fs)
        End Using
        Dim Xml = IO.Path.Combine(Application.StartupPath, Name & ".xml")
        IO.File.Delete(Xml)
        Exec("DELETE FROM T_REPORT WHERE REPORT_NAME = @P0", Name)

        Dim F = DirectCast(Open("P_REPORT"), P_REPORT)
        Try
            Dim Grid = DirectCast(F.Controls.Find("vS1", True)(0), FpSpread)
            ' 저장 | 미리보기 | 삭제, in their designed places.
            Dim Lefts As Integer() = Nothing
            OnUi(Sub() Lefts = {F.objREPORTSAVE.Left, F.objPRINT.Left, F.objREPORTDELETE.Left})
            Assert.Equal(Lefts.OrderBy(Function(x) x), Lefts)
            OnUi(Sub()
                     F.ofdExcel.FileName = Xls
                     F.objIMPORTEXCEL.PerformClick()
                 End Sub)
            Assert.Equal({"3", "5"}, Values(Function() {F.objCOL.Data, F.objROW.Data}))

            ' Select B3:B4 with the mouse, apply bold, right aligned, two decimals, then click a cell to read it back.
            OnUi(Sub()
                     Mouse(Grid, "OnMouseDown", 2, 1)
                     Mouse(Grid, "OnMouseMove", 3, 1)
                     Mouse(Grid, "OnMouseUp", 3, 1)
                     F.objFONTSIZE.Data = "11"
                     F.objFONT.Data = "굴림"
                     F.objFONTSTYLE.cboText.SelectedIndex = 1
                     F.objFONTSORT.cboText.SelectedIndex = 3
                     F.objFONTTYPE.cboText.SelectedIndex = 0
                     F.objPLACES.Data = "2"
                     F.objWIDTH.Data = "90"
                     F.objHEIGHT.Data = "24"
                     F.btnOK.PerformClick()
                     F.objFONTSTYLE.cboText.SelectedIndex = 0
                     F.objFONTSORT.cboText.SelectedIndex = 0
                     Mouse(Grid, "OnMouseDown", 3, 1)
                 End Sub)
            Assert.Equal({"Bold", "Right", "NumberCellType", "90", "24"}, Values(Function() {F.objFONTSTYLE.cboText.Text,
                         F.objFONTSORT.cboText.Text, F.objFONTTYPE.cboText.Text, F.objWIDTH.Data, F.objHEIGHT.Data}))

            ' An empty name writes nothing; the name writes the template and its T_REPORT row.
            OnUi(Sub() F.objREPORTSAVE.PerformClick())
            Assert.Contains(Messages, Function(m) m.StartsWith("MessageBoxForm"))
            Assert.False(IO.File.Exists(IO.Path.Combine(Application.StartupPath, ".xml")))
            OnUi(Sub()
                     F.objREPORTNAME.Data = Name
                     F.objORIENTATION.cboText.SelectedIndex = 1
                     F.objCENTERING.cboText.SelectedIndex = 2
                     F.objSELECTION.cboText.SelectedIndex = 2
                     F.objREPORTSAVE.PerformClick()
                 End Sub)
            Assert.True(IO.File.Exists(Xml))
            Dim Row = Query("SELECT MARGIN_TOP, MARGIN_BOTTON, REPEATROWEND, ORIENTATION, CENTERING, SELECTION FROM T_REPORT WHERE REPORT_NAME = @P0", Name)
            Assert.Equal(1, Row.Rows.Count)
            Assert.Equal({75.0, 35, -1, 2, 3, 3}, Row.Rows(0).ItemArray.Select(Function(v) CDbl(v)).ToArray())
            Dim MarginTop = Function() CDbl(Query("SELECT MARGIN_TOP FROM T_REPORT WHERE REPORT_NAME = @P0", Name).Rows(0)(0))

            ' A margin that is no number is refused before anything is written: the saved row stays.
            OnUi(Sub()
                     F.objMARGINTOP.Data = "7O"
                     F.objREPORTSAVE.PerformClick()
                     F.objMARGINTOP.Data = "75"
                 End Sub)
            Assert.Equal(75.0, MarginTop())

            ' Reopen from the list: the template's cells and the stored settings come back.
            OnUi(Sub()
                     Grid.ActiveSheet.Reset()
                     F.objORIENTATION.cboText.SelectedIndex = 0
                     F.objCENTERING.cboText.SelectedIndex = 0
                     F.objREPORTNAME.Data = ""
                     Dim I = Enumerable.Range(0, F.vS2.ActiveSheet.RowCount).First(Function(r) F.vS2.ActiveSheet.Cells(r, 1).Text = Name)
                     Mouse(F.vS2, "OnMouseDoubleClick", I, 1)
                 End Sub)
            Assert.Equal({Name, "1", "2", "2", "월간 보고서", "3.00", "4.50", "Bold"}, Values(Function() {F.objREPORTNAME.Data,
                         CStr(F.objORIENTATION.cboText.SelectedIndex), CStr(F.objCENTERING.cboText.SelectedIndex),
                         CStr(F.objSELECTION.cboText.SelectedIndex), Grid.ActiveSheet.Cells(0, 0).Text, Grid.ActiveSheet.Cells(2, 1).Text,
                         Grid.ActiveSheet.Cells(3, 1).Text, Grid.ActiveSheet.Cells(2, 1).Font.Style.ToString}))

            ' A template that can't be written (a folder holds its name) is reported, and its row stays as it was.
            IO.File.Delete(Xml)
            IO.Directory.CreateDirectory(Xml)
            Messages.Clear()
            OnUi(Sub()
                     F.objMARGINTOP.Data = "60"
                     F.objREPORTSAVE.PerformClick()
                 End Sub)
            Assert.NotEmpty(Messages)
            Assert.Equal(75.0, MarginTop())
        Finally
            Close(F)
            Exec("DELETE FROM T_REPORT WHERE REPORT_NAME = @P0", Name)
            If IO.Directory.Exists(Xml) Then IO.Directory.Delete(Xml)
            IO.File.Delete(Xml)
        End Try
    End Sub
End Class
