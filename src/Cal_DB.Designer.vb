<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Cal_DB
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mclMain = New System.Windows.Forms.MonthCalendar()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnBR1 = New Peace.ButtonP1()
        Me.btnBR2 = New Peace.ButtonP1()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'mclMain
        '
        Me.mclMain.Location = New System.Drawing.Point(9, 9)
        Me.mclMain.MaxSelectionCount = 366
        Me.mclMain.Name = "mclMain"
        Me.mclMain.TabIndex = 0
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnBR1)
        Me.pnlBottom.Controls.Add(Me.btnBR2)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 180)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(248, 36)
        Me.pnlBottom.TabIndex = 1
        '
        'btnBR1
        '
        Me.btnBR1.Location = New System.Drawing.Point(86, 4)
        Me.btnBR1.Name = "btnBR1"
        Me.btnBR1.Size = New System.Drawing.Size(75, 28)
        Me.btnBR1.TabIndex = 0
        Me.btnBR1.Text = "선택(&S)"
        Me.btnBR1.UseVisualStyleBackColor = True
        '
        'btnBR2
        '
        Me.btnBR2.Location = New System.Drawing.Point(167, 4)
        Me.btnBR2.Name = "btnBR2"
        Me.btnBR2.Size = New System.Drawing.Size(75, 28)
        Me.btnBR2.TabIndex = 1
        Me.btnBR2.Text = "닫기(&C)"
        Me.btnBR2.UseVisualStyleBackColor = True
        '
        'Cal_DB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(248, 216)
        Me.Controls.Add(Me.mclMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Cal_DB"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "달력"
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents mclMain As System.Windows.Forms.MonthCalendar
    Public WithEvents pnlBottom As System.Windows.Forms.Panel
    Public WithEvents btnBR1 As Peace.ButtonP1
    Public WithEvents btnBR2 As Peace.ButtonP1
End Class
