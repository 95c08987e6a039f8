''' <summary>
''' 여러 코드를 선택하는 콤보. cboText의 첫 항목은 선택 요약, Data는 선택된 코드, SQL은 M_CTR.SQL_MAKE의 결과입니다.
''' </summary>
Public Class MultiSelect
    Inherits ComboSelect
    Friend Shadows Data() As DATASPACE
    Public SQL As String = ""
End Class
