' A user control that pairs a start-date picker and an end-date picker with a title button, and
' outside design mode keeps the start date from falling after the end date. The picker handlers
' test each change with CheckDate. A valid value is stored through the SDATE or EDATE property,
' and an invalid one snaps the picker back to the other picker's value. The backing fields m_SDATE
' and m_EDATE are shared by those handlers and the property setters, which write back to the
' pickers. Button clicks and key presses are re-raised to the host as this control's own events.
Option Explicit On
Option Strict On

Public Class TermSelect

    Sub New()

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()
        ' InitializeComponent() 호출 뒤에 초기화 코드를 추가하십시오.
        '툴팁
        ttpMain.SetToolTip(Me.btnTitle, "검색창을 표시합니다.")
        ttpMain.SetToolTip(Me.dtpSDate, "검색할 [시작일자]를 선택합니다.")
        ttpMain.SetToolTip(Me.dtpEDate, "검색할 [종료일자]를 선택합니다.")

        '초기값
        m_SDATE = Now.Date
        m_EDATE = Now.Date
        ' Me.Created is still False here, so the ValueChanged and CloseUp handlers return early
        ' and do not validate these initial assignments.
        Me.dtpSDate.Value = m_SDATE
        Me.dtpEDate.Value = m_EDATE
    End Sub

    Private Sub btnTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTitle.Click
        Dim iDbInfo As New C_Pipe(1)
        ' CStr on a Date produces culture-dependent text, so Cal_DB receives the dates in the
        ' current culture's format rather than as Date values.
        Dim Form As New Cal_DB(iDbInfo, CStr(dtpSDate.Value), CStr(dtpEDate.Value))
        Form.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is released
        ' explicitly here.
        Form.Dispose()
        ' The host's btnTitleClick handler runs only after the modal dialog has closed.
        RaiseEvent btnTitleClick(sender, e)
    End Sub

    Private Sub btnTitle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnTitle.KeyDown
        RaiseEvent btnTitleKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' The host's KeyDown event is raised before the optional SendTab call, and SendTab runs only
    ''' while UseSendTab is True.
    ''' </summary>
    Private Sub Date_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpSDate.KeyDown, dtpEDate.KeyDown
        If sender.Equals(dtpSDate) Then
            RaiseEvent dtpSDateKeyDown(sender, e)
            If m_SendTab = True Then SendTab(e.KeyCode)
        End If
        If sender.Equals(dtpEDate) Then
            RaiseEvent dtpEDateKeyDown(sender, e)
            If m_SendTab = True Then SendTab(e.KeyCode)
        End If
    End Sub

    Private Sub dtpDate_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpSDate.CloseUp, dtpEDate.CloseUp
        If Me.Created = False Then Return
        If sender.Equals(dtpSDate) = True Then
            ' If the user picks the 10th while the end is the 3rd, CheckDate fails and the start
            ' is reset to the 3rd instead of being stored.
            If CheckDate(dtpSDate.Value, dtpEDate.Value) = True Then
                SDATE = dtpSDate.Value
            Else
                ' Assigning the picker fires ValueChanged again. The dates are now equal, so that
                ' pass succeeds and stores the value through SDATE.
                dtpSDate.Value = dtpEDate.Value
            End If

        End If
        If sender.Equals(dtpEDate) = True Then
            If CheckDate(dtpSDate.Value, dtpEDate.Value) = True Then
                EDATE = dtpEDate.Value
            Else
                dtpEDate.Value = dtpSDate.Value
            End If
        End If
    End Sub

    Private Sub Date_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpSDate.GotFocus, dtpEDate.GotFocus
        If sender.Equals(dtpSDate) = True Then dtpSDate.BackColor = cGotFocusColor
        If sender.Equals(dtpEDate) = True Then dtpEDate.BackColor = cGotFocusColor
    End Sub

    Private Sub date_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpSDate.LostFocus, dtpEDate.LostFocus
        If sender.Equals(dtpSDate) = True Then dtpSDate.BackColor = cLostFocusColor
        If sender.Equals(dtpEDate) = True Then dtpEDate.BackColor = cLostFocusColor
    End Sub

    ''' <summary>
    ''' Typed edits reach only this handler, not CloseUp, so it repeats the same
    ''' validate-or-snap-back logic.
    ''' </summary>
    Private Sub Date_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpSDate.ValueChanged, dtpEDate.ValueChanged
        If Me.Created = False Then Return
        If sender.Equals(dtpSDate) = True Then
            If CheckDate(dtpSDate.Value, dtpEDate.Value) = True Then
                SDATE = dtpSDate.Value
            Else
                dtpSDate.Value = dtpEDate.Value
            End If
        End If
        If sender.Equals(dtpEDate) = True Then
            If CheckDate(dtpSDate.Value, dtpEDate.Value) = True Then
                EDATE = dtpEDate.Value
            Else
                dtpEDate.Value = dtpSDate.Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the layout table filling the whole control whenever the control is resized.
    ''' </summary>
    Private Sub TermSelect_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        tlpMain.Top = 0
        tlpMain.Left = 0
        tlpMain.Width = Me.Width
        tlpMain.Height = Me.Height
    End Sub

#Region " * 프로퍼티"
    ''' <summary>
    ''' Backing fields for SDATE and EDATE, also written directly by the constructor.
    ''' </summary>
    Private m_SDATE As Date
    Private m_EDATE As Date

    <System.ComponentModel.Description("[Enter] 시 다음 컨트롤로 이동 여부를 선택합니다."), _
    System.ComponentModel.DefaultValue(True)> Public Property UseSendTab() As Boolean
        Get
            Return m_SendTab
        End Get
        Set(ByVal value As Boolean)
            m_SendTab = value
        End Set
    End Property
    Private m_SendTab As Boolean = True


    <System.ComponentModel.Description("컨트롤의 [내부스타일]을 지정합니다."), _
    System.ComponentModel.DefaultValue(System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single])> Public Property PanelStyle() As System.Windows.Forms.TableLayoutPanelCellBorderStyle
        Get
            Return m_CellBorderStyle
        End Get
        Set(ByVal value As System.Windows.Forms.TableLayoutPanelCellBorderStyle)
            m_CellBorderStyle = value
            ' The new border style is applied to the table at once, not only stored.
            Me.tlpMain.CellBorderStyle = value
        End Set
    End Property
    Private m_CellBorderStyle As System.Windows.Forms.TableLayoutPanelCellBorderStyle = Windows.Forms.TableLayoutPanelCellBorderStyle.Single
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

    <System.ComponentModel.DefaultValue("2006/07/28"), System.ComponentModel.Description("[시작일자]를 지정합니다.")> _
    Public Property SDATE() As Date
        Get
            Return m_SDATE
        End Get
        Set(ByVal value As Date)
            ' The designer may assign either date in any order, so at design time the order check
            ' is skipped.
            If Me.DesignMode = True Then
                m_SDATE = value
                Me.dtpSDate.Value = value
                Return
            End If
            ' A start date after the current end date is ignored without error, and both the field
            ' and the picker keep their old value.
            If Me.CheckDate(value, m_EDATE) = True Then
                m_SDATE = value
                Me.dtpSDate.Value = value
            End If
        End Set
    End Property
    <System.ComponentModel.Description("[종료일자]를 지정합니다."), System.ComponentModel.DefaultValue("2006/07/28")> _
   Public Property EDATE() As Date
        Get
            Return m_EDATE
        End Get
        Set(ByVal value As Date)
            If Me.DesignMode = True Then
                m_EDATE = value
                Me.dtpEDate.Value = value
                Return
            End If
            ' Validated against the stored m_SDATE, not against the start picker.
            If Me.CheckDate(m_SDATE, value) = True Then
                m_EDATE = value
                Me.dtpEDate.Value = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Equal start and end dates pass, so a one-day range is allowed.
    ''' </summary>
    Private Function CheckDate(ByVal StartValue As Date, ByVal EndValue As Date) As Boolean
        If StartValue > EndValue Then Return False
        Return True
    End Function
#End Region

#Region " * Events"
    ''' <summary>
    ''' Declared with an explicit signature, while the three key events reuse KeyEventHandler.
    ''' </summary>
    Public Event btnTitleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event btnTitleKeyDown As System.Windows.Forms.KeyEventHandler
    Public Event dtpSDateKeyDown As System.Windows.Forms.KeyEventHandler
    Public Event dtpEDateKeyDown As System.Windows.Forms.KeyEventHandler
#End Region

End Class
