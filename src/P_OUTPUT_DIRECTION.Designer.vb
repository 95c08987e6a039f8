<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class P_OUTPUT_DIRECTION
    Inherits Peace.B_PFP1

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
        Me.PanelP11 = New Peace.PanelP1()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.vS1 = New Peace.SpreadP1()
        Me.SheetView1 = New FarPoint.Win.Spread.SheetView()
        Me.objDEPT2 = New Peace.ComboSelect()
        Me.objDEPT1 = New Peace.ComboSelect()
        Me.objDEPT1_CODE = New Peace.ComboSelect()
        Me.objDEPT2_CODE = New Peace.ComboSelect()
        Me.cboRGCD = New Peace.ComboSelect()
        Dim InputMap5 As FarPoint.Win.Spread.InputMap = New FarPoint.Win.Spread.InputMap()
        Me.pnlTop.SuspendLayout()
        Me.grpCond.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.PanelP11.SuspendLayout()
        CType(Me.vS1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SheetView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.cboRGCD)
        Me.pnlTop.Size = New System.Drawing.Size(1184, 34)
        Me.pnlTop.Controls.SetChildIndex(Me.cboRGCD, 0)
        Me.pnlTop.Controls.SetChildIndex(Me.btnCond, 0)
        Me.pnlTop.Controls.SetChildIndex(Me.btnSearch, 0)
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSearch.Location = New System.Drawing.Point(1093, 3)
        Me.btnSearch.Size = New System.Drawing.Size(88, 28)
        '
        'btnCond
        '
        Me.btnCond.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnCond.Location = New System.Drawing.Point(3, 3)
        Me.btnCond.Size = New System.Drawing.Size(95, 28)
        '
        'grpCond
        '
        Me.grpCond.Controls.Add(Me.objDEPT2)
        Me.grpCond.Controls.Add(Me.objDEPT1)
        Me.grpCond.Controls.Add(Me.objDEPT1_CODE)
        Me.grpCond.Controls.Add(Me.objDEPT2_CODE)
        Me.grpCond.Location = New System.Drawing.Point(98, 89)
        Me.grpCond.Size = New System.Drawing.Size(10, 10)
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.vS1)
        Me.pnlMain.Controls.Add(Me.PanelP11)
        Me.pnlMain.Location = New System.Drawing.Point(0, 62)
        Me.pnlMain.Size = New System.Drawing.Size(1184, 504)
        '
        'PanelP11
        '
        Me.PanelP11.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.PanelP11.Controls.Add(Me.ProgressBar1)
        Me.PanelP11.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.PanelP11.Location = New System.Drawing.Point(41, 215)
        Me.PanelP11.Name = "PanelP11"
        Me.PanelP11.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelP11.Size = New System.Drawing.Size(726, 77)
        Me.PanelP11.TabIndex = 8
        '
        'ProgressBar1
        '
        Me.ProgressBar1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ProgressBar1.Location = New System.Drawing.Point(22, 25)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(697, 31)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 9
        '
        'vS1
        '
        Me.vS1.AccessibleDescription = ""
        Me.vS1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vS1.Location = New System.Drawing.Point(0, 0)
        Me.vS1.Name = "vS1"
        Me.vS1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SheetView1})
        Me.vS1.Size = New System.Drawing.Size(1184, 504)
        Me.vS1.TabIndex = 9
        InputMap5.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Enter, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextColumn)
        InputMap5.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToPreviousColumn)
        InputMap5.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Right, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextColumn)
        Me.vS1.SetInputMap(FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused, FarPoint.Win.Spread.OperationMode.Normal, InputMap5)
        '
        'SheetView1
        '
        Me.SheetView1.Reset()
        Me.SheetView1.SheetName = "Sheet1"
        '
        'objDEPT2
        '
        Me.objDEPT2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.objDEPT2.ButtonTitle = "영업부"
        Me.objDEPT2.CausesValidation = False
        Me.objDEPT2.Data = ""
        Me.objDEPT2.Location = New System.Drawing.Point(241, 78)
        Me.objDEPT2.Margin = New System.Windows.Forms.Padding(1)
        Me.objDEPT2.Name = "objDEPT2"
        Me.objDEPT2.Size = New System.Drawing.Size(208, 25)
        Me.objDEPT2.TabIndex = 57
        '
        'objDEPT1
        '
        Me.objDEPT1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.objDEPT1.ButtonTitle = "구분"
        Me.objDEPT1.CausesValidation = False
        Me.objDEPT1.Data = ""
        Me.objDEPT1.Location = New System.Drawing.Point(4, 78)
        Me.objDEPT1.Margin = New System.Windows.Forms.Padding(1)
        Me.objDEPT1.Name = "objDEPT1"
        Me.objDEPT1.Size = New System.Drawing.Size(208, 25)
        Me.objDEPT1.TabIndex = 55
        '
        'objDEPT1_CODE
        '
        Me.objDEPT1_CODE.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.objDEPT1_CODE.ButtonEnabled = True
        Me.objDEPT1_CODE.ButtonTitle = "구분"
        Me.objDEPT1_CODE.CausesValidation = False
        Me.objDEPT1_CODE.Data = ""
        Me.objDEPT1_CODE.Location = New System.Drawing.Point(92, 78)
        Me.objDEPT1_CODE.Margin = New System.Windows.Forms.Padding(1)
        Me.objDEPT1_CODE.Name = "objDEPT1_CODE"
        Me.objDEPT1_CODE.Size = New System.Drawing.Size(133, 25)
        Me.objDEPT1_CODE.TabIndex = 56
        Me.objDEPT1_CODE.Visible = False
        '
        'objDEPT2_CODE
        '
        Me.objDEPT2_CODE.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.objDEPT2_CODE.ButtonEnabled = True
        Me.objDEPT2_CODE.ButtonTitle = "영업부"
        Me.objDEPT2_CODE.CausesValidation = False
        Me.objDEPT2_CODE.Data = ""
        Me.objDEPT2_CODE.Location = New System.Drawing.Point(344, 78)
        Me.objDEPT2_CODE.Margin = New System.Windows.Forms.Padding(1)
        Me.objDEPT2_CODE.Name = "objDEPT2_CODE"
        Me.objDEPT2_CODE.Size = New System.Drawing.Size(133, 25)
        Me.objDEPT2_CODE.TabIndex = 58
        Me.objDEPT2_CODE.Visible = False
        '
        'cboRGCD
        '
        Me.cboRGCD.ButtonTitle = "대표공정"
        Me.cboRGCD.Data = ""
        Me.cboRGCD.Location = New System.Drawing.Point(102, 5)
        Me.cboRGCD.Margin = New System.Windows.Forms.Padding(1)
        Me.cboRGCD.Name = "cboRGCD"
        Me.cboRGCD.Size = New System.Drawing.Size(208, 25)
        Me.cboRGCD.TabIndex = 3
        Me.cboRGCD.Visible = False
        '
        'P_OUTPUT_DIRECTION
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.ClientSize = New System.Drawing.Size(1184, 566)
        Me.ContextMenuStrip = Me.cmsMain
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "P_OUTPUT_DIRECTION"
        Me.Text = ""
        Me.Controls.SetChildIndex(Me.pnlTop, 0)
        Me.Controls.SetChildIndex(Me.pnlMain, 0)
        Me.Controls.SetChildIndex(Me.grpCond, 0)
        Me.pnlTop.ResumeLayout(False)
        Me.grpCond.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.PanelP11.ResumeLayout(False)
        CType(Me.vS1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SheetView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents vS2 As SpreadP1
    Friend WithEvents PanelP11 As PanelP1
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents vS1 As SpreadP1
    Friend WithEvents SheetView1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents objDEPT2 As ComboSelect
    Friend WithEvents objDEPT1 As ComboSelect
    Friend WithEvents objDEPT1_CODE As ComboSelect
    Friend WithEvents objDEPT2_CODE As ComboSelect
    Friend WithEvents cboRGCD As ComboSelect
End Class
