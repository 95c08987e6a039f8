<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class B_HELP2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(B_HELP2))
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.pnlSearch = New System.Windows.Forms.Panel()
        Me.objSearch = New Peace.TextSelect()
        Me.btnSearch = New Peace.ButtonP1()
        Me.pnlMiddle = New System.Windows.Forms.Panel()
        Me.splMain = New System.Windows.Forms.SplitContainer()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.pnlBL = New System.Windows.Forms.Panel()
        Me.btnBR1 = New Peace.ButtonP1()
        Me.btnBR2 = New Peace.ButtonP1()
        Me.btnBL1 = New Peace.ButtonP1()
        Me.ttpMain = New Peace.ToolTipP1()
        Me.pnlTop.SuspendLayout()
        Me.pnlMiddle.SuspendLayout()
        Me.splMain.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlBL.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlTop.Controls.Add(Me.pnlSearch)
        Me.pnlTop.Controls.Add(Me.objSearch)
        Me.pnlTop.Controls.Add(Me.btnSearch)
        Me.pnlTop.Location = New System.Drawing.Point(2, 1)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlTop.Size = New System.Drawing.Size(520, 100)
        Me.pnlTop.TabIndex = 1
        '
        'pnlSearch
        '
        Me.pnlSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSearch.Location = New System.Drawing.Point(4, 31)
        Me.pnlSearch.Margin = New System.Windows.Forms.Padding(1)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlSearch.Size = New System.Drawing.Size(510, 65)
        Me.pnlSearch.TabIndex = 2
        '
        'objSearch
        '
        Me.objSearch.ButtonTitle = "검색명칭"
        Me.objSearch.Location = New System.Drawing.Point(4, 4)
        Me.objSearch.Margin = New System.Windows.Forms.Padding(1)
        Me.objSearch.Name = "objSearch"
        Me.objSearch.PanelStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.objSearch.Size = New System.Drawing.Size(415, 25)
        Me.objSearch.TabIndex = 0
        Me.objSearch.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.objSearch.TextBoxConnection = Nothing
        Me.objSearch.TextBoxSource = Nothing
        Me.objSearch.TextBoxSQL = Nothing
        Me.objSearch.TextForeColor = System.Drawing.Color.Empty
        Me.objSearch.TextScrollBars = System.Windows.Forms.ScrollBars.None
        Me.objSearch.TextStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.objSearch.UseSendTab = False
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnSearch.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.btnSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSearch.ImageIndex = 9
        Me.btnSearch.ImageLink = True
        Me.btnSearch.Location = New System.Drawing.Point(420, 4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(95, 25)
        Me.btnSearch.TabIndex = 1
        Me.btnSearch.TabStop = False
        Me.btnSearch.Text = "검 색  "
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'pnlMiddle
        '
        Me.pnlMiddle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMiddle.Controls.Add(Me.splMain)
        Me.pnlMiddle.Location = New System.Drawing.Point(2, 104)
        Me.pnlMiddle.Name = "pnlMiddle"
        Me.pnlMiddle.Size = New System.Drawing.Size(520, 324)
        Me.pnlMiddle.TabIndex = 0
        '
        'splMain
        '
        Me.splMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splMain.IsSplitterFixed = True
        Me.splMain.Location = New System.Drawing.Point(0, 0)
        Me.splMain.Name = "splMain"
        Me.splMain.Panel2MinSize = 50
        Me.splMain.Size = New System.Drawing.Size(518, 322)
        Me.splMain.SplitterDistance = 464
        Me.splMain.TabIndex = 0
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlBottom.Controls.Add(Me.pnlBL)
        Me.pnlBottom.Controls.Add(Me.btnBL1)
        Me.pnlBottom.Location = New System.Drawing.Point(2, 431)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlBottom.Size = New System.Drawing.Size(520, 32)
        Me.pnlBottom.TabIndex = 2
        '
        'pnlBL
        '
        Me.pnlBL.Controls.Add(Me.btnBR1)
        Me.pnlBL.Controls.Add(Me.btnBR2)
        Me.pnlBL.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlBL.Location = New System.Drawing.Point(333, 3)
        Me.pnlBL.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlBL.Name = "pnlBL"
        Me.pnlBL.Size = New System.Drawing.Size(184, 26)
        Me.pnlBL.TabIndex = 1
        '
        'btnBR1
        '
        Me.btnBR1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBR1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBR1.Location = New System.Drawing.Point(28, -1)
        Me.btnBR1.Name = "btnBR1"
        Me.btnBR1.Size = New System.Drawing.Size(75, 28)
        Me.btnBR1.TabIndex = 0
        Me.btnBR1.Text = "선택(&S)"
        Me.btnBR1.UseVisualStyleBackColor = True
        '
        'btnBR2
        '
        Me.btnBR2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBR2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBR2.Location = New System.Drawing.Point(109, -1)
        Me.btnBR2.Name = "btnBR2"
        Me.btnBR2.Size = New System.Drawing.Size(75, 28)
        Me.btnBR2.TabIndex = 1
        Me.btnBR2.Text = "닫기(&C)"
        Me.btnBR2.UseVisualStyleBackColor = True
        '
        'btnBL1
        '
        Me.btnBL1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBL1.Location = New System.Drawing.Point(3, 2)
        Me.btnBL1.Name = "btnBL1"
        Me.btnBL1.Size = New System.Drawing.Size(75, 28)
        Me.btnBL1.TabIndex = 0
        Me.btnBL1.TabStop = False
        Me.btnBL1.Text = "추가(&I)"
        Me.btnBL1.UseVisualStyleBackColor = True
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
        'B_HELP2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 468)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMiddle)
        Me.Controls.Add(Me.pnlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "B_HELP2"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "B_HELP2"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlMiddle.ResumeLayout(False)
        Me.splMain.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBL.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SpreadP11 As SpreadP1
    Public WithEvents ttpMain As ToolTipP1
    Public WithEvents pnlTop As System.Windows.Forms.Panel
    Public WithEvents pnlSearch As System.Windows.Forms.Panel
    Public WithEvents objSearch As TextSelect
    Public WithEvents btnSearch As ButtonP1
    Public WithEvents pnlMiddle As System.Windows.Forms.Panel
    Public WithEvents pnlBottom As System.Windows.Forms.Panel
    Public WithEvents pnlBL As System.Windows.Forms.Panel
    Public WithEvents btnBR1 As ButtonP1
    Public WithEvents btnBR2 As ButtonP1
    Public WithEvents btnBL1 As ButtonP1
    Public WithEvents splMain As System.Windows.Forms.SplitContainer
End Class
