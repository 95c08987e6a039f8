' Shows a lookup list of STNO values from stored procedure SP_RPT_STNO_SEARCH01 in grid vS1,
' filtered by the row picked in grid vS2, and hands the chosen value back through Pipe.RetValue.
' Loading the form sets single-select mode and runs DATA_SEARCH01, and each mouse-up on vS2 runs
' it again. DATA_SEARCH01 calls vS2_Check to turn the active vS2 row into start and end words. A
' double-click, Enter or btnBR1 fills Pipe.RetValue and closes the form.
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports System.Data.OleDb
Imports FarPoint.Win.Spread.CellType

Public Class H_STYLE
    Inherits B_HELP2
    ''' <summary>
    ''' Row count of the last result set, used to size vS1 and to decide whether the progress bar is
    ''' set up.
    ''' </summary>
    Private Dsu01 As Integer
    Private wGCHK As String
    ''' <summary>
    ''' Multi-select mode joins every non-empty column-0 cell with a trailing ";", so cells A and B
    ''' give "A;B;". Single-select mode returns the trimmed active-row value, and an empty cell
    ''' leaves the form open.
    ''' </summary>
    Public Overridable Sub btnBR1_Click(sender As Object, e As EventArgs) Handles btnBR1.Click
        Dim ix As Integer
        ix = vS1.ActiveSheet.ActiveRowIndex

        If Me.MultiSelect = True Then
            Dim IYCD1 As String
            Dim i As Integer, RowCnt As Integer
            IYCD1 = ""
            For i = 0 To vS1.ActiveSheet.RowCount - 1 '여기서 Sheet 전체 행수로 해야지 Data.Rowcount하면 에러 난다...
                If getData(vS1, 0, i) <> "" Then
                    IYCD1 = IYCD1 & getData(vS1, 0, i) & ";"
                    RowCnt = RowCnt + 1
                End If
            Next
            Pipe.RetValue = IYCD1
            Me.Close()
        Else
            If getData(vS1, 0, ix) <> "" Then
                Pipe.RetValue = Trim(getData(vS1, 0, ix))
                Me.Close()
            End If
        End If

    End Sub
    Private Sub btnBL1_Click(sender As Object, e As EventArgs) Handles btnBL1.Click


    End Sub
    ''' <summary>
    ''' A header double-click (row -1) sets W1_Head and reruns the search. In multi-select mode, a
    ''' data-row double-click toggles column 0 between 1 and 0. In single-select mode it confirms
    ''' the row through btnBR1.
    ''' </summary>
    Private Sub vS_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles vS1.CellDoubleClick

        If Me.MultiSelect = True Then '멀티선택 가능한 경우

            If sender.Equals(vS1) = True Then '시트인 경우만

                If e.Row = -1 Then
                    If e.Column = 1 Then W1_Head = 1
                    If e.Column = 2 Then W1_Head = 2
                    Call DATA_SEARCH01(W1_Head)
                    Call vS1.Focus()
                    Exit Sub
                End If

                If getData(vS1, 0, vS1.ActiveSheet.ActiveRow.Index) = 1 Then
                    Call setData(vS1, 0, vS1.ActiveSheet.ActiveRow.Index, 0, "", False)
                Else
                    Call setData(vS1, 0, vS1.ActiveSheet.ActiveRow.Index, 1, "", False)
                End If
            End If

        Else '싱글선택만 가능한 경우..

            If sender.Equals(vS1) = True Then
                If e.Row <> -1 Then
                    btnBR1.PerformClick()
                    Exit Sub
                End If

                ' This mapping differs from the multi-select branch: column 2 gives head 1 and any
                ' other column gives head 2.
                If e.Column = 2 Then
                    W1_Head = 1
                Else
                    W1_Head = 2
                End If

                Call DATA_SEARCH01(W1_Head)
                Call vS1.Focus()
            End If
        End If

    End Sub

    Private Sub vS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles vS2.MouseUp

        If sender.Equals(vS2) = True Then
            Call DATA_SEARCH01(W1_Head)
        End If

    End Sub

    Private Sub vS_KeyDown(sender As Object, e As KeyEventArgs) Handles vS1.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                btnBR1.PerformClick()
        End Select
    End Sub
    ''' <summary>
    ''' Confirming stays disabled from the start of the search and is enabled again only after the
    ''' grid fills, so an empty result or an exception leaves btnBR1 off.
    ''' </summary>
    Public Overrides Function DATA_SEARCH01(ByVal Head_No As Integer) As Boolean
        Dim Ix As Integer
        Dim row As DataRow
        Dim Ixs As Integer, IxS1 As Integer
        Dim SWORD As String, EWORD As String
        Try

            SWORD = "" : EWORD = ""
            Ixs = vS1.ActiveSheet.ActiveRowIndex '그리도에서 선택한 행...
            IxS1 = vS2.ActiveSheet.ActiveRowIndex '그리도에서 선택한 행...
            Ix = 0
            Call SPR_CLEAR(vS1, 0, 1, 1)
            btnBR1.Enabled = False
            Call Me.vS2_Check(SWORD, EWORD)
            ' SP나 Table혹은 View의 칼럼의 숫자가 다르면 에러난다.
            '*********************************************************************************
            DS01 = PrcDS("SP_RPT_STNO_SEARCH01", cn, objSearch.Data, getData(vS2, 0, IxS1), SWORD, EWORD)

            ' Exit Function here returns the default False, and vS1 keeps the single cleared row.
            If DS01.Tables(0).Rows.Count = 0 Then
                vS1.Visible = True
                Call MsgBoxEx("[조건]을 만족하는 [자료]가 없습니다.", 0, Nothing, Nothing, Nothing, "", "", "")
                Exit Function
            End If
            Dsu01 = DS01.Tables(0).Rows.Count

            ' The progress bar is set up only for results above 10000 rows.
            If Dsu01 > 10000 Then
                Call PRG_SET(prg, Me, Dsu01)
            End If

            Call SPR_CLEAR(vS1, 0, Dsu01, Dsu01)
            vS1.Visible = False
            Ix = 0

            For Each row In DS01.Tables(0).Rows

                Call PRG_VALUE(prg, Ix + 1)

                Call setData(vS1, 0, Ix, row("STNO"), "", False)

                Ix = Ix + 1
            Next
            Call SPR_END(vS1)

            btnBR1.Enabled = True
            Return True
        Catch ex As Exception
            MsgLogBox(ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Results come back through the ByRef words. ALL, ".." and NUM leave both words empty. Any
    ''' other row gives SWORD as its own text and EWORD as the text of the next row, so the search
    ''' runs from one letter to the next.
    ''' </summary>
    Public Function vS2_Check(ByRef SWORD As String, ByRef EWORD As String) As Boolean
        Dim IxS As Integer, IySCD As String
        IxS = vS2.ActiveSheet.ActiveRowIndex '헤더이기 때문에 그대로 사용
        IySCD = Trim(getData(vS2, 0, IxS))
        If IySCD = "ALL" Then

        ElseIf IySCD = ".." Then

        ElseIf IySCD = "NUM" Then

        Else
            '********
            SWORD = Trim(getData(vS2, 0, IxS))
            ' For example, active row 14 gives 14-2=12, so EWORD is "A", and row 40 gives an empty
            ' EWORD. Row 5 takes EWORD from row 6.
            If IxS - 2 = 12 Then
                EWORD = "A"
            ElseIf IxS - 2 = 38 Then
                EWORD = ""
            Else
                EWORD = Trim(getData(vS2, 0, IxS + 1))
            End If
        End If

    End Function
    Public Sub New(ByRef Value As C_Pipe)
        Call InitializeComponent() '.net form 에서 변수 선언 및 기본 속성을 셋팅한다.
        '############################## Help Form용 Toolip 생성 #######################
        Call Me.ttpMain.SetToolTip(Me.vS2, "선택한 문자로 시작하는 항목을 검색합니다")
        '############################ Help Form은 이부부만 바뀐다. #####################
        Pipe = Value
        ' Points the pipe back at this form so the caller can reach it after RetValue is set.
        Pipe.Response = Me

    End Sub
    Private Sub B_HELP2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call SPR_SET(vS1, 0, 0, 1, OperationMode.SingleSelect, True, True, False, False)
        Call SPR_SET(vS2, 0, 0, 41, OperationMode.RowMode, True, True, False, False)

        Me.Text = My.rs.Name.rsH_Style + "[H_STYLE]"

        Me.MenuEnabled = False


        ' Single-select mode and head 2 are set before the first search, so the opening list uses
        ' the single-select path.
        Me.MultiSelect = False
        W1_Head = 2
        Call DATA_SEARCH01(W1_Head)
    End Sub
End Class
