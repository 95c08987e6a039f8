<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class B_ISUD0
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(B_ISUD0))
        Me.ttpMain = New Peace.ToolTipP1()
        Me.errMain = New Peace.ErrorProviderP1()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.pnlBL = New System.Windows.Forms.Panel()
        Me.btnBR2 = New Peace.ButtonP1()
        Me.btnBR1 = New Peace.ButtonP1()
        Me.btnBL1 = New Peace.ButtonP1()
        Me.pnlMiddle = New System.Windows.Forms.Panel()
        Me.cmsMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.sfdMain1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.errMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.pnlBL.SuspendLayout()
        Me.SuspendLayout()
        '
        'ttpMain
        '
        Me.ttpMain.AutoPopDelay = 5000
        Me.ttpMain.InitialDelay = 500
        Me.ttpMain.IsBalloon = True
        Me.ttpMain.ReshowDelay = 100
        Me.ttpMain.ShowAlways = True
        Me.ttpMain.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ttpMain.ToolTipTitle = "Information"
        '
        'errMain
        '
        Me.errMain.ContainerControl = Me
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlBottom.Controls.Add(Me.pnlBL)
        Me.pnlBottom.Controls.Add(Me.btnBL1)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 442)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlBottom.Size = New System.Drawing.Size(692, 32)
        Me.pnlBottom.TabIndex = 1
        '
        'pnlBL
        '
        Me.pnlBL.Controls.Add(Me.btnBR2)
        Me.pnlBL.Controls.Add(Me.btnBR1)
        Me.pnlBL.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlBL.Location = New System.Drawing.Point(505, 3)
        Me.pnlBL.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlBL.Name = "pnlBL"
        Me.pnlBL.Size = New System.Drawing.Size(184, 26)
        Me.pnlBL.TabIndex = 9
        '
        'btnBR2
        '
        Me.btnBR2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBR2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBR2.Location = New System.Drawing.Point(109, -1)
        Me.btnBR2.Name = "btnBR2"
        Me.btnBR2.Size = New System.Drawing.Size(75, 28)
        Me.btnBR2.TabIndex = 2
        Me.btnBR2.Text = "닫기(&C)"
        Me.btnBR2.UseVisualStyleBackColor = True
        '
        'btnBR1
        '
        Me.btnBR1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBR1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBR1.Location = New System.Drawing.Point(28, -1)
        Me.btnBR1.Name = "btnBR1"
        Me.btnBR1.Size = New System.Drawing.Size(75, 28)
        Me.btnBR1.TabIndex = 1
        Me.btnBR1.Text = "등록(&S)"
        Me.btnBR1.UseVisualStyleBackColor = True
        '
        'btnBL1
        '
        Me.btnBL1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBL1.Location = New System.Drawing.Point(3, 2)
        Me.btnBL1.Name = "btnBL1"
        Me.btnBL1.Size = New System.Drawing.Size(75, 28)
        Me.btnBL1.TabIndex = 0
        Me.btnBL1.TabStop = False
        Me.btnBL1.Text = "삭제(&D)"
        Me.btnBL1.UseVisualStyleBackColor = True
        '
        'pnlMiddle
        '
        Me.pnlMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMiddle.Location = New System.Drawing.Point(0, 0)
        Me.pnlMiddle.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlMiddle.Name = "pnlMiddle"
        Me.pnlMiddle.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlMiddle.Size = New System.Drawing.Size(692, 442)
        Me.pnlMiddle.TabIndex = 0
        '
        'cmsMain
        '
        Me.cmsMain.Name = "cmsMain"
        Me.cmsMain.Size = New System.Drawing.Size(61, 4)
        '
        'B_ISUD0
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 474)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlMiddle)
        Me.Controls.Add(Me.pnlBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "B_ISUD0"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "B_ISUD0"
        CType(Me.errMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBL.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ttpMain As Peace.ToolTipP1
    Public WithEvents errMain As Peace.ErrorProviderP1
    Public WithEvents pnlMiddle As System.Windows.Forms.Panel
    Public WithEvents pnlBottom As System.Windows.Forms.Panel
    Public WithEvents btnBL1 As Peace.ButtonP1
    Public WithEvents btnBR1 As Peace.ButtonP1
    Public WithEvents btnBR2 As Peace.ButtonP1
    Public WithEvents pnlBL As System.Windows.Forms.Panel
    Public WithEvents cmsMain As System.Windows.Forms.ContextMenuStrip
    Public WithEvents sfdMain1 As System.Windows.Forms.SaveFileDialog
End Class
