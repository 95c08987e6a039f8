' A user control that combines a label, a NumericUpDown and a search button, with a code and a
' display value held together in m_Data. Code is mirrored into nudText.Tag and Data into
' nudText.Text, and changes the user makes in nudText flow back into Data through ValueChanged
' before the control's own event is raised. Key-down handling forwards the key to hosts and then
' optionally calls M_CTR.SendTab. Focus handlers recolor nudText and select all of its text on
' keyboard entry, using m_Clicked, set on mouse-down, to skip the selection when focus came from a
' click. Child controls must exist before Code or Data is set, so the constructor runs
' InitializeComponent first.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class NumericSelect

    ''' <summary>
    ''' Code reads and writes its CODE member and Data its NAME member; the constructor's
    ''' assignments to Code and Data are the first writes to it.
    ''' </summary>
    Private m_Data As DATASPACE = Nothing
    Private m_SendTab As Boolean = True
    ''' <summary>
    ''' True from MouseDown until MouseUp or the next GotFocus, letting GotFocus tell a mouse-driven
    ''' focus from keyboard focus.
    ''' </summary>
    Private m_Clicked As Boolean = False

    Private m_CellBorderStyle As TableLayoutPanelCellBorderStyle = TableLayoutPanelCellBorderStyle.Single
    Private m_ButtonTitle As String = "Title"
    Private m_ButtonEnabled As Boolean = False
    Private m_NumberEnabled As Boolean = True
    Private m_NumberReadOnly As Boolean = False
    Private m_NumberInterceptArrowKeys As Boolean = True
    ''' <summary>
    ''' No initializer, so this holds Color.Empty until NumberForeColor is set.
    ''' </summary>
    Private m_NumberForeColor As Color
    Private m_NumberAlign As HorizontalAlignment = HorizontalAlignment.Right
    Private m_NumberBorderStyle As BorderStyle = BorderStyle.Fixed3D
    Private m_NumberDecimalPlaces As Integer = 0
    Private m_NumberIncrement As Integer = 1
    Private m_LabelVisible As Boolean = True
    ''' <summary>
    ''' No initializer, so LabelTitle returns Nothing until it is assigned.
    ''' </summary>
    Private m_LabelTitle As String
    Private m_LabelForeColor As System.Drawing.Color

    Public Sub New()
        InitializeComponent()
        ttpMain.SetToolTip(btnTitle, "검색창을 표시합니다.")

        ' These go through the setters, so nudText.Tag and nudText.Text are cleared along with
        ' m_Data.
        Me.Code = ""
        Me.Data = ""
    End Sub

    <Description("[Enter] 시 다음 컨트롤로 이동 여부를 선택합니다.")> _
    <DefaultValue(True)> _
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
            If value = False Then btnTitle.ForeColor = M_CTR.cForeColor
        End Set
    End Property

    <Description("NumericUpDown의 [사용여부]를 지정합니다.")> _
    <DefaultValue(True)> _
    Public Property NumberEnabled() As Boolean
        Get
            Return m_NumberEnabled
        End Get
        Set(ByVal value As Boolean)
            m_NumberEnabled = value
            ' This setter and NumberReadOnly both write nudText.BackColor, and whichever runs last
            ' decides the color; setting NumberReadOnly to True and then NumberEnabled to True
            ' shows the enabled color on a read-only box.
            nudText.Enabled = value

            If value = False Then
                nudText.BackColor = M_CTR.cDisabledColor
            Else
                nudText.BackColor = M_CTR.cEnabledColor
            End If
        End Set
    End Property

    <Description("NumericUpDown의 업다운버튼 [사용여부]를 지정합니다.")> _
    <DefaultValue(True)> _
    Public Property NumberInterceptArrowKeys() As Boolean
        Get
            Return m_NumberInterceptArrowKeys
        End Get
        Set(ByVal value As Boolean)
            m_NumberInterceptArrowKeys = value
            nudText.InterceptArrowKeys = value
        End Set
    End Property

    <Description("NumericUpDown의 [읽기전용] 여부를 지정합니다.")> _
    <DefaultValue(False)> _
    Public Property NumberReadOnly() As Boolean
        Get
            Return m_NumberReadOnly
        End Get
        Set(ByVal value As Boolean)
            m_NumberReadOnly = value
            nudText.ReadOnly = value

            If value = False Then
                nudText.BackColor = M_CTR.cEnabledColor
            Else
                nudText.BackColor = M_CTR.cDisabledColor
            End If
        End Set
    End Property

    <Description("NumericUpDown의 [소숫점 자릿수]를 설정합니다.")> _
    <DefaultValue(0)> _
    Public Property NumberDecimalPlaces() As Integer
        Get
            Return m_NumberDecimalPlaces
        End Get
        Set(ByVal value As Integer)
            m_NumberDecimalPlaces = value
            ' DecimalPlaces shapes nudText.Text, which ValueChanged copies into Data; with 2
            ' places a value of 5 yields Data "5.00".
            nudText.DecimalPlaces = value
        End Set
    End Property

    <Description("NumericUpDown의 [증가값]을 설정합니다.")> _
    <DefaultValue(1)> _
    Public Property NumberIncrement() As Integer
        Get
            Return m_NumberIncrement
        End Get
        Set(ByVal value As Integer)
            m_NumberIncrement = value
            ' The increment is an Integer, so with 2 decimal places a step of 1 moves 5.00 to 6.00
            ' and fractional steps cannot be set here.
            nudText.Increment = value
        End Set
    End Property

    <Description("NumericUpDown의 [외곽스타일]를 지정합니다.")> _
    <DefaultValue(BorderStyle.Fixed3D)> _
    Public Property NumberStyle() As BorderStyle
        Get
            Return m_NumberBorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            m_NumberBorderStyle = value
            nudText.BorderStyle = value
        End Set
    End Property

    <Description("NumericUpDown의 [정렬방식]을 지정합니다.")> _
    <DefaultValue(HorizontalAlignment.Right)> _
    Public Property NumberAlign() As HorizontalAlignment
        Get
            Return m_NumberAlign
        End Get
        Set(ByVal value As HorizontalAlignment)
            m_NumberAlign = value
            nudText.TextAlign = value
        End Set
    End Property

    <Description("NumericUpDown의 [전경색]을 지정합니다.")> _
    <DefaultValue(0)> _
    Public Property NumberForeColor() As Color
        Get
            Return m_NumberForeColor
        End Get
        Set(ByVal value As Color)
            m_NumberForeColor = value
            nudText.ForeColor = value
        End Set
    End Property

    <Description("Label의 [문자열]을 지정합니다.")> _
    <DefaultValue("Title")> _
    Public Property LabelTitle() As String
        Get
            Return m_LabelTitle
        End Get
        Set(ByVal value As String)
            m_LabelTitle = value
            lblText.Text = value
        End Set
    End Property

    <Description("Label의 [전경색]을 지정합니다.")> _
    <DefaultValue(0)> _
    Public Property LabelForeColor() As Color
        Get
            Return m_LabelForeColor
        End Get
        Set(ByVal value As Color)
            m_LabelForeColor = value
            lblText.ForeColor = value
        End Set
    End Property

    <Description("Label의 [표시 여부]를 지정합니다.")> _
    <DefaultValue(True)> _
    Public Property LabelVisible() As Boolean
        Get
            Return m_LabelVisible
        End Get
        Set(ByVal value As Boolean)
            m_LabelVisible = value
            lblText.Visible = value
        End Set
    End Property

    <Description("[코드]를 지정합니다.")> _
    <DefaultValue("")> _
    Public Property Code() As String
        Get
            Return m_Data.CODE
        End Get
        Set(ByVal value As String)
            m_Data.CODE = value
            nudText.Tag = value
        End Set
    End Property

    <Description("[데이터]를 지정합니다.")> _
    <DefaultValue("")> _
    Public Property Data() As String
        Get
            Return m_Data.NAME
        End Get
        Set(ByVal value As String)
            m_Data.NAME = value
            ' Data follows user edits because nudText_ValueChanged writes nudText.Text back
            ' through this setter.
            nudText.Text = value
        End Set
    End Property

    Public Event btnTitleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Private Sub btnTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTitle.Click
        RaiseEvent btnTitleClick(sender, e)
    End Sub

    Private Sub nudText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nudText.MouseDown
        m_Clicked = True
    End Sub

    Private Sub nudText_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nudText.MouseUp
        m_Clicked = False
    End Sub

    Public Event nudTextKeyDown As System.Windows.Forms.KeyEventHandler
    Private Sub nudText_KeyDown(sender As Object, e As KeyEventArgs) Handles nudText.KeyDown
        RaiseEvent nudTextKeyDown(sender, e)
        ' Host handlers see the key before SendTab runs, and SendTab is called for every key,
        ' receiving only the key code.
        If m_SendTab Then M_CTR.SendTab(e.KeyCode)
    End Sub

    Public Event btnTitleKeyDown As System.Windows.Forms.KeyEventHandler
    Private Sub btnTitle_KeyDown(sender As Object, e As KeyEventArgs) Handles btnTitle.KeyDown
        RaiseEvent btnTitleKeyDown(sender, e)
    End Sub

    Public Event nudTextValueChanged(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub nudText_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudText.ValueChanged
        ' Data is refreshed before the event is raised, so handlers reading Data get the new text.
        Me.Data = nudText.Text
        RaiseEvent nudTextValueChanged(sender, e)
    End Sub

    Private Sub nudText_GotFocus(sender As Object, e As EventArgs) Handles nudText.GotFocus
        ' Read-only boxes keep their disabled color, because the focus color is applied only when
        ' editing is allowed.
        If Me.NumberReadOnly = False Then nudText.BackColor = M_CTR.cGotFocusColor
        ' Keyboard entry selects the whole text so typing replaces it; after a click the selection
        ' is skipped so the caret stays where clicked, and the flag is reset here for the next
        ' focus.
        If Not m_Clicked Then
            nudText.Select(0, nudText.Text.Length)
        Else
            m_Clicked = False
        End If
    End Sub

    Private Sub nudText_LostFocus(sender As Object, e As EventArgs) Handles nudText.LostFocus
        ' The same read-only check as GotFocus, so a read-only box keeps its disabled color when
        ' it loses focus.
        If Me.NumberReadOnly = False Then nudText.BackColor = M_CTR.cLostFocusColor
    End Sub

    Private Sub MaskSelect_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' The panel is pinned at the origin and sized to the control's full Width and Height.
        tlpMain.Top = 0
        tlpMain.Left = 0
        tlpMain.Width = Me.Width
        tlpMain.Height = Me.Height
    End Sub

    ''' <summary>
    ''' Clears both values through their setters so nudText is cleared too; the function assigns no
    ''' result, so it always returns False.
    ''' </summary>
    Public Function DataClear() As Boolean
        Me.Code = ""
        Me.Data = ""
    End Function

End Class
