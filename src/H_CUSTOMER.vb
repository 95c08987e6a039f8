''' <summary>
''' Customer lookup dialog that fills the main spread with code and name rows from a stored
''' procedure, on load and whenever the user clicks an initial in the side spread. Confirming a row
''' hands "[code] name" back to the caller through the pipe object, then closes the form. The
''' constructor must receive that pipe, because the result travels in its RetValue. DATA_SEARCH01
''' reads the sort head W1_Head, which header double-clicks change, and the start and end words that
''' vS2_Check takes from the selected row of vS2. In multi-select mode, all checked rows are joined
''' into one "[code]name;" string instead.
''' </summary>
Public Class H_CUSTOMER
    Inherits B_HELP2

    ''' <summary>
    ''' Row count of the latest search; it sizes both the spread and the a_CUSTOMER array.
    ''' </summary>
    Dim Dsu01 As Integer

    ''' <summary>
    ''' One record per loaded row, at the same index as its row in vS1, rebuilt on every search.
    ''' </summary>
    Dim a_CUSTOMER() As T_CUSTOMER.T_CUSTOMER_AREA 'Q
    Dim W_CUSTOMER As T_CUSTOMER.T_CUSTOMER_AREA 'Q

    Dim wGCHK As String

    Public Sub New(ByRef Value As Peace.C_Pipe, GCHK As String)

        '디자인 타임 지원에 'Me.InitializeComponent()' 호출이 필요합니다.

        Me.InitializeComponent()
        ttpMain.SetToolTip(vS2, "선택한 문자로 시작하는 항목을 검색합니다")
        wGCHK = GCHK
        ' The form registers itself as the pipe's response, so the caller can read RetValue after
        ' the form closes.
        Pipe = Value
        Pipe.Response = Me

    End Sub
    Private Sub B_HELP2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        M_SPREAD.SPR_SET(vS1, 0, 0, 1, FarPoint.Win.Spread.OperationMode.RowMode, True, True, False, False)
        ' vS2 gets 41 rows, indices 0 to 40, which vS2_Check relies on when it treats row 40 as
        ' the last.
        M_SPREAD.SPR_SET(vS2, 0, 0, 41, FarPoint.Win.Spread.OperationMode.SingleSelect, True, True, False, False)

        Me.Text = My.rs.Name.rsH_Customer & "[H_CUSTOMER]"

        MenuEnabled = False
        Me.MultiSelect = False

        ' Head_No 2 is used on first load; double-clicking the code header switches it to 1.
        W1_Head = 2
        DATA_SEARCH01(W1_Head)

    End Sub

    Public Overridable Sub btnBR1_Click(sender As Object, e As EventArgs) Handles btnBR1.Click
        Dim wRow1 As Integer = vS1.ActiveSheet.ActiveRowIndex
        Dim I, J As Integer

        If Me.MultiSelect Then

            Dim wStr1 As String = ""
            J = 0

            ' Column 0 holds the check flag "1", and rows with a blank code are skipped, so two
            ' checked rows give "[A]x;[B]y;".
            For I = 0 To vS1.ActiveSheet.RowCount - 1
                If M_SPREAD.getData(vS1, 0, I) = "1" And M_SPREAD.getData(vS1, 1, I) <> "" Then
                    wStr1 &= "[" & M_SPREAD.getData(vS1, 1, I) & "]" & M_SPREAD.getData(vS1, 2, I) & ";"
                    J += 1
                End If
            Next

            Pipe.RetValue = wStr1
            Me.Close()

        Else

            ' A blank code means an empty row, so nothing is returned and the form stays open.
            If M_SPREAD.getData(vS1, 0, wRow1) <> "" Then
                Pipe.RetValue = "[" & Trim(M_SPREAD.getData(vS1, 0, wRow1)) & "] " & Trim(M_SPREAD.getData(vS1, 1, wRow1))
                Me.Close()
            End If
        End If

    End Sub

    Private Sub btnBL1_Click(sender As Object, e As EventArgs) Handles btnSearch.Click, objSearch.KeyDown

    End Sub

    Private Sub vS_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) _
    Handles vS1.CellDoubleClick
        If Me.MultiSelect Then
            If sender.Equals(vS1) Then

                ' Row -1 is the header; header columns other than 1 and 2 keep the current W1_Head
                ' but still re-run the search.
                If e.Row = -1 Then
                    If e.Column = 1 Then
                        W1_Head = 1
                    End If
                    If e.Column = 2 Then
                        W1_Head = 2
                    End If
                    DATA_SEARCH01(W1_Head)
                    vS1.Focus()
                Else
                    ' A data-row double-click toggles the check flag in column 0 between 1 and 0.
                    If M_SPREAD.getData(vS1, 0, vS1.ActiveSheet.ActiveRow.Index) = 1 Then
                        M_SPREAD.setData(vS1, 0, vS1.ActiveSheet.ActiveRow.Index, 0, "", False)
                    Else
                        M_SPREAD.setData(vS1, 0, vS1.ActiveSheet.ActiveRow.Index, 1, "", False)
                    End If
                End If
            End If
        Else
            If sender.Equals(vS1) Then
                ' A double-click on a data row confirms it. A double-click on the header (row -1)
                ' re-runs the search with Head_No 1 (by code) for column 0 and 2 (by name) otherwise.
                If e.Row <> -1 Then
                    btnBR1.PerformClick()
                    Exit Sub
                End If
                If e.Column = 0 Then
                    W1_Head = 1
                Else
                    W1_Head = 2
                End If
                DATA_SEARCH01(W1_Head)
                vS1.Focus()
            End If
        End If
    End Sub

    Private Sub vS_MouseUp(sender As Object, e As MouseEventArgs) Handles vS2.MouseUp

        If sender.Equals(vS2) Then
            ' A click in vS2 changes its active row, so the search is repeated with the new
            ' initial range and the current head.
            DATA_SEARCH01(W1_Head)
        End If

    End Sub
    Private Sub vS_KeyDown(sender As Object, e As KeyEventArgs) Handles vS1.KeyDown, objSearch.KeyDown
        Select Case e.KeyCode
            ' Enter in the grid or the search box acts like the confirm button.
            Case Keys.Enter
                btnBR1.PerformClick()
        End Select
    End Sub

    Public Overrides Function DATA_SEARCH01(ByVal Head_No As Integer) As Boolean

        Dim wSWORD, wEWORD As String

        Try
            wSWORD = ""
            wEWORD = ""

            Dim wRow1 As Integer = vS1.ActiveSheet.ActiveRowIndex
            Dim wRow2 As Integer = vS2.ActiveSheet.ActiveRowIndex
            Dim RowData As DataRow

            Dim I As Integer = 0

            M_SPREAD.SPR_CLEAR(vS1, 0, 1, 1)

            ' The confirm button is re-enabled only after rows load, so it stays disabled on an
            ' empty result or an exception.
            btnBR1.Enabled = False

            vS2_Check(wSWORD, wEWORD)

            ' Arguments are the search box text, an empty string, the range from vS2, the head
            ' number and "1"; on ALL, .. or NUM both range words stay empty.
            M_L_VAR.DS01 = M_G_DB.PrcDS("SP_HLP7101Z_SEARCH_1", M_L_VAR.cn, objSearch.Data, "", wSWORD, wEWORD, Head_No, "1")

            If M_L_VAR.DS01.Tables(0).Rows.Count = 0 Then 'DataSet에 데이터 없음
                vS1.Visible = True
                Call M_CTR.MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", M_CTR._MSG_STYLE.INFO, Nothing, Nothing, Nothing, "", "", "")
                ' Leaving without a value returns False.
                Exit Function
            End If

            Dsu01 = M_L_VAR.DS01.Tables(0).Rows.Count

            ' The progress bar is set up only above 10000 rows.
            If Dsu01 > 10000 Then
                M_L_CTRL.PRG_SET(prg, Me, Dsu01)
            End If

            M_SPREAD.SPR_CLEAR(vS1, 0, Dsu01, Dsu01)
            ' The upper bound Dsu01 - 1 makes array indices match spread rows 0 to Dsu01 - 1.
            ReDim a_CUSTOMER(Dsu01 - 1)
            vS1.Visible = False

            I = 0

            For Each RowData In M_L_VAR.DS01.Tables(0).Rows

                'ProgressBar
                M_L_CTRL.PRG_VALUE(prg, I + 1)
                'Data 전체 Move

                T_CUSTOMER.MOVE_CUSTOMER(RowData)

                ' D_CUSTOMER is read right after MOVE_CUSTOMER, so each slot takes this row's
                ' values.
                a_CUSTOMER(I) = T_CUSTOMER.D_CUSTOMER

                'Spread로 Data 보냄
                M_SPREAD.setData(vS1, 0, I, a_CUSTOMER(I).GCODE, "00000#", False)
                M_SPREAD.setData(vS1, 1, I, a_CUSTOMER(I).GNAME, "", False)


                I += 1


            Next

            M_SPREAD.SPR_END(vS1)
            btnBR1.Enabled = True

            Return True

        Catch ex As Exception
            M_CTR.MsgLogBox(ex)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Sets the words by reference from the active vS2 row; for example, row 5 holding "X" with row
    ''' 6 holding "Y" gives SWORD "X" and EWORD "Y".
    ''' </summary>
    Public Function vS2_Check(ByRef SWORD As String, ByRef EWORD As String) As Boolean

        Dim wRow2 As Integer = vS2.ActiveSheet.ActiveRowIndex

        ' This local hides the field set by the constructor.
        Dim wGCHK As String = Trim(M_SPREAD.getData(vS2, 0, wRow2))

        Select Case wGCHK
            Case "ALL"
            Case ".."
            Case "NUM"
            Case Else
                SWORD = Trim(M_SPREAD.getData(vS2, 0, wRow2))
                Select Case wRow2
                    ' Row 14 ends its range at "A"; row 40 is the last row, so it has no next row
                    ' and EWORD stays empty.
                    Case 14
                        EWORD = "A"
                    Case 40
                        EWORD = ""
                    Case Else
                        EWORD = Trim(M_SPREAD.getData(vS2, 0, wRow2 + 1))
                End Select

        End Select


    End Function

End Class
