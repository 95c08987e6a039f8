Option Strict Off
Option Explicit On

Public Class ToolStripP1
    Private m_ImageLink As Boolean = False
    Private frmLink As U_BASE

    <System.ComponentModel.Description("U_BASE Image Link [사용여부]를 지정합니다."), _
        System.ComponentModel.DefaultValue(False)> _
    Public Property ImageLink() As Boolean
        Set(ByVal Value As Boolean)
            m_ImageLink = Value
            setImageLink()
        End Set
        Get
            Return m_ImageLink
        End Get
    End Property

    ''' <summary>
    ''' ButtonP1.ImageLink 와 같이 U_BASE의 ilsBtn 이미지 목록을 연결합니다.
    ''' </summary>
    Private Sub setImageLink()
        If m_ImageLink = True Then
            frmLink = New U_BASE
            Me.ImageList = frmLink.ilsBtn
            Me.TabStop = False
        Else
            Me.ImageList = Nothing
            Me.TabStop = True
        End If
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
End Class
