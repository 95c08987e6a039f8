' Combines a title button and a text box inside a table layout panel into one input control that
' holds a code and a display text. Each property setter stores its value in a field and also
' pushes it to the inner control, so the field and the child control stay in step. Typing replaces
' the stored text and clears the code, so a code lasts only until the text is next edited.
' Clicking the button raises btnTitleClick, then rebuilds the text box's suggestion list from a
' DataSet or a SQL query, then moves focus to the text box.
Imports System.ComponentModel
Imports System.Data.SqlClient

Public Class TextSelect
    Public Event btnTitleClick(ByVal sender As Object, ByVal e As EventArgs)
    Public Event btnTitleKeyDown As KeyEventHandler
    Public Event txtTextKeyDown As KeyEventHandler
    Public Event txtTextLostFocus(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Holds the code in CODE and the shown text in NAME; the Code and Data properties read and
    ''' write these two members.
    ''' </summary>
    Private m_Data As DATASPACE = New DATASPACE
    Private m_SendTab As Boolean = True
    ''' <summary>
    ''' A mouse press in the text box sets this flag, so the focus handler that runs next can tell a
    ''' click apart from keyboard focus.
    ''' </summary>
    Private m_Clicked As Boolean = False

    Private m_CellBorderStyle As TableLayoutPanelCellBorderStyle = TableLayoutPanelCellBorderStyle.Single

    Private m_ButtonTitle As String = "Title"
    Private m_ButtonEnabled As Boolean = False

    Private m_TextBoxEnabled As Boolean = True
    Private m_TextBoxMultiline As Boolean = False

    Private m_TextBoxScrollBars As ScrollBars = ScrollBars.None
    ''' <summary>
    ''' 32767 is also the standard TextBox MaxLength default, so the field and the control agree
    ''' before the property is ever set.
    ''' </summary>
    Private m_TextBoxMaxLength As Integer = 32767

    Private m_TextBoxForeColor As Color
    Private m_TextBoxAlign As HorizontalAlignment = HorizontalAlignment.Left
    Private m_TextBoxBorderStyle As BorderStyle = BorderStyle.Fixed3D

    Private m_TextBoxAutoComplete As Boolean = False

    ''' <summary>
    ''' Source, conn and SQL are the same storage that TextBoxSource, TextBoxConnection and
    ''' TextBoxSQL expose, and SetAutoComplete reads them directly.
    ''' </summary>
    Public Source As DataSet = Nothing
    Public conn As SqlConnection = Nothing
    Public SQL As String = Nothing

    Public Sub New()

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()

        ttpMain.SetToolTip(btnTitle, "검색창을 표시합니다.")

        ' Both values start empty, and setting Code also clears txtText.Tag.
        Me.Code = ""
        Me.Data = ""

        ' InitializeComponent() 호출 뒤에 초기화 코드를 추가하세요.

    End Sub

    <Description("자동 완성 쿼리를 지정합니다.")> _
    Public Property TextBoxSQL As String
        Get
            Return Me.SQL
        End Get
        Set(value As String)
            Me.SQL = value
        End Set
    End Property

    <Description("자동 완성 Connection을 지정합니다.")> _
    Public Property TextBoxConnection As SqlConnection
        Get
            Return Me.conn
        End Get
        Set(value As SqlConnection)
            Me.conn = value
        End Set
    End Property

    <Description("자동 완성 Source를 지정합니다.")> _
    Public Property TextBoxSource As DataSet
        Get
            Return Me.Source
        End Get
        Set(value As DataSet)
            Me.Source = value
        End Set
    End Property

    <DefaultValue(False)> _
    <Description("자동 완성 기능을 사용합니다.")> _
    Public Property TextBoxAutoComplete As Boolean
        Get
            Return Me.m_TextBoxAutoComplete
        End Get
        Set(value As Boolean)
            Me.m_TextBoxAutoComplete = value
        End Set
    End Property

    <DefaultValue(True)> _
    <Description("[Enter] 시 다음 컨트롤로 이동 여부를 선택합니다.")> _
    Public Property UseSendTab As Boolean
        Get
            Return Me.m_SendTab
        End Get
        Set(ByVal value As Boolean)
            Me.m_SendTab = value
        End Set
    End Property

    <DefaultValue(TableLayoutPanelCellBorderStyle.Single)> _
    <Description("컨트롤의 [내부스타일]을 지정합니다.")> _
    Public Property PanelStyle As TableLayoutPanelCellBorderStyle
        Get
            Return Me.m_CellBorderStyle
        End Get
        Set(ByVal value As TableLayoutPanelCellBorderStyle)
            m_CellBorderStyle = value
            tlpMain.CellBorderStyle = value
        End Set
    End Property

    <DefaultValue("Title")> _
    <Description("검색버튼의 [문자열]을 지정합니다.")> _
    Public Property ButtonTitle As String
        Get
            Return Me.m_ButtonTitle
        End Get
        Set(ByVal value As String)
            Me.m_ButtonTitle = value
            btnTitle.Text = value
        End Set
    End Property

    <DefaultValue(False)> _
    <Description("검색버튼의 [사용여부]를 지정합니다.")> _
    Public Property ButtonEnabled As Boolean
        Get
            Return Me.m_ButtonEnabled
        End Get
        Set(ByVal value As Boolean)
            Me.m_ButtonEnabled = value
            btnTitle.Enabled = value

            If value = False Then
                ' Only disabling resets the button's fore colour; enabling leaves whatever colour
                ' it had before.
                btnTitle.ForeColor = M_CTR.cForeColor
            End If
        End Set
    End Property

    <DefaultValue(True)> _
    <Description("텍스트박스의 [사용여부]를 지정합니다.")> _
    Public Property TextEnabled As Boolean
        Get
            Return Me.m_TextBoxEnabled
        End Get
        Set(ByVal value As Boolean)
            Me.m_TextBoxEnabled = value
            txtText.Enabled = value

            If value = False Then
                ' The back colour follows the enabled state each time the property is set, not
                ' only when it changes.
                txtText.BackColor = M_CTR.cDisabledColor
            Else
                txtText.BackColor = M_CTR.cEnabledColor
            End If
        End Set
    End Property

    <DefaultValue(False)> _
    <Description("텍스트박스의 [다중라인]을 설정합니다.")> _
    Public Property TextMultiLine As Boolean
        Get
            Return Me.m_TextBoxMultiline
        End Get
        Set(ByVal value As Boolean)
            Me.m_TextBoxMultiline = value
            txtText.Multiline = value
        End Set
    End Property

    <DefaultValue(System.Windows.Forms.ScrollBars.None)> _
    <Description("텍스트박스의 [스크롤바]를 설정합니다.")> _
    Public Property TextScrollBars As ScrollBars
        Get
            Return Me.m_TextBoxScrollBars
        End Get
        Set(ByVal value As ScrollBars)
            txtText.ScrollBars = value
            Me.m_TextBoxScrollBars = value
        End Set
    End Property

    <DefaultValue(32767)> _
    <Description("텍스트박스의 [최대문자수]를 설정합니다.")> _
    Public Property TextMaxLength As Integer
        Get
            Return Me.m_TextBoxMaxLength
        End Get
        Set(ByVal value As Integer)
            txtText.MaxLength = value
            Me.m_TextBoxMaxLength = value
        End Set
    End Property

    <DefaultValue(BorderStyle.Fixed3D)> _
    <Description("텍스트박스의 [외곽스타일]를 지정합니다.")> _
    Public Property TextStyle As BorderStyle
        Get
            Return Me.m_TextBoxBorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            Me.m_TextBoxBorderStyle = value
            txtText.BorderStyle = value
        End Set
    End Property

    <DefaultValue(HorizontalAlignment.Left)> _
    <Description("텍스트박스의 [정렬방식]을 지정합니다.")> _
    Public Property TextAlign As HorizontalAlignment
        Get
            Return Me.m_TextBoxAlign
        End Get
        Set(ByVal value As HorizontalAlignment)
            Me.m_TextBoxAlign = value
            txtText.TextAlign = value
        End Set
    End Property

    <DefaultValue(0)> _
    <Description("텍스트박스의 [전경색]을 지정합니다.")> _
    Public Overloads Property TextForeColor As Color
        Get
            Return Me.m_TextBoxForeColor
        End Get
        Set(ByVal value As Color)
            Me.m_TextBoxForeColor = value
            txtText.ForeColor = value
        End Set
    End Property

    <DefaultValue("")> _
    <Description("[코드]를 지정합니다.")>
    Public Property Code As String
        Get
            Return Me.m_Data.CODE
        End Get
        Set(ByVal value As String)
            ' The code is kept twice, in the stored data and in txtText.Tag.
            Me.m_Data.CODE = value
            txtText.Tag = value
        End Set
    End Property

    <DefaultValue("")> _
    <Description("[데이터]를 지정합니다.")>
    Public Property Data As String
        Get
            Return Me.m_Data.NAME
        End Get
        Set(ByVal value As String)
            ' Assigning a different text raises txtText_TextChanged, which clears Code. Callers
            ' must therefore set Data before Code, because setting Code first and then Data loses
            ' the code.
            Me.m_Data.NAME = value
            txtText.Text = value
        End Set
    End Property

    Private Sub btnTitle_Click(sender As Object, e As EventArgs) Handles btnTitle.Click
        ' The event is raised before SetAutoComplete, so a handler can change Source, SQL or conn
        ' and have the new list built in the same click.
        RaiseEvent btnTitleClick(sender, e)

        SetAutoComplete()

        Me.txtText.Focus()
    End Sub

    ''' <summary>
    ''' MouseDown fires before GotFocus when the user clicks into the box, and MouseUp clears the
    ''' flag again if focus was already held.
    ''' </summary>
    Private Sub txtText_MouseDown(sender As Object, e As MouseEventArgs) Handles txtText.MouseDown
        m_Clicked = True
    End Sub

    Private Sub txtText_MouseUp(sender As Object, e As MouseEventArgs) Handles txtText.MouseUp
        m_Clicked = False
    End Sub

    Private Sub txtText_KeyDown(sender As Object, e As KeyEventArgs) Handles txtText.KeyDown
        ' Subscribers see the key first, and the key code is then passed to M_CTR.SendTab only
        ' while UseSendTab is True.
        RaiseEvent txtTextKeyDown(sender, e)

        If UseSendTab = True Then
            M_CTR.SendTab(e.KeyCode)
        End If
    End Sub

    Private Sub btnTitle_KeyDown(sender As Object, e As KeyEventArgs) Handles btnTitle.KeyDown
        RaiseEvent btnTitleKeyDown(sender, e)
    End Sub

    Private Sub txtText_TextChanged(sender As Object, e As EventArgs) Handles txtText.TextChanged
        ' Editing keeps Data equal to the visible text and drops the code from any earlier
        ' selection.
        Me.Data = txtText.Text
        Me.Code = ""
    End Sub

    Private Sub txtText_GotFocus(sender As Object, e As EventArgs) Handles txtText.GotFocus
        txtText.BackColor = M_CTR.cGotFocusColor

        ' Mouse focus keeps the caret where the user clicked and resets the flag. Focus from Tab
        ' or from code selects all the text instead.
        If m_Clicked = False Then
            txtText.SelectAll()
        Else
            m_Clicked = False
        End If
    End Sub

    Private Sub txtText_LostFocus(sender As Object, e As EventArgs) Handles txtText.LostFocus
        ' The colour is switched before subscribers are told, so they already see the control in
        ' its unfocused look.
        txtText.BackColor = M_CTR.cLostFocusColor

        RaiseEvent txtTextLostFocus(sender, e)
    End Sub

    Private Sub TextSelect_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Keeps the layout panel filling the whole control at every size.
        tlpMain.Top = 0
        tlpMain.Left = 0
        tlpMain.Width = Me.Width
        tlpMain.Height = Me.Height
    End Sub

    Public Sub SetAutoComplete()
        Dim i As Integer
        Dim list() As String

        Dim dr As DataRow
        Dim ds As DataSet

        ' Nothing happens unless TextBoxAutoComplete is True, and in that case the existing
        ' suggestion list is left untouched.
        If m_TextBoxAutoComplete = False Then
            Exit Sub
        End If

        Try
            i = 0
            list = Nothing
            ds = Nothing

            ' Each call starts from an empty list, so repeated button clicks do not stack
            ' duplicate suggestions.
            txtText.AutoCompleteCustomSource.Clear()

            ' A set Source takes priority over SQL. If its first table has no rows, nothing is
            ' added and no query runs, so the list stays empty.
            If IsNothing(Source) = False Then
                If Source.Tables(0).Rows.Count > 0 Then

                    txtText.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    txtText.AutoCompleteSource = AutoCompleteSource.CustomSource

                    ' The array is sized to the row count: with 3 rows, list gets indices 0 to 2,
                    ' filled in row order from the first column.
                    ReDim list(Source.Tables(0).Rows.Count - 1)

                    For Each dr In Source.Tables(0).Rows
                        ' CStr throws on a DBNull value. That exception is caught below before
                        ' AddRange runs, so no partial list is added.
                        list(i) = CStr(dr.Item(0))
                        i = i + 1
                    Next

                    txtText.AutoCompleteCustomSource.AddRange(list)

                    Exit Sub
                End If
            Else
                ' The query runs on conn when it is set, otherwise on M_L_VAR.cn.
                If IsNothing(conn) = False Then
                    ds = M_G_DB.SqlDS(SQL, conn)
                Else
                    ds = M_G_DB.SqlDS(SQL, M_L_VAR.cn)
                End If

                ' An empty result leaves the cleared list and the current AutoComplete mode and
                ' source settings as they were.
                If ds.Tables(0).Rows.Count > 0 Then

                    txtText.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    txtText.AutoCompleteSource = AutoCompleteSource.CustomSource

                    ReDim list(ds.Tables(0).Rows.Count - 1)

                    For Each dr In ds.Tables(0).Rows
                        list(i) = CStr(dr.Item(0))
                        i = i + 1
                    Next

                    txtText.AutoCompleteCustomSource.AddRange(list)
                End If

            End If
        Catch ex As Exception
            ' Any failure, from the query or from a value conversion, is shown in a message box
            ' and leaves the suggestion list cleared.
            MsgBox(ex.Message)
        End Try

    End Sub
End Class
