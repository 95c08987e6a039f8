Public Class ComboBoxP1
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
End Class
