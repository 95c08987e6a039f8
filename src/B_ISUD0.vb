''' <summary>
''' Base dialog for data-entry screens: subclasses override the empty DATA_* functions, while
''' buttons and the Escape key close the form and record an outcome code in Pipe.RetValue. Action is
''' the shared flag; once the select button sets it, closing no longer writes "0". A successful
''' delete writes "4", the same number as _JOB.delete.
''' </summary>
Public Class B_ISUD0
    Protected prg As E_PRG
    Protected Pipe As New C_Pipe(1)
    ''' <summary>
    ''' Set by the select button and never cleared here, so after a selection, cancelling or Escape
    ''' leaves the earlier RetValue in place.
    ''' </summary>
    Protected Action As Boolean

    Public objPRT As Object

#Region " Enum "
    Enum _JOB
        insert = 1
        search = 2
        update = 3
        delete = 4
        print = 5
        approval = 6
    End Enum
#End Region

#Region " Form Open / Close Event "
    Sub New()

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()
        ttpMain.SetToolTip(btnBL1, "현재 항목을 삭제합니다 [Alt + D]")
        ttpMain.SetToolTip(btnBR1, "현재 항목을 선택하고 창을 닫습니다 [Alt + S]")
        ttpMain.SetToolTip(btnBR2, "항목을 선택하지 않고 창을 닫습니다 [ESC]")

        ' InitializeComponent() 호출 뒤에 초기화 코드를 추가하세요.
        btnBL1.TabStop = False
    End Sub
#End Region

#Region " Button Click Event "
    Private Sub btnBL1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBL1.Click
        ' Works only while the caption is exactly the delete text, so a subclass that renames the
        ' button turns deletion off.
        If btnBL1.Text = "삭제(&D)" Then
            If M_CTR.MsgBoxEx("해당 데이터를 삭제하시겠습니까?", M_CTR._MSG_STYLE.YesNo, "DATA_DELETE", Nothing, Nothing, "", "", "") = M_CTR._MSG_RESULT.Yes Then
                ' The base DATA_DELETE returns the Boolean default False, so unless it is
                ' overridden the form stays open and RetValue is untouched.
                If DATA_DELETE() Then
                    Pipe.RetValue = "4"
                    Me.Close()
                End If
            End If
        End If
    End Sub

    Private Sub btnBR1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBR1.Click
        ' Only raises the flag; it neither closes the form nor sets RetValue.
        Action = True
    End Sub

    Private Sub btnBR2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBR2.Click
        If Not Action Then Pipe.RetValue = "0"
        Me.Close()
    End Sub
#End Region

#Region " KeyDown Event "
    Private Sub B_ISUD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Escape
                If M_CTR.MsgBoxEx("종료 하시겠습니까?", M_CTR._MSG_STYLE.YesNo, Nothing, Nothing, Nothing, "", "", "") = M_CTR._MSG_RESULT.Yes Then
                    If Not Action Then Pipe.RetValue = "0"
                    Me.Close()
                End If
        End Select
    End Sub
#End Region

#Region " Virtual Method "
    Protected Overridable Function DATA_CHECK() As Boolean

    End Function

    Protected Overridable Function DATA_MOVE() As Boolean

    End Function

    Protected Overridable Function DATA_INSERT() As Boolean

    End Function

    Protected Overridable Function DATA_UPDATE() As Boolean

    End Function

    Protected Overridable Function DATA_DELETE() As Boolean

    End Function

    Public Sub CMS_SET(ByRef cms As ContextMenuStrip, ByRef ctr As Control, ByVal ParamArray Items() As String)
        Try
            ' Clearing first keeps the index idx in step with the item just added, so each handler
            ' attaches to its own entry.
            cms.Items.Clear()
            ctr.ContextMenuStrip = cms

            If Not Items Is Nothing And UBound(Items) + 1 > 0 Then
                For idx As Integer = 0 To UBound(Items)
                    cms.Items.Add(Items(idx))
                    AddHandler cms.Items(idx).Click, AddressOf cmsMenu_Click
                Next
            End If

        Catch ex As Exception
            Call M_CTR.MsgLogBox(ex)
        End Try
    End Sub

    Public Overridable Sub cmsMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Passes straight to modExcel.ExportExcel; overridable so a screen can replace the export.
    ''' </summary>
    Public Overridable Sub SetSpdTExcelExport(ByVal spd_Control As FarPoint.Win.Spread.FpSpread, ByVal HeadTitle As String, ByVal Lspace As String, ByVal Tspace As String, Optional ByVal bln_FlagLine As Boolean = True)
        Call modExcel.ExportExcel(spd_Control, HeadTitle, Lspace, Tspace)
    End Sub
#End Region

End Class
