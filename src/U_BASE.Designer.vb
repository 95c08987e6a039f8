<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class U_BASE
    Inherits System.Windows.Forms.UserControl

    'UserControl은 구성 요소 목록을 정리하는 Dispose를 재정의합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    Public WithEvents ilsBtn As System.Windows.Forms.ImageList

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(U_BASE))
        Me.ilsBtn = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'ilsBtn
        '
        Me.ilsBtn.ImageStream = CType(resources.GetObject("ilsBtn.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilsBtn.TransparentColor = System.Drawing.Color.Transparent
        Me.ilsBtn.Images.SetKeyName(0, "new-btn3_05.gif")
        Me.ilsBtn.Images.SetKeyName(1, "new-btn3_05.gif")
        Me.ilsBtn.Images.SetKeyName(2, "new-btn3_07.gif")
        Me.ilsBtn.Images.SetKeyName(3, "new-btn3_07.gif")
        Me.ilsBtn.Images.SetKeyName(4, "new-btn3_03.gif")
        Me.ilsBtn.Images.SetKeyName(5, "new-btn3_03.gif")
        Me.ilsBtn.Images.SetKeyName(6, "new-btn3_11.gif")
        Me.ilsBtn.Images.SetKeyName(7, "new-btn3_11.gif")
        Me.ilsBtn.Images.SetKeyName(8, "new-btn3_09.gif")
        Me.ilsBtn.Images.SetKeyName(9, "new-btn3_09.gif")
        Me.ilsBtn.Images.SetKeyName(10, "new-btn3_19.gif")
        Me.ilsBtn.Images.SetKeyName(11, "new-btn3_19.gif")
        Me.ilsBtn.Images.SetKeyName(12, "new-btn3_17.gif")
        Me.ilsBtn.Images.SetKeyName(13, "new-btn3_17.gif")
        Me.ilsBtn.Images.SetKeyName(14, "new-btn3_15.gif")
        Me.ilsBtn.Images.SetKeyName(15, "new-btn3_15.gif")
        Me.ilsBtn.Images.SetKeyName(16, "new-btn3_13.gif")
        Me.ilsBtn.Images.SetKeyName(17, "new-btn3_13.gif")
        '
        'U_BASE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "U_BASE"
        Me.Size = New System.Drawing.Size(400, 317)
        Me.ResumeLayout(False)

    End Sub

End Class
