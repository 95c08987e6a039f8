Public Class B_HELP2

    Protected prg As E_PRG
    Protected Pipe As C_Pipe = New C_Pipe(1)

    '사용해제 여부
    Protected MenuEnabled As Boolean = False
    '복수선택 여부
    Protected MultiSelect As Boolean = False

    Protected W1_Head As Integer

    '폼초기화
    Public Sub New()
        MyBase.New()

        ' Layout is held until Load: Mono auto-scales at the end of this InitializeComponent and again
        ' after the subclass's, which sets AutoScaleDimensions anew, so the sizes only this base sets
        ' were scaled twice. Resumed once at Load, every size is scaled once, as on .NET.
        Me.SuspendLayout()
        '이 호출은 디자이너에 필요합니다.
        InitializeComponent()
        '툴팁설정
        ttpMain.SetToolTip(btnBL1, "새로운 항목을 추가합니다 [Alt + I]")
        ttpMain.SetToolTip(btnBR1, "현재 항목을 선택하고 창을 닫습니다 [Alt + S]")
        ttpMain.SetToolTip(btnBR2, "항목을 선택하지 않고 창을 닫습니다 [ESC]")

        ttpMain.SetToolTip(pnlTop, "검색명칭을 선택합니다")
        ttpMain.SetToolTip(objSearch, "검색명칭을 입력합니다 [F2]")
        ttpMain.SetToolTip(btnSearch, "선택되어진 검색조건으로 데이터를 검색합니다 [F4]")
        ttpMain.SetToolTip(pnlSearch, "검색조건을 선택합니다")

        btnBL1.TabStop = False
        ' ControlBox is off, so Escape through this cancel button is the only close path besides
        ' clicking it.
        Me.CancelButton = btnBR2

    End Sub

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        Me.ResumeLayout(False)
        MyBase.OnLoad(e)
    End Sub

    Private Sub btnBR2_Click(sender As System.Object, e As System.EventArgs) Handles btnBR2.Click
        Me.Close()
    End Sub

    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        If (DATA_SEARCH01(W1_Head) = False) Then
            objSearch.Focus()
        End If
    End Sub

    Private Sub B_HELP2_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        objSearch.Focus()
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so F2 and F4 work whichever control has focus.
    ''' </summary>
    Private Sub Form_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case (e.KeyCode)
            Case Keys.F2
                objSearch.Focus()

            Case Keys.F4
                btnSearch.PerformClick()

        End Select
    End Sub

    ''' <summary>
    ''' Enter searches whether the key reaches the control or its inner text box.
    ''' </summary>
    Private Sub objSearch_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles objSearch.KeyDown, objSearch.txtTextKeyDown
        Select Case (e.KeyCode)
            Case Keys.Enter
                btnSearch.PerformClick()

        End Select
    End Sub

    ''' <summary>
    ''' Overrides run the search for Head_No; returning False sends focus back to the search box.
    ''' The base body assigns nothing, so it returns False.
    ''' </summary>
    Public Overridable Function DATA_SEARCH01(Head_No As Integer) As Boolean

    End Function


End Class
