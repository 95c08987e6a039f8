''' <summary>
''' A user control that turns a semicolon-separated string into a row of RadioButtonP1 buttons, laid
''' out in a TableLayoutPanel beside a title button. It reports the checked button as a 1-based
''' position. Setting Data splits the string, disposes the old radio buttons through RemoveAll and
''' builds new ones through Add, each in its own percent-width column after the button's column.
''' SelectIndex maps between a position in the stored Data string and a radio button by matching its
''' Text, so Data must be set before SelectIndex. Clicks and key presses on the title button are
''' re-raised as this control's own events, and key presses on the radio buttons go to SendTab.
''' </summary>
Public Class RadioSelect
    Private m_data As String
    Private m_Value As Integer
    Private m_SendTab As Boolean = True
    Private m_CellBorderStyle As TableLayoutPanelCellBorderStyle = TableLayoutPanelCellBorderStyle.Single
    Private m_ButtonTitle As String = "Title"
    Private m_ButtonEnabled As Boolean = False

    Public Sub New()
        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()
        ttpMain.SetToolTip(btnTitle, "검색창을 표시합니다.")

    End Sub

    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Description("[Enter] 시 다음 컨트롤로 이동 여부를 선택합니다.")> _
        Public Property UseSendTab() As Boolean
        Get
            Return m_SendTab
        End Get
        Set(ByVal Value As Boolean)
            m_SendTab = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(TableLayoutPanelCellBorderStyle.Single)> _
    <System.ComponentModel.Description("컨트롤의 [내부스타일]을 지정합니다.")> _
        Public Property PanelStyle() As TableLayoutPanelCellBorderStyle
        Get
            Return m_CellBorderStyle
        End Get
        Set(ByVal Value As TableLayoutPanelCellBorderStyle)
            m_CellBorderStyle = Value
            tlpMain.CellBorderStyle = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("Title")> _
       <System.ComponentModel.Description("검색버튼의 [문자열]을 지정합니다.")> _
           Public Property ButtonTitle() As String
        Get
            Return m_ButtonTitle
        End Get
        Set(ByVal value As String)
            m_ButtonTitle = value
            btnTitle.Text = value
        End Set
    End Property

    <System.ComponentModel.Description("검색버튼의 [사용여부]를 지정합니다.")> _
            <System.ComponentModel.DefaultValue(False)> _
        Public Property ButtonEnabled() As Boolean
        Get
            Return m_ButtonEnabled
        End Get
        Set(ByVal value As Boolean)
            m_ButtonEnabled = value
            btnTitle.Enabled = value
            ' Disabling also resets the text color to cForeColor, while enabling leaves the color
            ' as it is.
            If Not value Then
                btnTitle.ForeColor = cForeColor
            End If
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")> _
     <System.ComponentModel.Description("라디오버튼의 [리스트열]을 지정합니다.")> _
         Public Property Data() As String
        Get
            Return m_data
        End Get
        Set(ByVal value As String)
            ' For example, "A;B;C" becomes three radio buttons at positions 1, 2 and 3.
            Dim lst() As String = Split(value, ";")
            m_data = value
            RemoveAll()
            Add(lst)
        End Set
    End Property

    <System.ComponentModel.DefaultValue(0)> _
    <System.ComponentModel.Description("라디오버튼의 [선택항목]을 지정합니다.")> _
        Public Property SelectIndex() As Integer
        Get
            ' When nothing is checked, GetSelectIndex returns 0, so the last stored m_Value is
            ' returned and a value set before any check survives.
            Dim GetValue As Integer = GetSelectIndex()
            If GetValue > 0 Then
                '0이 나올수도 있기 때문에 처리
                m_Value = GetValue
            End If
            Return m_Value
        End Get
        Set(ByVal Value As Integer)
            ' With Data "A;B;C", the value 2 checks the button whose text is "B". A value outside
            ' 1 to the entry count checks nothing but is still stored.
            m_Value = Value
            SetSelectIndex(Value)
        End Set
    End Property

    Public Event btnTitleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Private Sub btnTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTitle.Click
        RaiseEvent btnTitleClick(sender, e)
    End Sub

    Public Event btnTitleKeyDown As System.Windows.Forms.KeyEventHandler
    Private Sub btnTitle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnTitle.KeyDown
        RaiseEvent btnTitleKeyDown(sender, e)
    End Sub

    Private Sub RadioSelect_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps the table filling the whole control after every resize.
        tlpMain.Top = 0
        tlpMain.Left = 0
        tlpMain.Width = Me.Width
        tlpMain.Height = Me.Height
    End Sub

    ''' <summary>
    ''' Looks only at the first radio button whose text equals Text. When no button matches, the
    ''' loop ends and the function returns the default False.
    ''' </summary>
    Public Function Item(ByVal Text As String) As Boolean
        Dim ctr As Control
        For Each ctr In tlpMain.Controls
            If ctr.GetType.Name.ToString = "RadioButtonP1" Then
                Dim rdo As RadioButtonP1 = CType(ctr, RadioButtonP1)
                If rdo.Text = Text Then
                    Return rdo.Checked
                End If
            End If
        Next
    End Function
    Public Sub RemoveAll()
        Dim i As Integer = 0
        Dim j As Integer = 0
        ' The loop limit is read once, so there is one pass per original control. Each pass either
        ' removes the radio button at j or steps past a non-radio control such as the title
        ' button, so every control is checked exactly once.
        Dim n As Integer = tlpMain.Controls.Count - 1
        ' Leaves two columns: one for the title button and one for the first radio button that Add
        ' places.
        tlpMain.ColumnCount = 2
        For i = 0 To n
            If tlpMain.Controls(j).GetType.Name.ToString = "RadioButtonP1" Then
                Dim rmv As Control = tlpMain.Controls(j)
                tlpMain.Controls.RemoveAt(j)
                rmv.Dispose()
                n = n - 1
            Else
                j = j + 1
            End If
        Next
    End Sub
    Public Sub Add(ByVal Text() As String)
        ' Receives the parts from Data's Split, so each semicolon-separated entry becomes one
        ' button.
        If UBound(Text) < 0 Then Exit Sub
        Dim i As Integer
        Dim csStyle As ColumnStyle
        Dim rdo As RadioButtonP1
        For i = 0 To UBound(Text)
            rdo = New RadioButtonP1
            csStyle = New ColumnStyle(SizeType.Percent, 100)
            tlpMain.Controls.Add(rdo)
            ' Index i + 1 relies on the title button sitting at index 0, with the new radio
            ' buttons following it in order, as RemoveAll leaves them.
            AddHandler tlpMain.Controls(i + 1).KeyDown, AddressOf rdoMain_Keydown
            ' The first item uses the second column left by RemoveAll, and each later item adds
            ' one column.
            If i > 0 Then tlpMain.ColumnCount += 1
            tlpMain.ColumnStyles.Add(csStyle)
            tlpMain.SetColumn(rdo, i + 1)
            rdo.Name = "rdoMain" & i
            rdo.Text = Text(i)
            rdo.Top = 7
            rdo.Width = CalcWidth(Text(i))
            rdo.Height = 20
            ' Each button starts 5 pixels to the right of the control before it, beginning after
            ' the title button.
            If i = 0 Then
                rdo.Left = btnTitle.Left + btnTitle.Width + 5
            Else
                rdo.Left = tlpMain.Controls(i).Left + tlpMain.Controls(i).Width + 5
            End If
        Next
    End Sub

    Private Function GetSelectIndex() As Integer
        Dim arr() As String = Split(m_data, ";")
        Dim i As Integer
        ' With duplicate entries, Item always reads the first button with that text, so the lower
        ' position wins. If nothing is checked, the function ends and returns 0.
        For i = 0 To UBound(arr)
            If Item(arr(i)) Then
                Return i + 1
            End If
        Next
    End Function

    Private Sub SetSelectIndex(ByVal Value As Integer)
        Dim arr() As String = Split(m_data, ";")
        Dim i As Integer
        ' Only the entry at position Value - 1 is used, and the loop stops once it is handled.
        For i = 0 To UBound(arr)
            If i + 1 = Value Then
                Dim txt As String = arr(i)
                Dim ctr As Control
                For Each ctr In tlpMain.Controls
                    If ctr.GetType.Name.ToString = "RadioButtonP1" Then
                        Dim rdo As RadioButtonP1 = CType(ctr, RadioButtonP1)
                        If rdo.Text = txt Then
                            rdo.Checked = True
                            Exit For
                        End If
                    End If
                Next
                Exit For
            End If
        Next
    End Sub
    Private Function CalcWidth(ByVal Text As String) As Integer
        ' The width is 15 plus 11 for each character whose Asc code is over 128 and 20 for any
        ' other character. For example, "AB" gives 15 + 20 + 20 = 55.
        Dim lngRtn As Integer = 15 'margin
        For i As Integer = 1 To Len(Text)
            ' Mid starts at character i, and Asc reads only the first character of that result.
            If Asc(Mid(Text, i, i)) > 128 Then
                lngRtn = lngRtn + 11
            Else
                lngRtn = lngRtn + 20
            End If
        Next
        Return lngRtn
    End Function

    ''' <summary>
    ''' Add wires every radio button's KeyDown here. The method is Overridable, so a derived control
    ''' can replace this handling.
    ''' </summary>
    Public Overridable Sub rdoMain_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        SendTab(e.KeyCode)
    End Sub

End Class
