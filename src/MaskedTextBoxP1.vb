Public Class MaskedTextBoxP1
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
End Class
