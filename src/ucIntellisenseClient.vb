' A user control that pairs a text box with a drop-down list box and searches a SQL Server table
' by name as the user types. Each qualifying text change runs SearchText, which fills the list
' with padded "name + code" entries and grows the control so the list shows. Choosing an entry by
' click or Enter splits it back apart: the name goes into the text box and the code into the
' tooltip title. That title is the shared record of the chosen code, and focus loss consults it to
' decide whether to clear the text. No query runs until Connection has been set.
Imports System.ComponentModel
Imports System.Data.SqlClient

Public Class ucIntellisenseClient

    Private Const TOP_MARGIN As Integer = 1
    Private Const TOP_POSITION As Integer = 20
    ''' <summary>
    ''' Number of trailing characters of a list entry that hold the code. SearchText sets it, and
    ''' lstSearchList_Click uses it to split an entry; it stays 0 until the first search.
    ''' </summary>
    Private _codeLength As Integer = 0
    Private _connection As SqlConnection = Nothing
    ''' <summary>
    ''' Gates searching in TextChanged. Because it starts False and TextChanged only sets it True
    ''' afterwards, the first text change does not search unless Search was set.
    ''' </summary>
    Private _search As Boolean = False
    Private _clearTitle As Boolean = False
    Private _selectType As SelectType = SelectType.Client
    Public Event KeyEnter()

    Sub New()
        InitializeComponent()
    End Sub

    Public Enum SelectType As Integer
        Client
        YARN
        Fabric
    End Enum

    ''' <summary>
    ''' Chooses which table, and which name and code columns, SearchText queries.
    ''' </summary>
    <Description("코드값 검색 테일블 종"), DefaultValue(SelectType.Client)> _
    Public Property SearthTable() As SelectType
        Get
            Return _selectType
        End Get
        Set(ByVal value As SelectType)
            _selectType = value
        End Set
    End Property

    <Description("검색 유무 속성"), DefaultValue(False)> _
    Public Property Search() As Boolean
        Get
            Return _search
        End Get
        Set(ByVal value As Boolean)
            _search = value
        End Set
    End Property

    <Browsable(True), Description("입력 텍스트 박스 텍스트 속성"), DefaultValue("")> _
    Public Overrides Property Text() As String
        Get
            Return txtCodeName.Text
        End Get
        Set(ByVal value As String)
            txtCodeName.Text = value
        End Set
    End Property

    ''' <summary>
    ''' When True, leaving the text box keeps typed text even if no code was selected.
    ''' </summary>
    <Description("명칭 입력 값 유지 유무"), DefaultValue(False)> _
    Public Property ClearTitle() As Boolean
        Get
            Return _clearTitle
        End Get
        Set(ByVal value As Boolean)
            _clearTitle = value
        End Set
    End Property


    <Browsable(True), Description("입력 텍스트 박스 풍선도움말 속성"), DefaultValue("")> _
    Public Property ToolTipTitle() As String
        Get
            Return ttpCode.ToolTipTitle
        End Get
        Set(ByVal value As String)
            ttpCode.ToolTipTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Write-only; SearchText skips the query entirely while this is Nothing.
    ''' </summary>
    Public WriteOnly Property Connection() As SqlConnection
        Set(ByVal value As SqlConnection)
            _connection = value
        End Set
    End Property

#Region "Intellisense Control Handle"

    ''' <summary>
    ''' Collapses the control to a single-line height with the list hidden just below the text box.
    ''' </summary>
    Private Sub ucIntellisenseClient_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleCreated
        ttpCode.SetToolTip(txtCodeName, "거래처코드")
        lstSearchList.Top = TOP_POSITION
        Me.Height = 21
        lstSearchList.Visible = False
    End Sub

    ''' <summary>
    ''' Keeps the text box and the list as wide as the control.
    ''' </summary>
    Private Sub ucIntellisenseClient_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Dim intWidth As Integer = 0
        intWidth = Me.Width
        txtCodeName.Width = intWidth
        lstSearchList.Width = intWidth
    End Sub


    ''' <summary>
    ''' 검색 박스 클릭 이벤트 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lstSearchList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSearchList.Click
        Dim strListValue As String = ""
        Dim strCode As String = ""

        If lstSearchList.SelectedItem Is Nothing Then Exit Sub

        strListValue = lstSearchList.SelectedItem.ToString
        ' Example: an entry "ABC" followed by 300 spaces and "C00012", with _codeLength 6. Right
        ' yields "C00012". Mid keeps everything before those 6 characters, and Trim strips the
        ' padding, leaving "ABC".
        strCode = Strings.Right(strListValue, _codeLength)
        strListValue = Mid(strListValue, 1, strListValue.Length - _codeLength).Trim

        ' Cleared before the text is assigned so the resulting TextChanged does not start a new
        ' search; TextChanged sets it back to True.
        _search = False

        txtCodeName.Text = strListValue
        ' The selected code is kept in the tooltip title, which the LostFocus handler reads.
        ttpCode.ToolTipTitle = strCode

        SearchListVisible(False)
    End Sub

    ''' <summary>
    ''' 입력 텍스트 박스 포커스 진입 이벤트
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lstSearchList_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSearchList.GotFocus
        txtCodeName.BackColor = M_CTR.cGotFocusColor
    End Sub


#End Region

#Region "TextBox Event"

    Private Sub txtCodeName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodeName.GotFocus
        txtCodeName.BackColor = M_CTR.cGotFocusColor
    End Sub

    Private Sub txtCodeName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodeName.LostFocus
        txtCodeName.BackColor = M_CTR.cLostFocusColor
        ' A hidden list means focus went elsewhere, so the selection is validated. A visible list
        ' usually means focus moved into it (Down or Tab), so it stays open unless ClearTitle is
        ' set.
        If lstSearchList.Visible = False Then
            SearchListVisible(False)
            '' 포커스가 다른 객체로 이동시 거래처명으로 입력된 값이 있는 지 체크
            If ttpCode.ToolTipTitle = "" And _clearTitle = False Then
                txtCodeName.Text = ""
            End If
        ElseIf _clearTitle Then
            SearchListVisible(False)
        End If
    End Sub

    Private Sub txtCodeName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodeName.TextChanged
        Dim strText As String = ""
        strText = txtCodeName.Text.Trim
        ' Any edit, even after a selection, empties the list and resets the tooltip title, so the
        ' previously chosen code is lost.
        lstSearchList.Items.Clear()

        If strText <> "" And _search = True Then
            ttpCode.ToolTipTitle = ""
            SearchText(strText)
        Else
            ttpCode.ToolTipTitle = ""
            SearchListVisible(False)
        End If

        _search = True
    End Sub

    Private Sub txtCodeName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodeName.KeyUp
        Select Case e.KeyCode
            ' Moving focus into the visible list lets arrow keys browse it and Enter pick an entry
            ' through lstSearchList_KeyUp.
            Case Keys.Down, Keys.Tab
                If lstSearchList.Visible = True Then
                    lstSearchList.Focus()
                End If
            Case Keys.Enter
                RaiseEvent KeyEnter()
        End Select
    End Sub

    Private Sub lstSearchList_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstSearchList.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter
                ' Reuses the click handler, which reads only the selected item and ignores its
                ' event arguments.
                lstSearchList_Click(sender, Nothing)
        End Select
    End Sub

#End Region

#Region "Intellisense Method"

    ''' <summary>
    ''' The list lies inside the control's own bounds, so showing it means resizing the control.
    ''' Example: with a text box 21 high and a list 100 high, showing sets the list top to 20 and
    ''' the control height to 121; hiding sets the height to 22.
    ''' </summary>
    Private Sub SearchListVisible(ByVal flag As Boolean)
        lstSearchList.Visible = flag
        Dim intHeigth As Integer = txtCodeName.Height


        If flag Then
            lstSearchList.Top = intHeigth - TOP_MARGIN
            Me.Height = intHeigth + lstSearchList.Height
        Else
            Me.Height = intHeigth + TOP_MARGIN
        End If
    End Sub
#End Region

#Region "client Search"

    ''' <summary>
    ''' 거래처 클래스
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum TableField As Integer
        CODE
        FullName
    End Enum

    ''' <summary>
    ''' 거래처 명칭 검색
    ''' </summary>
    ''' <param name="strCondition"></param>
    ''' <remarks></remarks>
    Private Sub SearchText(ByVal strCondition As String)
        Dim strQuery As String = ""
        Dim daData As New SqlDataAdapter
        Dim dtsData As New DataSet
        Dim rowData As DataRow

        Try
            ' Each case selects the code first and the name second, matching TableField (CODE = 0,
            ' FullName = 1). Each also matches the condition anywhere in the name and sorts the
            ' rows by name.
            Select Case _selectType
                Case SelectType.Client
                    _codeLength = 6
                    strQuery = "SELECT GCODE, GNAME"
                    strQuery &= " FROM T_CUSTOMER WITH (NOLOCK)"
                    strQuery &= " WHERE   GNAME LIKE '%' + @Condition + '%'"
                    strQuery &= " ORDER BY GNAME"
                Case SelectType.Fabric
                    _codeLength = 6
                    strQuery = "SELECT fCODE, FNAME"
                    strQuery &= " FROM T_FABRIC WITH (NOLOCK)"
                    strQuery &= " WHERE   FNAME LIKE '%' + @Condition + '%'"
                    strQuery &= " ORDER BY FNAME"
                Case SelectType.YARN
                    _codeLength = 6
                    strQuery = "SELECT YCODE, YNAME"
                    strQuery &= " FROM T_YARN WITH (NOLOCK)"
                    strQuery &= " WHERE   YNAME LIKE '%' + @Condition + '%'"
                    strQuery &= " ORDER BY YNAME"
            End Select

            If _connection IsNot Nothing Then
                daData.SelectCommand = New SqlCommand(strQuery, _connection)
                daData.SelectCommand.Parameters.AddWithValue("@Condition", strCondition)

                daData.Fill(dtsData, "client")

                ' Tables(0) is the "client" table just filled; when there are no rows the list
                ' stays hidden and no code is recorded.
                If dtsData.Tables(0).Rows.Count > 0 Then
                    lstSearchList.BeginUpdate()

                    For Each rowData In dtsData.Tables(0).Rows
                        ' The 300 spaces push the code beyond the list's visible width, so users
                        ' see only the name while the code stays recoverable from the end of the
                        ' string.
                        lstSearchList.Items.Add(rowData(TableField.FullName).ToString & Strings.Space(300) & rowData(TableField.CODE).ToString)
                    Next

                    lstSearchList.EndUpdate()
                    SearchListVisible(True)
                Else
                    ttpCode.ToolTipTitle = ""
                    SearchListVisible(False)
                End If
            End If

        Catch ex As Exception
            ' Query errors are reported in a message box, and the list is left unchanged.
            MsgBoxEx(ex.Message, _MSG_STYLE.MSG_INFO_OK, "데이터 검색")
        Finally
            ' Runs whether or not the query succeeded, releasing the adapter and dataset created
            ' for this search.
            daData.Dispose()
            daData = Nothing
            dtsData.Dispose()
            dtsData = Nothing

        End Try
    End Sub

#End Region

End Class
