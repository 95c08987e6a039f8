' Helpers for the SpreadP1 grid control and its sheet views. SPR_SET applies the shared font,
' colours, selection, freezing and row count to the active sheet, SPR_SET_CHILD styles child
' sheets by their parent relation, SPR_KEY binds keys, SPR_CLEAR blanks rows and SPR_END shows the
' grid. The get and set helpers take the column before the row and swap them for the Spread calls.
' getData and setData work on cell values, getCell and setCell on cell Tags, and all set helpers
' share one rule for DBNull and Style formatting.
Imports FarPoint.Win
Module M_SPREAD
    Public Sub SPR_SET(ByRef spr As SpreadP1, _
                       Optional ByVal ColsFrozen As Integer = 0, _
                       Optional ByVal RowsFrozen As Integer = 0, _
                       Optional ByVal MaxRows As Integer = 1, _
                       Optional ByVal OperationMode As FarPoint.Win.Spread.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect, _
                       Optional ByVal Lock As Boolean = False, _
                       Optional ByVal DefaultRowHeight As Boolean = True, _
                       Optional ByVal HeaderTextMode As Boolean = False, _
                       Optional ByVal RetainSelectionBlock As Boolean = False)
        ' Rows.Count is assigned MaxRows again as the last statement, and that assignment decides
        ' the final count.
        If MaxRows = 0 Then spr.ActiveSheet.Rows.Count = 1
        spr.Font = New Font("MS Sans Serif", 8, GraphicsUnit.Point)
        spr.ActiveSheet.DefaultStyle.Font = New Font("MS Sans Serif", 8, GraphicsUnit.Point)

        If DefaultRowHeight = True Then
            spr.ActiveSheet.SetRowHeight(-1, M_CTR.cSprRowHeight)
        End If
        ' With HeaderTextMode set, column headers get a plain text cell type as their default.
        If HeaderTextMode Then
            Dim celltALIGN As New Spread.CellType.TextCellType
            spr.ActiveSheet.ColumnHeader.DefaultStyle.CellType = celltALIGN
        End If
        spr.ActiveSheet.GrayAreaBackColor = M_CTR.cSprGreyAreaBackColor
        spr.ActiveSheet.SelectionBackColor = M_CTR.cSprSelectionBackColor
        ' The top-level sheet uses SelectionRenderer while SPR_SET_CHILD uses SelectionColors, so
        ' the two kinds of sheet show selection differently.
        spr.ActiveSheet.SelectionStyle = Spread.SelectionStyles.SelectionRenderer
        spr.ActiveSheet.OperationMode = OperationMode
        spr.ActiveSheet.FrozenColumnCount = ColsFrozen
        spr.ActiveSheet.FrozenRowCount = RowsFrozen
        spr.ActiveSheet.DefaultStyle.VerticalAlignment = Spread.CellVerticalAlignment.Center
        spr.ActiveSheet.DefaultStyle.Locked = Lock
        spr.RetainSelectionBlock = RetainSelectionBlock
        spr.ActiveSheet.Rows.Count = MaxRows
    End Sub
    ''' <summary>
    ''' Every child sheet gets locked cells, blank row headers, centred column headers and Normal
    ''' operation mode, and then its parent relation name picks extra styling. Names other than "R1"
    ''' and "R2" keep only the common styling.
    ''' </summary>
    Public Sub SPR_SET_CHILD(ByVal sv As Spread.SheetView)
        sv.DataAutoCellTypes = True
        sv.DefaultStyle.Font = New Font("MS Sans Serif", 8, GraphicsUnit.Point)
        sv.SetRowHeight(-1, M_CTR.cSprRowHeight)
        sv.GrayAreaBackColor = M_CTR.cSprGreyAreaBackColor
        sv.SelectionBackColor = M_CTR.cSprSelectionBackColor
        sv.SelectionStyle = Spread.SelectionStyles.SelectionColors


        sv.RowHeader.AutoText = Spread.HeaderAutoText.Blank
        sv.ColumnHeader.DefaultStyle.HorizontalAlignment = Spread.CellHorizontalAlignment.Center
        sv.ColumnHeader.DefaultStyle.VerticalAlignment = Spread.CellVerticalAlignment.Center
        sv.OperationMode = Spread.OperationMode.Normal
        sv.DataAutoSizeColumns = False
        sv.DefaultStyle.Locked = True

        ' Each branch gives the column header, row header and corner one relation colour and sets
        ' its own cell background. It then sets every existing row to height 25, overriding the
        ' height set above. Only "R1" also inserts one column at index 0, which shifts the
        ' existing columns right by one.
        Select Case sv.ParentRelationName
            Case "R1"
                sv.Columns.Add(0, 1)
                sv.ColumnHeader.DefaultStyle.BackColor = M_CTR.cRelation1HeaderColor
                sv.RowHeader.DefaultStyle.BackColor = M_CTR.cRelation1HeaderColor
                sv.SheetCornerStyle.BackColor = M_CTR.cRelation1HeaderColor
                sv.DefaultStyle.BackColor = Color.LightCyan
                For i As Integer = 0 To sv.RowCount - 1
                    sv.Rows(i).Height = 25

                Next
            Case "R2"
                sv.ColumnHeader.DefaultStyle.BackColor = M_CTR.cRelation2HeaderColor
                sv.RowHeader.DefaultStyle.BackColor = M_CTR.cRelation2HeaderColor
                sv.SheetCornerStyle.BackColor = M_CTR.cRelation2HeaderColor
                sv.DefaultStyle.BackColor = Color.MintCream
                For i As Integer = 0 To sv.RowCount - 1
                    sv.Rows(i).Height = 25

                Next
        End Select
    End Sub
    ''' <summary>
    ''' Binds KeyCode, with no modifier keys, to Action in the input map used while focus is inside
    ''' the control.
    ''' </summary>
    Public Sub SPR_KEY(ByRef spr As SpreadP1, ByVal KeyCode As System.Windows.Forms.Keys, ByVal Action As Object)

        Dim im As New Spread.InputMap
        im = spr.GetInputMap(Spread.InputMapMode.WhenAncestorOfFocused)
        im.Put(New Spread.Keystroke(KeyCode, Keys.None), Action)
        'http://www.gcpowertools.com/support/help/HTML/SS052/T_FarPoint_Win_Spread_KeyboardCommand.htm
    End Sub

    ''' <summary>
    ''' When MaxRow is given, the sheet is resized first. If the sheet already holds every target
    ''' row, ClearRange clears only their data across all columns. Otherwise the sheet is emptied
    ''' and rebuilt with row+rowCount blank rows, which also wipes the rows before row: with 5 rows,
    ''' row=3 and rowCount=4, 7 exceeds 5, so the sheet becomes 7 empty rows. A rowCount of 0 or
    ''' less clears nothing.
    ''' </summary>
    Public Sub SPR_CLEAR(ByRef spr As SpreadP1, ByVal row As Integer, ByVal rowCount As Integer, Optional ByVal MaxRow As Integer = -1)
        If MaxRow > -1 Then spr.ActiveSheet.RowCount = MaxRow

        If rowCount > 0 Then
            If spr.ActiveSheet.RowCount >= row + rowCount Then
                spr.ActiveSheet.ClearRange(row, 0, rowCount, spr.ActiveSheet.ColumnCount, True)
            Else
                spr.ActiveSheet.RowCount = 0
                spr.ActiveSheet.RowCount = row + rowCount
            End If
        End If

        ' Afterwards the text colour of every cell is reset to black; this is skipped when the
        ' sheet has no rows.
        If spr.ActiveSheet.RowCount > 0 Then spr.ActiveSheet.Cells(0, 0, spr.ActiveSheet.RowCount - 1, spr.ActiveSheet.ColumnCount - 1).ForeColor = Color.Black

    End Sub
    Public Sub SPR_END(ByRef spr As SpreadP1)
        With spr
            .Visible = True
            .Enabled = True
            .Refresh()
        End With

    End Sub
    ''' <summary>
    ''' The column comes before the row here, the reverse of GetValue's order.
    ''' </summary>
    Public Function getData(ByVal fpsA As SpreadP1, ByVal Col As Integer, ByVal Row As Integer) As Object
        Return fpsA.ActiveSheet.GetValue(Row, Col)
    End Function
    ''' <summary>
    ''' Reads the cell's Tag, where setCell and setCellRow write, not the displayed value.
    ''' </summary>
    Public Function getCell(ByVal fpsA As SpreadP1, ByVal Col As Integer, ByVal Row As Integer) As Object
        Return fpsA.ActiveSheet.Cells(Row, Col).Tag
    End Function
    ''' <summary>
    ''' With UseCheck False, DBNull becomes an empty string and a non-empty Style formats the value.
    ''' Numeric input goes through CDbl, so "1234.5" with "#,##0.00" becomes "1,234.50" under a
    ''' culture that groups with commas. Other non-empty text is formatted as a string. An empty
    ''' Style stores the value unchanged.
    ''' </summary>
    Public Sub setData(ByVal fpsA As SpreadP1, ByVal Col As Integer, ByVal Row As Integer, ByVal Value As Object, Optional ByVal Style As String = "", Optional UseCheck As Boolean = False)
        If UseCheck = False Then
            If IsDBNull(Value) Then Value = ""

            If IsNumeric(Value) And Style <> "" Then
                Value = Format(CDbl(Value), Style)
            ElseIf CStr(Value) <> "" And Style <> "" Then
                Value = Format(CStr(Value), Style)
            End If
        Else
            ' With UseCheck True the cell becomes a checkbox that uses one resource image for all
            ' its false states and one for all its true states. The value must convert with CInt:
            ' 0 becomes False and any positive number becomes True, while a negative number is
            ' stored unchanged.
            Dim celltype As New FarPoint.Win.Spread.CellType.CheckBoxCellType
            celltype.Picture.False = My.Resources.riB_NO
            celltype.Picture.FalseDisabled = My.Resources.riB_NO
            celltype.Picture.FalsePressed = My.Resources.riB_NO
            celltype.Picture.True = My.Resources.riB_YES
            celltype.Picture.TrueDisabled = My.Resources.riB_YES
            celltype.Picture.TruePressed = My.Resources.riB_YES
            fpsA.ActiveSheet.Cells(Row, Col).CellType = celltype
            If CInt(Value) = 0 Then Value = False
            If CInt(Value) > 0 Then Value = True
        End If
        fpsA.ActiveSheet.SetValue(Row, Col, Value)
    End Sub
    Public Sub setCell(ByVal fpsA As SpreadP1, ByVal Col As Integer, ByVal Row As Integer, ByVal Value As Object, Optional ByVal Style As String = "")
        If IsDBNull(Value) Then Value = ""
        If IsNumeric(Value) And Style <> "" Then
            Value = Format(CDbl(Value), Style)
        ElseIf CStr(Value) <> "" And Style <> "" Then
            Value = Format(CStr(Value), Style)
        End If

        ' Only the Tag is written, so the visible cell content stays as it was.
        fpsA.ActiveSheet.Cells(Row, Col).Tag = Value
    End Sub
    ''' <summary>
    ''' Formats the value once with the same rules as setData and writes it into column Col of every
    ''' row; on a sheet with no rows nothing is written.
    ''' </summary>
    Public Sub setDataRow(ByVal fpsA As SpreadP1, ByVal Col As Integer, ByVal Value As Object, Optional ByVal Style As String = "")
        Dim i As Integer = 0
        If IsDBNull(Value) Then Value = ""
        If IsNumeric(Value) And Style <> "" Then
            Value = Format(CDbl(Value), Style)
        ElseIf CStr(Value) <> "" And Style <> "" Then
            Value = Format(CStr(Value), Style)
        End If
        For i = 0 To fpsA.ActiveSheet.RowCount - 1

            fpsA.ActiveSheet.SetValue(i, Col, Value)
        Next
    End Sub
    ''' <summary>
    ''' Works the same as setDataRow but writes the formatted value into each row's Tag instead of
    ''' its displayed value.
    ''' </summary>
    Public Sub setCellRow(ByVal fpsA As SpreadP1, ByVal Col As Integer, ByVal Value As Object, Optional ByVal Style As String = "")
        Dim i As Integer = 0
        If IsDBNull(Value) Then Value = ""
        If IsNumeric(Value) And Style <> "" Then
            Value = Format(CDbl(Value), Style)
        ElseIf CStr(Value) <> "" And Style <> "" Then
            Value = Format(CStr(Value), Style)

        End If
        For i = 0 To fpsA.ActiveSheet.RowCount - 1
            fpsA.ActiveSheet.Cells(i, Col).Tag = Value
        Next
    End Sub
End Module
