' Base lookup dialog that shows results in the vS1 grid and hands the chosen entry back through
' Pipe.RetValue before closing. Searching is delegated to the overridable DATA_SEARCH01, which
' receives proHEAD as the header number. Double-clicking a vS1 column header sets proHEAD, while
' double-clicking vS2, pressing F4, or pressing Enter in objSearch reruns the search with the
' current proHEAD. MultiSelect switches between returning one active row and returning every
' checked row.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Public Class B_HELP3
    ''' <summary>
    ''' 프로그램/Peace Pipe
    ''' </summary>
    Protected prg As E_PRG
    ''' <summary>
    ''' Peace Pipe
    ''' </summary>
    Protected Pipe As C_Pipe = New C_Pipe(1)
    ''' <summary>
    ''' 메뉴사용여부(False)
    ''' </summary>
    Protected MenuEnabled As Boolean = False
    ''' <summary>
    ''' 복수선택여부
    ''' </summary>
    Protected MultiSelect As Boolean = False

    ''' <summary>
    ''' 검색시 사용되는 헤더번호
    ''' </summary>
    Protected proHEAD As Integer

    Public Sub New()
        MyBase.New()

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()

        ttpMain.SetToolTip(btnBL1, "새로운 항목을 추가합니다 [Alt + I]")
        ttpMain.SetToolTip(btnBR1, "현재 항목을 선택하고 창을 닫습니다 [Alt + S]")
        ttpMain.SetToolTip(btnBR2, "항목을 선택하지 않고 창을 닫습니다 [ESC]")
        ttpMain.SetToolTip(pnlTop, "검색명칭을 선택합니다")
        ttpMain.SetToolTip(objSearch, "검색명칭을 입력합니다 [F2]")
        ttpMain.SetToolTip(btnSearch, "선택되어진 검색조건으로 데이터를 검색합니다 [F4]")
        ttpMain.SetToolTip(pnlSearch, "검색조건을 선택합니다")
        ttpMain.SetToolTip(vS2, "선택한 문자로 시작하는 항목을 검색합니다")

        '추가 버튼 추가 2017.03.07
        btnBL1.TabStop = False

        '취소버튼
        Me.CancelButton = btnBR2
    End Sub

    Private Sub B_HELP2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SPR_SET(vS1, 0, 0, 1, OperationMode.RowMode, False, True, False, False)
        SPR_SET(vS2, 0, 0, 41, OperationMode.RowMode, False, True, False, False)
    End Sub

    Private Sub btnBR2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBR2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Overridable so that derived dialogs can build their own return value.
    ''' </summary>
    Public Overridable Sub btnBR1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBR1.Click
        If MultiSelect Then
            Dim intCnt As Integer = 0
            Dim intRow As Integer = 0
            Dim strValue As String = ""

            ' In multi-select mode, column 0 holds the check flag, column 1 the code and column 2
            ' the name; rows whose code is blank are skipped.
            For intCnt = 0 To vS1.ActiveSheet.Rows.Count - 1
                If getData(vS1, 0, intCnt) = "1" And getData(vS1, 1, intCnt) <> "" Then
                    ' For example, checked rows (A01, Apple) and (B03, Box) yield
                    ' "[A01]Apple;[B03]Box;".
                    strValue &= "[" & getData(vS1, 1, intCnt) & "]" & getData(vS1, 2, intCnt) & ";"
                    intRow += 1
                End If
            Next intCnt

            ' If no row is checked, RetValue becomes an empty string and the form still closes.
            Pipe.RetValue = strValue
            Me.Close()
        Else
            ' In single mode the form stays open when column 1 of the active row is blank.
            ' Otherwise the trimmed columns 0 and 1 form the value, so " A01 " and "Apple" give
            ' "[A01] Apple".
            If getData(vS1, 1, vS1.ActiveSheet.ActiveRow.Index) <> "" Then
                Pipe.RetValue = "[" & Trim(getData(vS1, 0, vS1.ActiveSheet.ActiveRow.Index)) & "] " & Trim(getData(vS1, 1, vS1.ActiveSheet.ActiveRow.Index))
                Me.Close()
            End If
        End If
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' A False result sends focus back to the search box so the user can edit the term.
        If DATA_SEARCH01(proHEAD) = False Then objSearch.Focus()
    End Sub

    Private Sub vS_CellDoubleClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles vS1.CellDoubleClick, vS2.CellDoubleClick
        If MultiSelect Then
            If sender.Equals(vS1) Then
                ' Row -1 is the column header. Headers other than columns 1 and 2 leave proHEAD
                ' unchanged and rerun the last search.
                If e.Row = -1 Then
                    If e.Column = 1 Then proHEAD = 1 '코드
                    If e.Column = 2 Then proHEAD = 2 '명칭

                    '검색
                    DATA_SEARCH01(proHEAD)
                    vS1.Focus()
                Else
                    ' A double-click on a data row toggles its check flag between 1 and 0.
                    If getData(vS1, 0, vS1.ActiveSheet.ActiveRow.Index) = 1 Then
                        setData(vS1, 0, vS1.ActiveSheet.ActiveRow.Index, 0)
                    Else
                        setData(vS1, 0, vS1.ActiveSheet.ActiveRow.Index, 1)
                    End If
                End If
            End If

            If sender.Equals(vS2) Then
                DATA_SEARCH01(proHEAD)
            End If
        Else

            If sender.Equals(vS1) Then
                If e.Row <> -1 Then
                    ' Double-clicking a data row behaves like pressing the select button.
                    btnBR1.PerformClick()
                Else
                    ' The mapping here is the reverse of multi mode. It runs for the column header
                    ' only.
                    If e.Column = 2 Then proHEAD = 1 Else proHEAD = 2

                    '검색
                    DATA_SEARCH01(proHEAD)
                    vS1.Focus()
                End If
            End If

            If sender.Equals(vS2) Then
                DATA_SEARCH01(proHEAD)
            End If

        End If
    End Sub

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                objSearch.Focus()
            Case Keys.F4
                btnSearch.PerformClick()
        End Select
    End Sub

    Private Sub objSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles objSearch.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                btnSearch.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' 세부코드 자료 검색 - 헤더없음
    ''' </summary>
    Overridable Function DATA_SEARCH01() As Boolean
    End Function

    ''' <summary>
    ''' 세부코드 자료 검색 - 헤더번호
    ''' </summary>
    Overridable Function DATA_SEARCH01(ByVal Head_No As Integer) As Boolean
    End Function

End Class
