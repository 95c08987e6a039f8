' A user control that pairs a masked text box with a title button inside a table layout panel,
' which it stretches over itself on every resize. Typed text flows from the box's TextChanged
' handler into Data, which keeps it in the NAME field of a private structure. Code is kept in the
' same structure and mirrored into the box's Tag. Most properties write a backing field and push
' the value to the matching child control, so their getters return the field rather than reading
' the control. Click and key events of the children are re-raised to the host, and colours and tab
' sending come from M_CTR.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Public Class MaskSelect

#Region " Binary Layout "
    <StructLayout(LayoutKind.Sequential, Pack:=1, CharSet:=CharSet.Ansi)> _
    Private Structure DATASPACE
        Dim CODE As String
        Dim NAME As String
    End Structure

#End Region

#Region "전역변수 및 속성"

    ''' <summary>
    ''' Holds both Code (CODE) and Data (NAME); its string fields stay Nothing until the constructor
    ''' assigns empty strings through the properties.
    ''' </summary>
    Private m_Data As DATASPACE = Nothing
    Private m_SendTab As Boolean = True
    ''' <summary>
    ''' True between a mouse press and release on the text box; GotFocus reads it to decide whether
    ''' to select all text.
    ''' </summary>
    Private m_Clicked As Boolean = False

    Private m_CellBorderStyle As TableLayoutPanelCellBorderStyle = TableLayoutPanelCellBorderStyle.Single

    Private m_ButtonTitle As String = "Title"
    Private m_ButtonEnabled As Boolean = False

    Private m_MaskedTextBoxEnabled As Boolean = True
    Private m_MaskedTextBoxMultiline As Boolean = False
    Private m_MaskedTextBoxForeColor As Color
    Private m_MaskedTextBoxAlign As HorizontalAlignment = HorizontalAlignment.Left
    Private m_MaskedTextBoxBorderStyle As BorderStyle = BorderStyle.Fixed3D
    Private m_MaskedTextBoxMask As String = ""

#End Region

#Region "Public Event 정의"
    Public Event btnTitleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Event btnTitleKeyDown As System.Windows.Forms.KeyEventHandler
    Public Event mskTextKeyDown As System.Windows.Forms.KeyEventHandler
#End Region

#Region "메서드"

    Public Sub New()

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()

        ' InitializeComponent() 호출 뒤에 초기화 코드를 추가하세요.
        Me.ttpMain.SetToolTip(Me.btnTitle, "검색창을 표시합니다.")

        ' Going through the properties also sets the box's Tag and Text, not just the structure
        ' fields.
        Me.Code = ""
        Me.Data = ""
    End Sub

    Private Sub btnTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTitle.Click
        RaiseEvent btnTitleClick(sender, e)
    End Sub

    Private Sub mskText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mskText.MouseDown
        m_Clicked = True
    End Sub

    Private Sub mskText_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mskText.MouseUp
        m_Clicked = False
    End Sub

    Private Sub mskText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles mskText.KeyDown
        RaiseEvent mskTextKeyDown(sender, e)
        ' Host handlers for mskTextKeyDown run first, then the key code goes to M_CTR.SendTab only
        ' while UseSendTab is True.
        If m_SendTab = True Then
            M_CTR.SendTab(e.KeyCode)
        End If
    End Sub

    Private Sub btnTitle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnTitle.KeyDown
        RaiseEvent btnTitleKeyDown(sender, e)
    End Sub

    Private Sub mskText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskText.TextChanged
        ' Keeps m_Data.NAME in step with what the user types, so the Data getter returns the typed
        ' text without reading the box.
        Me.Data = mskText.Text
    End Sub

    Private Sub mskText_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskText.GotFocus
        mskText.BackColor = M_CTR.cGotFocusColor
        ' Text is selected in full only when no mouse press is pending; when the flag is set,
        ' selection is skipped and the flag is cleared here so the next focus change selects all
        ' again.
        If m_Clicked = False Then
            mskText.SelectAll()
        Else
            m_Clicked = False
        End If
    End Sub

    Private Sub mskText_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskText.LostFocus
        ' Restores the colour replaced in GotFocus; this overrides any colour TextEnabled set
        ' until the next focus change.
        mskText.BackColor = M_CTR.cLostFocusColor
    End Sub

    Private Sub MaskSelect_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Pins the layout panel to the control's full client area, because the panel is sized here
        ' by hand rather than docked.
        Me.tlpMain.Top = 0
        Me.tlpMain.Left = 0
        Me.tlpMain.Width = Me.Width
        Me.tlpMain.Height = Me.Height
    End Sub
#End Region

#Region "Public 함수"
    ''' <summary>
    ''' Empties the code, the displayed text and the mask together; Data is cleared before the mask,
    ''' so the text is emptied while the old mask still applies.
    ''' </summary>
    Public Function DataClear() As Boolean
        Me.Code = ""
        Me.Data = ""
        Me.TextMask = ""
    End Function
#End Region

#Region "속성"

    <DefaultValue(True)> _
    <Description("[Enter] 시 다음 컨트롤로 이동 여부를 선택합니다.")> _
    Public Property UseSendTab() As Boolean
        Get
            Return m_SendTab
        End Get
        Set(ByVal Value As Boolean)
            m_SendTab = Value
        End Set
    End Property

    <DefaultValue(TableLayoutPanelCellBorderStyle.Single)> _
    <Description("컨트롤의 [내부스타일]을 지정합니다.")> _
    Public Property PanelStyle() As TableLayoutPanelCellBorderStyle
        Get
            Return m_CellBorderStyle
        End Get
        Set(ByVal Value As TableLayoutPanelCellBorderStyle)
            m_CellBorderStyle = Value

            ' The setting reaches the panel only through this setter, so the field and the panel
            ' agree only after an assignment.
            Me.tlpMain.CellBorderStyle = Value
        End Set
    End Property

    <DefaultValue("Title")> _
    <Description("검색버튼의 [문자열]을 지정합니다.")> _
    Public Property ButtonTitle() As String
        Get
            Return m_ButtonTitle
        End Get
        Set(ByVal Value As String)
            m_ButtonTitle = Value
            Me.btnTitle.Text = Value
        End Set
    End Property

    <DefaultValue(False)> _
    <Description("검색버튼의 [사용여부]를 지정합니다.")> _
    Public Property ButtonEnabled() As Boolean
        Get
            Return m_ButtonEnabled
        End Get
        Set(ByVal Value As Boolean)
            m_ButtonEnabled = Value

            Me.btnTitle.Enabled = Value

            ' Disabling the button also sets its foreground to M_CTR.cForeColor; enabling leaves
            ' the foreground colour unchanged.
            If Value = False Then
                Me.btnTitle.ForeColor = M_CTR.cForeColor
            End If
        End Set
    End Property

    <DefaultValue(True)> _
    <Description("텍스트박스의 [사용여부]를 지정합니다.")> _
    Public Property TextEnabled() As Boolean
        Get
            Return m_MaskedTextBoxEnabled
        End Get
        Set(ByVal Value As Boolean)
            m_MaskedTextBoxEnabled = Value

            Me.mskText.Enabled = Value

            If Value = False Then
                ' Background is chosen from M_CTR by state: cDisabledColor when False,
                ' cEnabledColor when True.
                Me.mskText.BackColor = M_CTR.cDisabledColor
            Else
                Me.mskText.BackColor = M_CTR.cEnabledColor
            End If
        End Set

    End Property

    <DefaultValue(False)> _
    <Description("텍스트박스의 [다중라인]을 설정합니다.")> _
    Public Property MultiLine() As Boolean
        Get
            Return m_MaskedTextBoxMultiline
        End Get
        Set(ByVal Value As Boolean)
            m_MaskedTextBoxMultiline = Value

            Me.mskText.Multiline = Value
        End Set
    End Property

    <DefaultValue(BorderStyle.Fixed3D)> _
    <Description("텍스트박스의 [외곽스타일]를 지정합니다.")> _
    Public Property TextStyle() As BorderStyle
        Get
            Return m_MaskedTextBoxBorderStyle
        End Get
        Set(ByVal Value As BorderStyle)
            m_MaskedTextBoxBorderStyle = Value

            Me.mskText.BorderStyle = Value
        End Set
    End Property

    <DefaultValue(HorizontalAlignment.Left)> _
    <Description("텍스트박스의 [정렬방식]을 지정합니다.")> _
    Public Property TextAlign() As HorizontalAlignment
        Get
            Return m_MaskedTextBoxAlign
        End Get
        Set(ByVal Value As HorizontalAlignment)
            m_MaskedTextBoxAlign = Value

            Me.mskText.TextAlign = Value
        End Set
    End Property

    <DefaultValue(0)> _
    <Description("텍스트박스의 [전경색]을 지정합니다.")> _
    Public Property TextForeColor() As Color
        Get
            ' The field has no initializer, so until a value is assigned this returns an empty
            ' Color rather than the box's actual colour.
            Return m_MaskedTextBoxForeColor
        End Get
        Set(ByVal Value As Color)
            m_MaskedTextBoxForeColor = Value

            Me.mskText.ForeColor = Value
        End Set
    End Property

    <DefaultValue("")> _
    <Description("텍스트박스의 [마스크]를 지정합니다.")> _
    Public Property TextMask() As String
        Get
            Return m_MaskedTextBoxMask
        End Get
        Set(ByVal Value As String)
            m_MaskedTextBoxMask = Value

            ' The mask reaches the box only through this setter; Data still returns the stored
            ' NAME, not the box's text as shown under the mask.
            Me.mskText.Mask = Value
        End Set
    End Property

    <DefaultValue("")> _
    <Description("[코드]를 지정합니다.")> _
    Public Property Code() As String
        Get
            Return m_Data.CODE
        End Get
        Set(ByVal Value As String)
            m_Data.CODE = Value
            ' Code is never shown; it travels in the text box's Tag, so anything reading that Tag
            ' sees the same value.
            mskText.Tag = Value
        End Set
    End Property

    <DefaultValue("")> _
    <Description("[데이터]를 지정합니다.")> _
    Public Property Data() As String
        Get
            Return m_Data.NAME
        End Get
        Set(ByVal Value As String)
            m_Data.NAME = Value
            ' If writing Text raises TextChanged, the handler assigns Data again from
            ' mskText.Text, so NAME ends up as the text the box actually holds.
            mskText.Text = Value
        End Set
    End Property

#End Region

End Class
