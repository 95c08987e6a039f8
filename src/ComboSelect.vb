' A user control pairing a title button with a combo box inside a table layout panel, and
' re-raising the button and combo box events as its own so a host form can handle them. Each
' public property stores its value in a private field and pushes it straight to the inner control,
' so the getters echo the last value set rather than reading the control. The Data property fills
' the list from a semicolon-separated string, and Clear empties it. While UseSendTab is on, each
' key pressed in the combo box is also passed on to SendTab after the host has seen it.
Imports System.ComponentModel

Public Class ComboSelect
    ''' <summary>
    ''' m_SendTab is read by the combo box KeyDown handler, and m_Data holds the raw string last
    ''' given to Data.
    ''' </summary>
    Private m_Data As String = "", m_SendTab As Boolean = True
    Private m_CellBorderStyle As TableLayoutPanelCellBorderStyle = TableLayoutPanelCellBorderStyle.Single
    Private m_ButtonTitle As String = "Title", m_ButtonEnabled As Boolean = False
    Private m_ComboBoxEnabled As Boolean = True
    Private m_ComboBoxDropDownStyle As ComboBoxStyle = ComboBoxStyle.DropDownList

    Public Event btnTitleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Event btnTitleKeyDown As System.Windows.Forms.KeyEventHandler
    Public Event cboTextSelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Event cboTextKeyDown As System.Windows.Forms.KeyEventHandler

    Public Sub New()
        Me.InitializeComponent()
        Me.ttpMain.SetToolTip(btnTitle, "검색창을 표시합니다.")
    End Sub

    <Description("[Enter] 시 다음 컨트롤로 이동 여부를 선택합니다."), _
    DefaultValue(True)> _
    Public Property UseSendTab() As Boolean
        Set(ByVal value As Boolean)
            Me.m_SendTab = value
        End Set
        Get
            Return m_SendTab
        End Get
    End Property

    <Description("컨트롤의 [내부스타일]을 지정합니다."), _
    DefaultValue(1)> _
    Public Property PanelStyle() As TableLayoutPanelCellBorderStyle
        Set(ByVal value As TableLayoutPanelCellBorderStyle)
            Me.m_CellBorderStyle = value
            Me.tlpMain.CellBorderStyle = value
        End Set
        Get
            Return m_CellBorderStyle
        End Get
    End Property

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
            ' Disabling sets the text color to cForeColor, while enabling leaves ForeColor
            ' unchanged.
            If value = False Then
                Me.btnTitle.ForeColor = cForeColor
            End If
        End Set
        Get
            Return Me.m_ButtonEnabled
        End Get
    End Property

    <Description("콤보박스의 [사용여부]를 지정합니다."), _
    DefaultValue(True)> _
    Public Property TextEnabled() As Boolean
        Set(ByVal value As Boolean)
            Me.m_ComboBoxEnabled = value
            Me.cboText.Enabled = value
            If value = False Then
                Me.cboText.BackColor = cDisabledColor
            Else
                Me.cboText.BackColor = cEnabledColor
            End If
        End Set
        Get
            Return Me.m_ComboBoxEnabled
        End Get
    End Property

    <Description("콤보박스의 [스타일]을 지정합니다."), _
    DefaultValue(2)> _
    Public Property DropDownStyle() As ComboBoxStyle
        Set(ByVal value As ComboBoxStyle)
            Me.m_ComboBoxDropDownStyle = value
            Me.cboText.DropDownStyle = value
        End Set
        Get
            Return Me.m_ComboBoxDropDownStyle
        End Get
    End Property

    <Description("[리스트열]을 지정합니다."), _
    DefaultValue("Data")> _
    Public Property Data() As String
        Set(ByVal value As String)
            ' Split keeps empty pieces, so "A;;B" gives three items, the middle one an empty
            ' string, and "A;B;C" gives three items with "A" selected.
            Dim splitValue As String() = Split(value, ";")
            Me.m_Data = value
            ' The old items and text are cleared before the new ones are added, so each assignment
            ' replaces the list rather than appending to it.
            Me.cboText.Items.Clear()
            Me.cboText.Text = ""
            Me.cboText.Items.AddRange(splitValue)
            Me.cboText.SelectedIndex = 0
        End Set
        Get
            Return Me.m_Data
        End Get
    End Property

    Private Sub btnTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTitle.Click
        RaiseEvent btnTitleClick(sender, e)
    End Sub
    Private Sub btnTitle_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnTitle.KeyDown
        RaiseEvent btnTitleKeyDown(sender, e)
    End Sub

    Private Sub cboText_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboText.KeyDown
        ' The event is raised before SendTab, so subscribers see the key before focus handling
        ' runs.
        RaiseEvent cboTextKeyDown(sender, e)
        If Me.m_SendTab Then
            SendTab(e.KeyCode)
        End If
    End Sub
    Private Sub cboText_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboText.GotFocus
        Me.cboText.BackColor = cGotFocusColor
    End Sub
    Private Sub cboText_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboText.LostFocus
        Me.cboText.BackColor = cLostFocusColor
    End Sub
    Private Sub cboText_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboText.SelectedIndexChanged
        RaiseEvent cboTextSelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Keeps the layout panel pinned to the top left and filling the whole control whenever its
    ''' size changes.
    ''' </summary>
    Private Sub ComboSelect_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.tlpMain.Top = 0
        Me.tlpMain.Left = 0
        Me.tlpMain.Width = Me.Width
        Me.tlpMain.Height = Me.Height
    End Sub

    ''' <summary>
    ''' Resets the items, the text and the stored Data string together, and always returns True.
    ''' </summary>
    Public Function Clear() As Boolean
        Me.cboText.Items.Clear()
        Me.cboText.Text = ""
        Me.m_Data = ""
        Return True
    End Function
End Class
