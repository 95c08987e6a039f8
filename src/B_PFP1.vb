' Base form that pairs a collapsible search-condition group with a toolbar and shortcut keys, and
' routes toolbar actions into overridable hooks. Toolbar clicks go through one shared handler,
' which dispatches on the sender's name to tlbMain_Click or tlbSub_Click. The condition group
' hides on Search and when any control registered through grpCondHide gains focus. The first
' control registered there is kept in objPRT, and tlbSub_Click uses it as the spread for export
' and printing, so a subclass should register its grid first before the sub-toolbar is used.
Imports System, VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports FarPoint.Win.Spread

Public Class B_PFP1
    Protected prg As E_PRG
    ''' <summary>
    ''' Holds the first control passed to grpCondHide; tlbSub_Click converts it to an FpSpread, so
    ''' it must be one before any sub-toolbar action runs.
    ''' </summary>
    Public objPRT As Object

    Public Sub New()
        Me.InitializeComponent()
        ' The shortcut keys in these tooltips match the ones handled in B_PFP_KeyDown.
        ttpMain.SetToolTip(btnCond, "검색조건창을 보이거나 숨깁니다 [Ctrl + A]")
        ttpMain.SetToolTip(grpCond, "검색조건을 선택합니다")
        ttpMain.SetToolTip(btnSearch, "선택되어진 검색조건으로 데이터를 검색합니다 [Ctrl + S]")
        Me.grpCond.Visible = True
    End Sub

    Private Sub B_PFP1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Skipped in the designer so that FRM_SET and the focus logic run only at run time.
        If Not Me.DesignMode Then
            M_L_CTRL.FRM_SET(Me)
            Call grdCondShow()
        End If
    End Sub

    Private Sub grpCond_Hide(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Me.grpCond.Visible = False
    End Sub

    Private Sub tbuSub3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbuSub3.Click
        Application.Exit()
    End Sub

    Private Sub btnCond_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCond.Click
        ' The handler is wired only to btnCond, so the Else branch is reached only when the method
        ' is called directly with another sender.
        If sender.Equals(btnCond) Then
            If Me.grpCond.Visible = False Then
                Me.grpCond.Visible = True

                ' Focus moves to the first condition field only when the group has just been made
                ' visible.
                Call grdCondShow()
            Else
                Me.grpCond.Visible = False
            End If
        Else
            Me.grpCond.Visible = False
        End If
    End Sub

    Private Sub B_PFP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.X
                If e.Alt Then
                    Me.tbuSub3.PerformClick()
                End If
            Case Keys.A
                If e.Control Then
                    Me.btnCond.PerformClick()
                End If
            Case Keys.S
                If e.Control Then
                    Me.btnSearch.PerformClick()
                End If
            ' F5 to F9 map to tsbMain1 to tsbMain5 and call tlbMain_Click directly, but only for
            ' buttons that are both visible and enabled.
            Case Keys.F5
                If Me.tsbMain1.Visible = True And Me.tsbMain1.Enabled = True Then
                    Call tlbMain_Click(Me.tsbMain1)
                End If
            Case Keys.F6
                If Me.tsbMain2.Visible = True And Me.tsbMain2.Enabled = True Then
                    Call tlbMain_Click(Me.tsbMain2)
                End If
            Case Keys.F7
                If Me.tsbMain3.Visible = True And Me.tsbMain3.Enabled = True Then
                    Call tlbMain_Click(Me.tsbMain3)
                End If
            Case Keys.F8
                If Me.tsbMain4.Visible = True And Me.tsbMain4.Enabled = True Then
                    Call tlbMain_Click(Me.tsbMain4)
                End If
            Case Keys.F9
                If Me.tsbMain5.Visible = True And Me.tsbMain5.Enabled = True Then
                    Call tlbMain_Click(Me.tsbMain5)
                End If
        End Select
    End Sub

    Private Sub tsbMain_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles tsbMain1.ButtonClick, tsbMain2.ButtonClick, tsbMain3.ButtonClick, tsbMain4.ButtonClick, tsbMain5.ButtonClick, tbuSub3.Click, tbuSub2.Click, tsbSub1.ButtonClick, tsbSub11.Click, tsbSub111.Click, tsbSub12.Click
        ' Characters 4 to 6 of the control name choose the route, e.g. "tsbMain1" gives "Mai" and
        ' "tsbSub11" or "tbuSub3" give "Sub"; other names fall through and nothing happens.
        Dim tsx As String = Mid(sender.Name, 4, 3)
        Select Case tsx
            Case "Mai"
                Call tlbMain_Click(CType(sender, ToolStripSplitButton))
            Case "Sub"
                ' Sub items are told apart by runtime type name, so a sender of any other type is
                ' ignored.
                Dim wTyp As String = sender.GetType().Name

                Select Case wTyp
                    Case "ToolStripSplitButton"
                        Call tlbSub_Click(CType(sender, ToolStripSplitButton))
                    Case "ToolStripMenuItem"
                        Call tlbSub_Click(CType(sender, ToolStripMenuItem))
                End Select
        End Select
    End Sub

    Public Sub grdCondShow()
        ' Does nothing while the group is hidden, so focus is only moved into a visible group.
        If Not Me.grpCond.Visible Then Exit Sub

        Dim wFind As Control

        For Each wFind In Me.grpCond.Controls
            ' Each direct child with TabIndex 0 gets Focus in turn, so if several share that index
            ' the last one in the collection keeps focus.
            If Me.grpCond.Contains(wFind) AndAlso wFind.TabIndex = 0 Then
                wFind.Focus()
            End If
        Next
    End Sub

    Public Sub grpCondHide(ByVal ParamArray ctr() As Control)
        Dim intCnt As Integer

        ' An empty ParamArray has UBound -1, so the count is 0 and objPRT keeps its previous
        ' value.
        If Not ctr Is Nothing And UBound(ctr) + 1 > 0 Then
            For intCnt = 0 To UBound(ctr)
                ' Only the first control becomes objPRT; every control passed gets the hide
                ' handler.
                If intCnt = 0 Then objPRT = ctr(intCnt)
                AddHandler ctr(intCnt).GotFocus, AddressOf grpCond_Hide
            Next
        End If
    End Sub

    Public Sub CMS_SET(ByRef cms As ContextMenuStrip, ByRef ctr As Control, ByVal ParamArray Items() As String)
        Dim intCnt As Integer
        Try
            ' Clearing first keeps the item indexes equal to intCnt, which the AddHandler line
            ' relies on to find the item just added.
            cms.Items.Clear()
            ctr.ContextMenuStrip = cms

            If Not Items Is Nothing And UBound(Items) + 1 > 0 Then
                For intCnt = 0 To UBound(Items)
                    cms.Items.Add(Items(intCnt))
                    AddHandler cms.Items(intCnt).Click, AddressOf Me.cmsMenu_Click
                Next
            End If
        Catch ex As Exception
            ' Any failure, such as a Nothing menu or control, is passed to MsgLogBox instead of
            ' being raised to the caller.
            Call MsgLogBox(ex)
        End Try
    End Sub

    Public Overridable Sub cmsMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Overridable Sub tlbMain_Click(ByVal btn As ToolStripSplitButton)
    End Sub

    Public Overridable Sub tlbSub_Click(ByVal btn As Object)
        ' Implicit conversion from objPRT; the spread must have been registered through
        ' grpCondHide.
        Dim objSPRD As FpSpread = objPRT

        If btn.Equals(tsbSub1) Then
            ' The title is the form caption with "[" and "/" turned into spaces and "]" and "_"
            ' removed, e.g. "[A01]Sales/Day_1" becomes " A01Sales Day1".
            Call SetSpdTExcelExport(objSPRD, Replace(Replace(Replace(Replace(Me.Text, "[", " "), "]", ""), "/", " "), "_", ""), "", "")
        End If

        If btn.Equals(tsbSub111) Then     'Excel
            Dim NTEpath As String = Nothing

            With Me.sfdMain1
                .DefaultExt = "xls"
                .Filter = "Excel 파일|*.xls"
                .FilterIndex = 0
                .AddExtension = True
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                .FileName = Me.Text & "_" & SQLServer_Now() & ".xls"
                .Title = "Excel 변환"
            End With

            ' These sheet settings are applied before the dialog opens, so they stay changed even
            ' if the user cancels.
            objSPRD.ActiveSheet.Protect = False
            objSPRD.ActiveSheet.PrintInfo.Header = Me.Text
            objSPRD.ActiveSheet.PrintInfo.Centering = FarPoint.Win.Spread.Centering.Horizontal
            objSPRD.ActiveSheet.PrintInfo.Margin.Top = 50
            objSPRD.ActiveSheet.PrintInfo.Orientation = PrintOrientation.Landscape

            If Me.sfdMain1.ShowDialog = Windows.Forms.DialogResult.OK Then
                If CBool(objSPRD.SaveExcel(Me.sfdMain1.FileName, FarPoint.Win.Spread.Model.IncludeHeaders.ColumnHeadersCustomOnly)) = True Then
                    If MsgBoxEx("저장되었습니다." & vbCrLf & vbCrLf & "Excel로 불러 오시겠습니까?", _
                    _MSG_STYLE.YesNo, "Excel 변환", Nothing, Nothing, "", "", "") = _MSG_RESULT.Yes Then
                        ' The Office folders are checked in order 10, 11, 12, and the first
                        ' Excel.exe found is used.
                        If Dir("c:\Program Files\Microsoft Office\Office10\Excel.exe") <> "" Then
                            NTEpath = "c:\Program Files\Microsoft Office\Office10\Excel.exe"
                        ElseIf Dir("c:\Program Files\Microsoft Office\Office11\Excel.exe") <> "" Then
                            NTEpath = "c:\Program Files\Microsoft Office\Office11\Excel.exe"
                        ElseIf Dir("c:\Program Files\Microsoft Office\Office12\Excel.exe") <> "" Then
                            NTEpath = "c:\Program Files\Microsoft Office\Office12\Excel.exe"
                        End If

                        If Not IsNothing(NTEpath) Then
                            ' The file name is wrapped in double quotes so a path containing
                            ' spaces reaches Excel as one argument.
                            System.Diagnostics.Process.Start(NTEpath, Chr(34) & Me.sfdMain1.FileName & Chr(34))
                        Else
                            Call MsgBoxEx("설치된 Excel이 없습니다.", _MSG_STYLE.OKOnly, "Excel 설치 오류", Nothing, Nothing, "", "", "")
                        End If
                    End If
                End If
            End If
        End If

        If btn.Equals(Me.tsbSub12) Then    '인쇄(미리보기)
            Dim objSPRT As New PrintInfo

            With objSPRT
                ' The printed range runs from the selection's anchor cell to its lead cell on the
                ' active sheet.
                .ColStart = objSPRD.ActiveSheet.Models.Selection.AnchorColumn
                .ColEnd = objSPRD.ActiveSheet.Models.Selection.LeadColumn
                .RowStart = objSPRD.ActiveSheet.Models.Selection.AnchorRow
                .RowEnd = objSPRD.ActiveSheet.Models.Selection.LeadRow
                .PrintType = PrintType.CellRange
                ' Spread header codes set font name, size and style, then centre the form caption
                ' and end the line.
                .Header = "/fn" & Chr(34) & "굴림" & Chr(34) & "/fz" & Chr(34) & "14.25" & Chr(34) & "/fb1/fi0/fu0/fk0/c" & Me.Text & "/n"
                .Centering = Centering.Horizontal
                .Margin.Top = 20
                .ShowColumnHeaders = True
                .ShowRowHeaders = True
                .ShowGrid = True
                .ShowBorder = True
                .ShowShadows = True
                .ShowColor = True
                .UseMax = True
                .BestFitCols = True
                .Opacity = 50
                ' Preview makes PrintSheet open a preview rather than print at once.
                .Preview = True
            End With

            ' The new PrintInfo replaces sheet 0's existing settings and sheet 0 is printed.
            objSPRD.Sheets(0).PrintInfo = objSPRT
            objSPRD.PrintSheet(0)
        End If
    End Sub

    Public Overridable Sub SetSpdTExcelExport(ByVal spd_Control As FarPoint.Win.Spread.FpSpread, ByVal HeadTitle As String, ByVal Lspace As String, ByVal Tspace As String, Optional ByVal bln_FlagLine As Boolean = True)
        ' Overridable hook; by default it forwards the spread, title and both spacing strings to
        ' ExportExcel.
        Call ExportExcel(spd_Control, HeadTitle, Lspace, Tspace)
    End Sub
End Class
