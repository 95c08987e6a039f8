''' <summary>
''' Shows a searchable list of records with a code and a name, and returns the one the user picks to
''' the caller through Pipe. On load the form sets up its two grids and runs DATA_SEARCH01 sorted by
''' name. DATA_SEARCH01 asks vS2_Check for a start and end word taken from the active row of vS2,
''' calls the stored procedure, and fills both a_FABRIC and vS1. Double-clicking a header re-sorts
''' through the shared W1_Head value, and clicking vS2 re-runs the search. Enter, a row double-click
''' or btnBR1 writes the chosen row to Pipe.RetValue and closes the form.
''' </summary>
Public Class H_FABRIC
#Region " 멤버 변수 선언 "
    Dim Dsu01 As Integer
    Dim a_FABRIC() As T_FABRIC.T_FABRIC_AREA, W_FABRIC As T_FABRIC.T_FABRIC_AREA
    Dim wGCHK As String
#End Region

    Public Sub New(ByRef Value As C_Pipe, ByVal GCHK As String)

        ' 이 호출은 Windows Form 디자이너에 필요합니다.
        InitializeComponent()

        ' InitializeComponent() 호출 뒤에 초기화 코드를 추가하십시오.
        Me.ttpMain.SetToolTip(vS2, "선택한 문자로 시작하는 항목을 검색합니다")
        wGCHK = GCHK

        ' Setting Pipe.Response to this form links it to the caller, which reads the choice back
        ' from Pipe.RetValue after the form closes.
        Pipe = Value
        Pipe.Response = Me
    End Sub

    Private Sub B_HELP2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SPR_SET(vS1, 0, 0, 1, FarPoint.Win.Spread.OperationMode.RowMode, True, True, False, False)
        SPR_SET(vS2, 0, 0, 41, FarPoint.Win.Spread.OperationMode.SingleSelect, True, True, False, False)

        Text = My.rs.Name.rsH_Fabric & "[H_FABRIC]"
        MenuEnabled = False

        '다중 선택 지원
        MultiSelect = False

        ' The load search sorts by name, the same value that a header double-click on the name
        ' column selects.
        W1_Head = 2
        DATA_SEARCH01(W1_Head)
    End Sub

    ''' <summary>
    ''' In single mode the result is built from the trimmed code and name, so a row with " A1" and
    ''' "Cotton " gives "[A1] Cotton". Multi mode reads column 0 as a mark and columns 1 and 2 as
    ''' code and name, and joins each marked row as "[code]name;".
    ''' </summary>
    Public Overridable Sub btnBR1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBR1.Click
        Dim I, ROWS1 As Integer, W_SW As Integer
        Dim I_row As Integer

        I_row = vS1.ActiveSheet.ActiveRowIndex

        '다중 선택 가능
        If MultiSelect = True Then
            Dim WD As String = ""
            For ROWS1 = 0 To vS1.ActiveSheet.RowCount - 1
                If getData(vS1, 0, ROWS1) = "1" And getData(vS1, 1, ROWS1) <> "" Then
                    WD = WD & "[" & getData(vS1, 1, ROWS1) & "]" & getData(vS1, 2, ROWS1) & ";"
                    W_SW = W_SW + 1
                End If
            Next
            Pipe.RetValue = WD
            Me.Close()
            '단일 선택 가능
        ElseIf getData(vS1, 0, I_row) <> "" Then
            Pipe.RetValue = "[" & Trim(getData(vS1, 0, I_row)) & "] " & Trim(getData(vS1, 1, I_row))
            Me.Close()
        End If
    End Sub

    Private Sub btnBL1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click, objSearch.KeyDown
    End Sub

    Private Sub vS_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles vS1.CellDoubleClick
        '다중 선택 가능
        If MultiSelect = True Then
            If sender.Equals(vS1) = True Then
                If e.Row = -1 Then '운번
                    If e.Column = 1 Then W1_Head = 1
                    If e.Column = 2 Then W1_Head = 2
                    DATA_SEARCH01(W1_Head) : vS1.Focus() : Exit Sub
                Else
                    ' A body double-click in multi mode flips the mark in column 0 between 1 and
                    ' 0.
                    If getData(vS1, 0, vS1.ActiveSheet.ActiveRow.Index) = 1 Then
                        setData(vS1, 0, vS1.ActiveSheet.ActiveRow.Index, 0)
                    Else
                        setData(vS1, 0, vS1.ActiveSheet.ActiveRow.Index, 1)
                    End If
                    Exit Sub
                End If
            End If
        Else
            '단일 선택 가능
            If sender.Equals(vS1) = True Then

                ' In single mode, double-clicking a data row counts as choosing it. Only a header
                ' double-click (row -1) falls through to re-sorting.
                If e.Row <> -1 Then
                    btnBR1.PerformClick()
                    Exit Sub
                End If

                ' A header double-click on column 0 (code) picks sort value 1, and any other column
                ' picks 2 (name).
                If e.Column = 0 Then W1_Head = 1 Else W1_Head = 2
                DATA_SEARCH01(W1_Head) : vS1.Focus() : Exit Sub
            End If
        End If
    End Sub
    Private Sub vS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles vS2.MouseUp
        If sender.Equals(vS2) Then
            ' The search is re-run with the current sort, and vS2_Check reads the row that is now
            ' active as the letter filter.
            DATA_SEARCH01(W1_Head) : Exit Sub
        End If
    End Sub

    Private Sub vS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles vS1.KeyDown, objSearch.KeyDown
        Select Case e.KeyCode
            ' Enter in the grid or in the search box chooses the active row. It does not start a
            ' search.
            Case Is = System.Windows.Forms.Keys.Enter
                btnBR1.PerformClick()
        End Select
        Exit Sub
    End Sub

#Region " DATA_SEARCH01 "
    Overrides Function DATA_SEARCH01(ByVal Head_No As Integer) As Boolean
        Dim rd As DataRow
        Dim I_row As Integer
        Dim I_row2 As Integer
        Dim SWORD As String = ""
        Dim EWORD As String = ""

        Try

            I_row = vS1.ActiveSheet.ActiveRowIndex
            I_row2 = vS2.ActiveSheet.ActiveRowIndex

            ' I_row is reset to 0 so it can count rows as the index into both a_FABRIC and vS1.
            I_row = 0
            SPR_CLEAR(vS1, 0, 1, 1)

            ' The choose button stays disabled when no rows are found or an exception occurs,
            ' because it is re-enabled only after a complete fill.
            btnBR1.Enabled = False

            vS2_Check(SWORD, EWORD)
            DS01 = PrcDS("SP_HLP7111Z_SEARCH_1", cn, objSearch.Data, "", SWORD, EWORD, Head_No)

            ' When no rows are found, Exit Function returns the default value False.
            If DS01.Tables(0).Rows.Count = 0 Then
                vS1.Visible = True
                MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.")
                Exit Function
            End If

            Dsu01 = DS01.Tables(0).Rows.Count
            ' The progress bar is set up only for more than 10000 rows.
            If Dsu01 > 10000 Then PRG_SET(prg, Me, Dsu01)

            SPR_CLEAR(vS1, 0, Dsu01, Dsu01)
            ReDim a_FABRIC(Dsu01 - 1)
            vS1.Visible = False
            I_row = 0

            For Each rd In DS01.Tables(0).Rows '전체
                PRG_VALUE(prg, I_row + 1)
                MOVE_FABRIC(rd)
                ' Each entry is copied from D_FABRIC after MOVE_FABRIC(rd) has run.
                a_FABRIC(I_row) = D_FABRIC
                setData(vS1, 0, I_row, a_FABRIC(I_row).FCODE, "00000#")
                setData(vS1, 1, I_row, a_FABRIC(I_row).FNAME)
                I_row = I_row + 1
            Next

            SPR_END(vS1)

            btnBR1.Enabled = True

            Return True
        Catch ex As Exception
            MsgLogBox(ex)
            Return False
        End Try
    End Function
#End Region

#Region " vS2_Check : SUB TITLE 클릭에 대한 세부 적용 함수 "
    ''' <summary>
    ''' "ALL", ".." and "NUM" leave both words empty. Any other row sets SWORD to that row's text
    ''' and EWORD to the next row's text: if the active row holds X and the next row holds Y, the
    ''' range is X to Y.
    ''' </summary>
    Function vS2_Check(ByRef SWORD As String, ByRef EWORD As String) As Boolean
        Dim I_row2 As Integer

        I_row2 = vS2.ActiveSheet.ActiveRowIndex
        Select Case Trim(getData(vS2, 0, I_row2))
            Case Is = "ALL"
            Case Is = ".." 'OTHERS
            Case Is = "NUM" '숫자
            Case Else
                SWORD = Trim(getData(vS2, 0, I_row2))
                Select Case I_row2 - 2
                    ' Active row 14 ends its range at "A" instead of taking the next row's text.
                    Case Is = 12
                        EWORD = "A"
                    ' Active row 40 leaves EWORD empty.
                    Case Is = 38
                        EWORD = ""
                    Case Else
                        EWORD = Trim(getData(vS2, 0, I_row2 + 1))
                End Select

        End Select
    End Function
#End Region

    Private Sub vS1_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles vS1.CellClick

    End Sub
End Class
