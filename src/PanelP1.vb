Public Class PanelP1
    Public Sub New()

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()
        ' InitializeComponent() 호출 뒤에 초기화 코드를 추가하십시오.
        Me.Margin = New System.Windows.Forms.Padding(3)
        ' Sets one pixel of padding on every side, and takes the background from cPnlBackColor.
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.BackColor = cPnlBackColor
    End Sub

End Class
