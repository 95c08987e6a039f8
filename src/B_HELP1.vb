''' <summary>
''' Help dialog with a search-condition panel layered on the base button set: the constructor shows
''' the panel, and at run time Load fires the condition button's click. The condition button and F3
''' toggle the panel, and clicking search or pressing F4 hides it.
''' </summary>
Public Class B_HELP1
	Protected prg As E_PRG
	Protected Pipe As New C_Pipe(1)
	Protected W1_Head As Integer
	Public Sub New()

		' 디자이너에서 이 호출이 필요합니다.
		InitializeComponent()

		' InitializeComponent() 호출 뒤에 초기화 코드를 추가하세요.
		ttpMain.SetToolTip(btnbL1, "새로운 항목을 추가합니다 [Alt + I]")
		ttpMain.SetToolTip(btnbr1, "현재 항목을 선택하고 창을 닫습니다 [Alt + S]")
		ttpMain.SetToolTip(btnbr2, "항목을 선택하지 않고 창을 닫습니다 [ESC]")
		ttpMain.SetToolTip(btncond, "검색조건창을 보이거나 숨깁니다 [F3]")
		ttpMain.SetToolTip(grpCond, "검색조건을 선택합니다")
		ttpMain.SetToolTip(btnsearch, "선택되어진 검색조건으로 데이터를 검색합니다 [F4]")

		btnbL1.TabStop = False
		Me.CancelButton = btnbr2

		grpCond.Visible = True
	End Sub
	Private Sub B_HELP1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Skipped in the designer, so at run time the panel's state follows the same toggle
		' handler that F3 uses.
		If Not Me.DesignMode Then btncond.PerformClick()
	End Sub
	Private Sub grpCond_Hide(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch.Click
		grpCond.Visible = False
	End Sub
	Private Sub btnBR2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnbr2.Click
		Me.Close()
	End Sub
	Private Sub btnCond_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btncond.Click
		Dim Ctr As Control

		' Only btncond toggles the panel; any other sender routed here just hides it.
		If sender.Equals(btncond) Then
			If Not grpCond.Visible Then
				grpCond.Visible = True
				'커서 첫번째 콤보 활성화
				For Each Ctr In grpCond.Controls
					' Focus lands on the panel's direct child whose TabIndex is 0; the loop visits
					' direct children only.
					If grpCond.Contains(Ctr) AndAlso Ctr.TabIndex = 0 Then Ctr.Focus()
				Next
			Else
				grpCond.Visible = False
			End If
		Else
			grpCond.Visible = False
		End If
	End Sub

	''' <summary>
	''' KeyDown on the form sees F3 and F4 only if KeyPreview is on or the form itself holds focus.
	''' </summary>
	Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Select Case e.KeyCode
			Case Keys.F3
				btncond.PerformClick()
			Case Keys.F4
				btnsearch.PerformClick()
		End Select
	End Sub
End Class
