''' <summary>
''' Base help dialog that puts tooltips on the add, select-and-close and close buttons; the close
''' button, also bound to ESC, shuts the form without selecting.
''' </summary>
Public Class B_HELP0
	Protected prg As E_PRG
	Protected Pipe As New C_Pipe(1)
	Protected W1_Head As Integer
	Public Sub New()

		' 디자이너에서 이 호출이 필요합니다.
		InitializeComponent()

		' InitializeComponent() 호출 뒤에 초기화 코드를 추가하세요.


		ttpmain.SetToolTip(btnbL1, "새로운 항목을 추가합니다 [Alt + I]")
		ttpmain.SetToolTip(btnbr1, "현재 항목을 선택하고 창을 닫습니다 [Alt + S]")
		ttpmain.SetToolTip(btnbr2, "항목을 선택하지 않고 창을 닫습니다 [ESC]")

		btnbL1.TabStop = False
		Me.CancelButton = btnbr2
	End Sub

	Private Sub btnBR2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnbr2.Click
		Me.Close()
	End Sub
End Class
