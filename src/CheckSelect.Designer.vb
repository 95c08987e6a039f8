<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CheckSelect
    Inherits System.Windows.Forms.UserControl

    'UserControl은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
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
		Me.ttpMain = New Peace.ToolTipP1()
		Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
		Me.clbText = New System.Windows.Forms.CheckedListBox()
		Me.btnTitle = New Peace.ButtonP1()
		Me.tlpMain.SuspendLayout()
		Me.SuspendLayout()
		'
		'ttpMain
		'
		Me.ttpMain.AutoPopDelay = 5000
		Me.ttpMain.InitialDelay = 250
		Me.ttpMain.IsBalloon = True
		Me.ttpMain.ReshowDelay = 100
		Me.ttpMain.ShowAlways = True
		Me.ttpMain.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
		Me.ttpMain.ToolTipTitle = "Information"
		'
		'tlpMain
		'
		Me.tlpMain.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
		Me.tlpMain.ColumnCount = 2
		Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 77.0!))
		Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.tlpMain.Controls.Add(Me.clbText, 1, 0)
		Me.tlpMain.Controls.Add(Me.btnTitle, 0, 0)
		Me.tlpMain.Location = New System.Drawing.Point(0, 0)
		Me.tlpMain.Margin = New System.Windows.Forms.Padding(1)
		Me.tlpMain.Name = "tlpMain"
		Me.tlpMain.RowCount = 1
		Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.tlpMain.Size = New System.Drawing.Size(415, 25)
		Me.tlpMain.TabIndex = 0
		'
		'clbText
		'
		Me.clbText.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.clbText.CheckOnClick = True
		Me.clbText.ColumnWidth = 80
		Me.clbText.Dock = System.Windows.Forms.DockStyle.Fill
		Me.clbText.FormattingEnabled = True
		Me.clbText.Location = New System.Drawing.Point(80, 5)
		Me.clbText.Margin = New System.Windows.Forms.Padding(1, 4, 1, 1)
		Me.clbText.MultiColumn = True
		Me.clbText.Name = "clbText"
		Me.clbText.Size = New System.Drawing.Size(333, 18)
		Me.clbText.TabIndex = 1
		'
		'btnTitle
		'
		Me.btnTitle.Dock = System.Windows.Forms.DockStyle.Fill
		Me.btnTitle.Enabled = False
		Me.btnTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnTitle.Location = New System.Drawing.Point(2, 2)
		Me.btnTitle.Margin = New System.Windows.Forms.Padding(1)
		Me.btnTitle.Name = "btnTitle"
		Me.btnTitle.Size = New System.Drawing.Size(75, 21)
		Me.btnTitle.TabIndex = 0
		Me.btnTitle.TabStop = False
		Me.btnTitle.Text = "Title"
		Me.btnTitle.UseVisualStyleBackColor = True
		'
		'CheckSelect
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.tlpMain)
		Me.Margin = New System.Windows.Forms.Padding(1)
		Me.Name = "CheckSelect"
		Me.Size = New System.Drawing.Size(415, 25)
		Me.tlpMain.ResumeLayout(False)
		Me.ResumeLayout(False)

    End Sub
    Public WithEvents ttpMain As Peace.ToolTipP1
	Public WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
	Public WithEvents clbText As System.Windows.Forms.CheckedListBox
	Public WithEvents btnTitle As Peace.ButtonP1

End Class
