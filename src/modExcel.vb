Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Module modExcel
    ''' <summary>
    ''' 검색된 시트(ActiveSheet)의 값과 병합을 제목(HeadTitle)과 함께 Excel 파일(.xls)로 변환합니다.
    ''' Lspace / Tspace 는 왼쪽 / 위쪽에 비워 둘 열 / 행의 수 입니다 ("" 이면 0).
    ''' 제목은 자료의 열 너비로 병합되고, 자료는 제목 아래 한 행을 띄고 시작합니다.
    ''' </summary>
    Public Sub ExportExcel(ByVal spd_Control As FarPoint.Win.Spread.FpSpread, ByVal HeadTitle As String, ByVal Lspace As String, ByVal Tspace As String)
        Dim sfd As New SaveFileDialog
        Dim L As Integer = CInt(Val(Lspace))
        Dim T As Integer = CInt(Val(Tspace))

        Try
            With sfd
                .DefaultExt = "xls"
                .Filter = "Excel 파일|*.xls"
                .FilterIndex = 0
                .AddExtension = True
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                .FileName = Trim(HeadTitle) & "_" & SQLServer_Now() & ".xls"
                .Title = "Excel 변환"
            End With
            If sfd.ShowDialog <> DialogResult.OK Then Exit Sub

            Dim sht As FarPoint.Win.Spread.SheetView = spd_Control.ActiveSheet
            Dim nRow As Integer = sht.NonEmptyRowCount
            Dim nCol As Integer = sht.NonEmptyColumnCount
            Dim wb As New HSSFWorkbook
            Dim ws As ISheet = wb.CreateSheet("Sheet1")

            '-- 제목
            Dim fnt As IFont = wb.CreateFont()
            fnt.IsBold = True
            fnt.FontHeightInPoints = 14
            Dim sty As ICellStyle = wb.CreateCellStyle()
            sty.SetFont(fnt)
            sty.Alignment = HorizontalAlignment.Center
            Dim cel As ICell = ws.CreateRow(T).CreateCell(L)
            cel.SetCellValue(Trim(HeadTitle))
            cel.CellStyle = sty
            If nCol > 1 Then ws.AddMergedRegion(New CellRangeAddress(T, T, L, L + nCol - 1))

            '-- 자료 (숫자는 숫자로, 그 밖은 표시 문자열로)
            For r As Integer = 0 To nRow - 1
                Dim xr As IRow = ws.CreateRow(T + 2 + r)
                For c As Integer = 0 To nCol - 1
                    Dim sp As FarPoint.Win.Spread.Model.CellRange = sht.GetSpanCell(r, c)
                    If Not sp Is Nothing AndAlso sp.Row = r AndAlso sp.Column = c AndAlso sp.RowCount * sp.ColumnCount > 1 Then
                        ws.AddMergedRegion(New CellRangeAddress(T + 2 + r, T + 2 + r + sp.RowCount - 1, L + c, L + c + sp.ColumnCount - 1))
                    End If

                    Dim v As Object = sht.GetValue(r, c)
                    If IsNothing(v) Then Continue For
                    Select Case Type.GetTypeCode(v.GetType)
                        Case TypeCode.Byte, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                            xr.CreateCell(L + c).SetCellValue(CDbl(v))
                        Case Else
                            xr.CreateCell(L + c).SetCellValue(sht.Cells(r, c).Text)
                    End Select
                Next
            Next

            '-- 열 너비 (pixel -> 1/256 문자)
            For c As Integer = 0 To nCol - 1
                ws.SetColumnWidth(L + c, Math.Min(255 * 256, CInt(sht.Columns(c).Width * 256 / 7)))
            Next

            Using fs As New IO.FileStream(sfd.FileName, IO.FileMode.Create)
                wb.Write(fs)
            End Using
            Call MsgBoxEx("저장되었습니다." & vbCrLf & sfd.FileName, _MSG_STYLE.OKOnly, "Excel 변환", Nothing, Nothing, "", "", "")
        Catch ex As Exception
            Call MsgLogBox(ex)
        Finally
            sfd.Dispose()
        End Try
    End Sub
End Module
