Option Explicit On
Option Strict On

''' <summary>
''' 하나의 일자를 선택합니다 (TermSelect의 단일 일자형).
''' </summary>
Public Class DateSelect

    Sub New()

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()
        ' InitializeComponent() 호출 뒤에 초기화 코드를 추가하십시오.
        '툴팁
        ttpMain.SetToolTip(Me.btnTitle, "검색창을 표시합니다.")
        ttpMain.SetToolTip(Me.dtpSDate, "검색할 [일자]를 선택합니다.")

        '초기값
        SDATE = Now.Date
    End Sub

    Private Sub Date_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpSDate.KeyDown
        SendTab(e.KeyCode)
    End Sub

    Private Sub Date_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpSDate.ValueChanged
        m_SDATE = dtpSDate.Value
    End Sub

    Private Sub DateSelect_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        tlpMain.Top = 0
        tlpMain.Left = 0
        tlpMain.Width = Me.Width
        tlpMain.Height = Me.Height
    End Sub

#Region " * 프로퍼티"
    Private m_SDATE As Date

    <System.ComponentModel.DefaultValue("Title"), _
     System.ComponentModel.Description("검색버튼의 [문자열]을 지정합니다.")> Public Property ButtonTitle() As String
        Get
            Return m_ButtonTitle
        End Get
        Set(ByVal value As String)
            m_ButtonTitle = value
            Me.btnTitle.Text = value
        End Set
    End Property
    Private m_ButtonTitle As String = "Title"

    <System.ComponentModel.Description("검색버튼의 [사용여부]를 지정합니다."), _
    System.ComponentModel.DefaultValue(True)> Public Property ButtonEnabled() As Boolean
        Get
            Return m_ButtonEnabled
        End Get
        Set(ByVal value As Boolean)
            m_ButtonEnabled = value
            Me.btnTitle.Enabled = value
            If value = False Then btnTitle.ForeColor = cForeColor
        End Set
    End Property
    Private m_ButtonEnabled As Boolean = False

    <System.ComponentModel.DefaultValue("2006/07/28"), System.ComponentModel.Description("[일자]를 지정합니다.")> _
    Public Property SDATE() As Date
        Get
            Return m_SDATE
        End Get
        Set(ByVal value As Date)
            m_SDATE = value
            Me.dtpSDate.Value = value
        End Set
    End Property
#End Region

End Class
