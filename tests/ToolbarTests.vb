Imports NPOI.HSSF.UserModel

''' <summary>
''' The B_PFP1 toolbar on report screens that hold data: 변환 ▸ Excel (SaveExcel of the sheet) on a knitting report
''' and the 변환 button (modExcel.ExportExcel with the title) and the selection preview on a print screen; the files
''' are read back with NPOI.
''' The save dialogs are answered with the name they propose, in My Documents.
''' </summary>
Public Class ToolbarTests
    ''' <summary>
    ''' Reads the first sheet of an .xls with NPOI's HSSF reader and returns the trimmed text of
    ''' each A1-style reference, in the order given; GetRow gives null for a row that was never
    ''' written, so asking for such a cell fails.
    ''' </summary>
    Private Function Cells(ByVal File As String, ByVal ParamArray Refs() As String) As String()
        Using Fs As New IO.FileStream(File, IO.FileMode.Open, IO.FileAccess.Read)
            Dim Ws = New HSSFWorkbook(Fs).GetSheetAt(0)
            Return Refs.Select(Function(x)
                                   Dim A As New NPOI.SS.Util.CellReference(x)
                                   Return Ws.GetRow(A.Row).GetCell(A.Col).ToString().Trim()
                               End Function).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub ExcelExportWritesTheSheetUnderTheProposedNameAndSaysExcelIsMissing()
        ' The rows are keyed by one day and the group code KDTB, so these deletes, repeated in
        ' Finally, clear what the test inserts and any rows an aborted run left behind.
        Exec("DELETE FROM MK_KNIT_ROLL WHERE ROLL_DATE = '20301217'")
        Exec("DELETE FROM MK_TEXTILE_GROUP WHERE TG_CODE = 'KDTB'")
        Exec("INSERT INTO MK_TEXTILE_GROUP (TG_CODE, TG_NAME) VALUES ('KDTB', 'KDT베이스')")
        Exec("INSERT INTO MK_KNIT_ROLL (ROLL_DATE, AB, DEPT, FT_NAME2, MACH_NAME, TG_CODE, TF_NAME, TFS_NAME, YARN_GUBUN, COMBO_NAME, LOT_NO, " &
             "COM_NAME, STYLE_NO, LL_F, LL_T, ROLL_KG, WEIGHT) VALUES " &
             "('20301217', 'A', 'X1', '1과', 'M-01', 'KDTB', '싱글', '저지', '면', '면30/1', 'L1', 'NIKE', 'KDS-B', '295/300', '/', 25, 24.5), " &
             "('20301217', 'A', 'X1', '1과', 'M-01', 'KDTB', '싱글', '저지', '면', '면30/1', 'L1', 'NIKE', 'KDS-B', '295/300', '/', 25, 25.5), " &
             "('20301217', 'B', 'X1', '1과', 'M-02', 'KDTB', '싱글', '저지', '면', '면30/1', 'L1', 'NIKE', 'KDS-B', '290/300', '/', 25, 26)")
        ' The ^-separated argument carries the date, the style KDS-B and the group KDTB of the
        ' inserted rows.
        Dim F = DirectCast(Open("P_RPT_KNIT_RUNNING_WEIGHT_MANAGEMENT", "20301217^KDS-B^^^KDTB^^1^홍길동"), B_PFP1)
        Dim File = ""
        Try
            OnUi(Sub()
                     ' The save dialog is answered with the name it proposes, so FileName read
                     ' right after the click is the file that was written.
                     F.tsbSub111.PerformClick()
                     File = F.sfdMain1.FileName
                 End Sub)
            Assert.Matches("^\[P_RPT_KNIT_RUNNING_WEIGHT_MANAGEMENT\]_\d{14}\.xls$", IO.Path.GetFileName(File))
            ' Two M-01 rolls weigh 24.5 + 25.5 = 50 and one M-02 roll weighs 26; the total row
            ' shows 3 rolls and 76, which is summed from WEIGHT rather than ROLL_KG (that would be
            ' 75), and 76 / 3 = 25.33 shows as 25.3.
            Assert.Equal({"싱글", "M-01", "2", "50", "M-02", "계", "3", "76", "25.3"},
                         Cells(File, "A17", "F17", "H17", "I17", "F18", "A19", "H19", "I19", "J19"))
            Assert.Contains(Messages, Function(m) m.Contains("Excel로 불러 오시겠습니까?"))
            Assert.Contains(Messages, Function(m) m.Contains("설치된 Excel이 없습니다."))
        Finally
            Close(F)
            ' File stays empty if the click failed before a name was set, so only a written file
            ' is deleted.
            If File <> "" Then IO.File.Delete(File)
            Exec("DELETE FROM MK_KNIT_ROLL WHERE ROLL_DATE = '20301217'")
            Exec("DELETE FROM MK_TEXTILE_GROUP WHERE TG_CODE = 'KDTB'")
        End Try
    End Sub

    <Fact>
    Public Sub ConvertExportWritesTheTitledSheetAndSelectionPreviewPrintsTheSelection()
        Exec("DELETE FROM DYE_OUT_DIRECTION WHERE OUT_DATE = '20301218'")
        Exec("INSERT INTO DYE_OUT_DIRECTION (OUT_DATE, BSEL, PART, TEAM, BUYER, STNO, CNAME, USELNAME, ROLL_QTY, YDS, KG, UNIT_PRICE) " &
             "VALUES ('20301218', '1', '001', '001', 'BUYER-B', 'ST-B', 'RED', 'BODY', 10, 500.5, 120.25, 2.5), " &
             "('20301218', '1', '001', '001', 'BUYER-B', 'ST-B', 'BLUE', 'TRIM', 5, 250, 20.5, 2.5)")
        Dim Docs = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ' Listing the files already present lets Except isolate the one this export writes.
        Dim Before = IO.Directory.GetFiles(Docs, "POUTPUTDIRECTION_*.xls")
        Dim F = DirectCast(Open("P_OUTPUT_DIRECTION", "20301218^^^^^^001^001^"), B_PFP1)
        Dim Files As String() = {}
        Try
            ' PerformButtonClick presses the split button's main part, not its drop-down.
            OnUi(Sub() F.tsbSub1.PerformButtonClick())
            Files = IO.Directory.GetFiles(Docs, "POUTPUTDIRECTION_*.xls").Except(Before).ToArray()
            Assert.Single(Files)
            ' BLUE lands above RED although it was inserted second; the totals are 10 + 5 = 15
            ' rolls and 500.5 + 250 = 750.5 yards, shown as 751, and R12 holds 750.5 × 2.5 =
            ' 1,876.25, yards times unit price.
            Assert.Equal({"POUTPUTDIRECTION", "본작업 영업 1부 1팀 출고(선적) 지시서", "BUYER-B", "BLUE", "RED", "15", "751", "1,876.25"},
                         Cells(Files(0), "A1", "E3", "A10", "E10", "E11", "N12", "O12", "R12"))
            Assert.Contains(Messages, Function(m) m.Contains("저장되었습니다."))

            ' The selection preview prints the cells from the selection's anchor to its lead, from the
            ' preview's printer button, with no print dialog; its Close prints nothing.
            Dim Info As FarPoint.Win.Spread.PrintInfo = Nothing
            Dim Pages As Integer() = {0, 0}
            OnUi(Sub()
                     Dim G = DirectCast(F.objPRT, FarPoint.Win.Spread.FpSpread)
                     ' A drag is simulated by calling Control's protected mouse handlers through
                     ' reflection, 3 pixels inside each cell; pressing at row 7, column 13 and
                     ' releasing at row 9, column 17 gives the range checked below.
                     For Each Step1 In {Tuple.Create("OnMouseDown", 7, 13), Tuple.Create("OnMouseMove", 9, 17), Tuple.Create("OnMouseUp", 9, 17)}
                         Dim R = G.CellBounds(Step1.Item2, Step1.Item3)
                         GetType(Control).GetMethod(Step1.Item1, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(G, {New MouseEventArgs(MouseButtons.Left, 1, R.X + 3, R.Y + 3, 0)})
                     Next
                     For K = 0 To 1
                         ' A fresh PreviewPrintController for each run counts only the pages that
                         ' run actually prints.
                         Dim Counter As New Drawing.Printing.PreviewPrintController()
                         G.PagePrintController = Counter
                         ' The first run presses Print in the preview and prints one page; the
                         ' second gives no answer and prints none.
                         Answer = If(K = 0, "Print", Nothing)
                         F.tsbSub12.PerformClick()
                         Pages(K) = Counter.GetPreviewPageInfo().Length
                     Next
                     Info = G.Sheets(0).PrintInfo
                 End Sub)
            Assert.Equal({"CellRange", "13", "17", "7", "9"}, {Info.PrintType.ToString, CStr(Info.ColStart), CStr(Info.ColEnd), CStr(Info.RowStart), CStr(Info.RowEnd)})
            Assert.Equal({1, 0}, Pages)
            Assert.Contains(Messages, Function(m) m.StartsWith("PrintPreviewDialog"))
            Assert.DoesNotContain(Messages, Function(m) m.StartsWith("PrintDialog"))
        Finally
            ' Answer was set inside the UI call, so it is cleared here even when an assertion
            ' fails.
            Answer = Nothing
            Close(F)
            For Each X In Files
                IO.File.Delete(X)
            Next
            Exec("DELETE FROM DYE_OUT_DIRECTION WHERE OUT_DATE = '20301218'")
        End Try
    End Sub
End Class
