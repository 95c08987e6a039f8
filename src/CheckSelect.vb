Imports System.ComponentModel

''' <summary>
''' ';'로 구분된 항목을 체크리스트로 표시합니다. 항목의 순서(1부터)가 코드입니다 (M_CTR.CHK2SQL).
''' </summary>
Public Class CheckSelect
    Private m_Data As String = ""
    Private m_ButtonTitle As String = "Title", m_ButtonEnabled As Boolean = False
    Private m_AllChecked As Boolean = False

    Public Sub New()
        Me.InitializeComponent()
        Me.ttpMain.SetToolTip(btnTitle, "검색창을 표시합니다.")
    End Sub

    <Description("검색버튼의 [문자열]을 지정합니다."), _
    DefaultValue("Title")> _
    Public Property ButtonTitle() As String
        Set(ByVal value As String)
            Me.m_ButtonTitle = value
            Me.btnTitle.Text = value
        End Set
        Get
            Return Me.m_ButtonTitle
        End Get
    End Property

    <Description("검색버튼의 [사용여부]를 지정합니다."), _
    DefaultValue(False)> _
    Public Property ButtonEnabled() As Boolean
        Set(ByVal value As Boolean)
            Me.m_ButtonEnabled = value
            Me.btnTitle.Enabled = value
            If value = False Then
                Me.btnTitle.ForeColor = cForeColor
            End If
        End Set
        Get
            Return Me.m_ButtonEnabled
        End Get
    End Property

    <Description("항목의 [폭]을 지정합니다."), _
    DefaultValue(80)> _
    Public Property ColumnWidth() As Integer
        Set(ByVal value As Integer)
            Me.clbText.ColumnWidth = value
        End Set
        Get
            Return Me.clbText.ColumnWidth
        End Get
    End Property

    <Description("모든 항목의 [선택여부]를 지정합니다."), _
    DefaultValue(False)> _
    Public Property AllChecked() As Boolean
        Set(ByVal value As Boolean)
            Dim i As Integer
            Me.m_AllChecked = value
            For i = 0 To Me.clbText.Items.Count - 1
                Me.clbText.SetItemChecked(i, value)
            Next
        End Set
        Get
            Return Me.m_AllChecked
        End Get
    End Property

    <Description("[리스트열]을 지정합니다."), _
    DefaultValue("")> _
    Public Property Data() As String
        Set(ByVal value As String)
            '-- 새 항목은 AllChecked 값으로 체크
            Dim splitValue As String() = Split(value, ";")
            Dim i As Integer
            Me.m_Data = value
            Me.clbText.Items.Clear()
            For i = 0 To UBound(splitValue)
                Me.clbText.Items.Add(splitValue(i), Me.m_AllChecked)
            Next
        End Set
        Get
            Return Me.m_Data
        End Get
    End Property

    Private Sub clbText_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles clbText.KeyDown
        SendTab(e.KeyCode)
    End Sub

    Private Sub CheckSelect_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.tlpMain.Top = 0
        Me.tlpMain.Left = 0
        Me.tlpMain.Width = Me.Width
        Me.tlpMain.Height = Me.Height
    End Sub
End Class
