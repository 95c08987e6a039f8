' A user control that places a titled search button inside a table layout panel that always fills
' the control. Each property setter writes both a backing field and the matching child control, so
' the getters return the stored value rather than reading the control back. The button's click and
' key-down events are re-raised as this control's own events for the hosting form.
Imports System.ComponentModel

Public Class NoneSelect

    ''' <summary>
    ''' Kept in step with tlpMain.CellBorderStyle only by the PanelStyle setter; the getter reads
    ''' this field alone.
    ''' </summary>
    Private m_CellBorderStyle As TableLayoutPanelCellBorderStyle = TableLayoutPanelCellBorderStyle.Single
    Private m_ButtonTitle As String = "Title"
    Private m_ButtonEnabled As Boolean = False
    Private m_SendTab As Boolean = True

    Public Sub New()
        InitializeComponent()
        ttpMain.SetToolTip(btnTitle, "검색창을 표시합니다.")
    End Sub

    <DefaultValue(True)> _
    <Description("[Enter] 시 다음 컨트롤로 이동 여부를 선택합니다.")> _
    Public Property UseSendTab() As Boolean
        Get
            Return m_SendTab
        End Get
        Set(ByVal value As Boolean)
            m_SendTab = value
        End Set
    End Property

    <Description("컨트롤의 [내부스타일]을 지정합니다.")> _
    <DefaultValue(TableLayoutPanelCellBorderStyle.Single)> _
    Public Property PanelStyle() As TableLayoutPanelCellBorderStyle
        Get
            Return m_CellBorderStyle
        End Get
        Set(ByVal value As TableLayoutPanelCellBorderStyle)
            m_CellBorderStyle = value
            tlpMain.CellBorderStyle = value
        End Set
    End Property

    <Description("검색버튼의 [문자열]을 지정합니다.")> _
    <DefaultValue("Title")> _
    Public Property ButtonTitle() As String
        Get
            Return m_ButtonTitle
        End Get
        Set(ByVal value As String)
            ' The getter returns only this stored copy. It starts as "Title", matching the button's
            ' designer text.
            m_ButtonTitle = value
            btnTitle.Text = value
        End Set
    End Property

    <Description("검색버튼의 [사용여부]를 지정합니다.")> _
    <DefaultValue(False)> _
    Public Property ButtonEnabled() As Boolean
        Get
            Return m_ButtonEnabled
        End Get
        Set(ByVal value As Boolean)
            m_ButtonEnabled = value
            btnTitle.Enabled = value
            ' Disabling also resets the button's text color to M_CTR.cForeColor, while enabling
            ' leaves ForeColor unchanged, so whatever color was last set stays after re-enabling.
            If value = False Then btnTitle.ForeColor = M_CTR.cForeColor
        End Set
    End Property

    Public Event btnTitleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Private Sub btnTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTitle.Click
        ' The sender passed on is the inner btnTitle, not this control, so handlers that need the
        ' control itself must not rely on sender.
        RaiseEvent btnTitleClick(sender, e)
    End Sub

    Public Event btnTitleKeyDown As System.Windows.Forms.KeyEventHandler
    Private Sub btnTitle_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles btnTitle.KeyDown
        RaiseEvent btnTitleKeyDown(sender, e)
    End Sub

    Private Sub NoneSelect_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' The panel is pinned at the origin and sized to the control's full Width and Height, so a
        ' 200 by 30 control gives a 200 by 30 panel.
        tlpMain.Top = 0
        tlpMain.Left = 0
        tlpMain.Width = Me.Width
        tlpMain.Height = Me.Height
    End Sub

End Class
