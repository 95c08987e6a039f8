''' <summary>
''' 여러 코드를 선택하는 콤보. cboText의 첫 항목은 선택 요약, Data는 선택된 코드, SQL은 M_CTR.SQL_MAKE의 결과입니다.
''' </summary>
Public Class MultiSelect
    Friend Data() As DATASPACE
    Public SQL As String = ""

    Public Sub New()
        Me.InitializeComponent()
        Me.ttpMain.SetToolTip(btnTitle, "검색창을 표시합니다.")
    End Sub

    Private Sub MultiSelect_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.tlpMain.Top = 0
        Me.tlpMain.Left = 0
        Me.tlpMain.Width = Me.Width
        Me.tlpMain.Height = Me.Height
    End Sub
End Class
