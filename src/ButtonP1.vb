' A button control that can borrow its image list from a U_BASE form. Setting ImageLink to True
' creates a U_BASE instance, attaches that form's ilsBtn list and removes the button from tab
' order. Setting it to False detaches the list and restores tab stopping.
Option Strict Off
Option Explicit On

Public Class ButtonP1
    Private m_ImageLink As Boolean = False
    Private frmLink As U_BASE
    Private ilsLink As ImageList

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

    Private Sub setImageLink()
        If m_ImageLink = True Then
            frmLink = New U_BASE
            ilsLink = New ImageList
            ilsLink = frmLink.ilsBtn
            Me.ImageList = ilsLink
            Me.TabStop = False
        Else
            Me.ImageList = Nothing
            Me.TabStop = True
        End If
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The size, the alignments and the image link are applied here only when DesignMode
        ' reports True.
        If DesignMode Then
            Me.Size = New System.Drawing.Size(75, 21)
            Me.TextAlign = ContentAlignment.MiddleCenter
            Me.ImageAlign = ContentAlignment.MiddleLeft
            Call setImageLink()
        End If
    End Sub
End Class
