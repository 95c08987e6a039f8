<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class B_HELP1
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(B_HELP1))
		Me.ttpMain = New Peace.ToolTipP1()
		Me.grpCond = New System.Windows.Forms.GroupBox()
		Me.pnlTop = New System.Windows.Forms.Panel()
		Me.btnsearch = New Peace.ButtonP1()
		Me.btncond = New Peace.ButtonP1()
		Me.pnlbottom = New System.Windows.Forms.Panel()
		Me.pnlbl = New System.Windows.Forms.Panel()
		Me.btnbr2 = New Peace.ButtonP1()
		Me.btnbr1 = New Peace.ButtonP1()
		Me.btnbL1 = New Peace.ButtonP1()
		Me.pnlmiddle = New System.Windows.Forms.Panel()
		Me.pnlTop.SuspendLayout()
		Me.pnlbottom.SuspendLayout()
		Me.pnlbl.SuspendLayout()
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
		'grpCond
		'
		Me.grpCond.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.grpCond.Location = New System.Drawing.Point(98, 5)
		Me.grpCond.Margin = New System.Windows.Forms.Padding(1)
		Me.grpCond.Name = "grpCond"
		Me.grpCond.Padding = New System.Windows.Forms.Padding(1)
		Me.grpCond.Size = New System.Drawing.Size(419, 200)
		Me.grpCond.TabIndex = 0
		Me.grpCond.TabStop = False
		'
		'pnlTop
		'
		Me.pnlTop.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.pnlTop.Controls.Add(Me.btnsearch)
		Me.pnlTop.Controls.Add(Me.btncond)
		Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlTop.Location = New System.Drawing.Point(1, 1)
		Me.pnlTop.Margin = New System.Windows.Forms.Padding(0)
		Me.pnlTop.Name = "pnlTop"
		Me.pnlTop.Padding = New System.Windows.Forms.Padding(3)
		Me.pnlTop.Size = New System.Drawing.Size(692, 32)
		Me.pnlTop.TabIndex = 1
		'
		'btnsearch
		'
		Me.btnsearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnsearch.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.btnsearch.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
		Me.btnsearch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnsearch.ImageIndex = 9
		Me.btnsearch.ImageLink = True
		Me.btnsearch.Location = New System.Drawing.Point(596, 1)
		Me.btnsearch.Name = "btnSearch"
		Me.btnsearch.Size = New System.Drawing.Size(95, 30)
		Me.btnsearch.TabIndex = 1
		Me.btnsearch.TabStop = False
		Me.btnsearch.Text = "검 색  "
		Me.btnsearch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.btnsearch.UseVisualStyleBackColor = True
		'
		'btncond
		'
		Me.btncond.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.btncond.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
		Me.btncond.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btncond.ImageIndex = 17
		Me.btncond.ImageLink = True
		Me.btncond.Location = New System.Drawing.Point(1, 1)
		Me.btncond.Name = "btnCond"
		Me.btncond.Size = New System.Drawing.Size(95, 30)
		Me.btncond.TabIndex = 0
		Me.btncond.TabStop = False
		Me.btncond.Text = "검색조건"
		Me.btncond.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.btncond.UseVisualStyleBackColor = True
		'
		'pnlbottom
		'
		Me.pnlbottom.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.pnlbottom.Controls.Add(Me.pnlbl)
		Me.pnlbottom.Controls.Add(Me.btnbL1)
		Me.pnlbottom.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.pnlbottom.Location = New System.Drawing.Point(1, 435)
		Me.pnlbottom.Margin = New System.Windows.Forms.Padding(0)
		Me.pnlbottom.Name = "pnlBottom"
		Me.pnlbottom.Padding = New System.Windows.Forms.Padding(3)
		Me.pnlbottom.Size = New System.Drawing.Size(692, 32)
		Me.pnlbottom.TabIndex = 3
		'
		'pnlbl
		'
		Me.pnlbl.Controls.Add(Me.btnbr2)
		Me.pnlbl.Controls.Add(Me.btnbr1)
		Me.pnlbl.Dock = System.Windows.Forms.DockStyle.Right
		Me.pnlbl.Location = New System.Drawing.Point(505, 3)
		Me.pnlbl.Margin = New System.Windows.Forms.Padding(0)
		Me.pnlbl.Name = "pnlBL"
		Me.pnlbl.Size = New System.Drawing.Size(184, 26)
		Me.pnlbl.TabIndex = 9
		'
		'btnbr2
		'
		Me.btnbr2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnbr2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnbr2.Location = New System.Drawing.Point(109, -1)
		Me.btnbr2.Name = "btnBR2"
		Me.btnbr2.Size = New System.Drawing.Size(75, 28)
		Me.btnbr2.TabIndex = 2
		Me.btnbr2.Text = "닫기(&C)"
		Me.btnbr2.UseVisualStyleBackColor = True
		'
		'btnbr1
		'
		Me.btnbr1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnbr1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnbr1.Location = New System.Drawing.Point(28, -1)
		Me.btnbr1.Name = "btnBR1"
		Me.btnbr1.Size = New System.Drawing.Size(75, 28)
		Me.btnbr1.TabIndex = 1
		Me.btnbr1.Text = "선택(&S)"
		Me.btnbr1.UseVisualStyleBackColor = True
		'
		'btnbL1
		'
		Me.btnbL1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnbL1.Location = New System.Drawing.Point(3, 2)
		Me.btnbL1.Name = "btnBL1"
		Me.btnbL1.Size = New System.Drawing.Size(75, 28)
		Me.btnbL1.TabIndex = 0
		Me.btnbL1.TabStop = False
		Me.btnbL1.Text = "추가(&I)"
		Me.btnbL1.UseVisualStyleBackColor = True
		'
		'pnlmiddle
		'
		Me.pnlmiddle.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnlmiddle.Location = New System.Drawing.Point(1, 33)
		Me.pnlmiddle.Name = "pnlMiddle"
		Me.pnlmiddle.Size = New System.Drawing.Size(692, 402)
		Me.pnlmiddle.TabIndex = 2
		'
		'B_HELP1
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(694, 468)
		Me.ControlBox = False
		Me.Controls.Add(Me.grpCond)
		Me.Controls.Add(Me.pnlmiddle)
		Me.Controls.Add(Me.pnlbottom)
		Me.Controls.Add(Me.pnlTop)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "B_HELP1"
		Me.Padding = New System.Windows.Forms.Padding(1)
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "B_HELP1"
		Me.pnlTop.ResumeLayout(False)
		Me.pnlbottom.ResumeLayout(False)
		Me.pnlbl.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
    Public WithEvents grpCond As System.Windows.Forms.GroupBox
	Public WithEvents ttpMain As ToolTipP1
	Public WithEvents pnlTop As System.Windows.Forms.Panel
	Public WithEvents btnsearch As ButtonP1
	Public WithEvents btncond As ButtonP1
	Public WithEvents pnlbottom As System.Windows.Forms.Panel
	Public WithEvents btnbL1 As ButtonP1
	Public WithEvents btnbr1 As ButtonP1
	Public WithEvents btnbr2 As ButtonP1
	Public WithEvents pnlmiddle As System.Windows.Forms.Panel
	Public WithEvents pnlbl As System.Windows.Forms.Panel
End Class
