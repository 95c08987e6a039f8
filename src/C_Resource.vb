' Wraps a ResourceManager over the executing assembly, together with a list of cultures that can
' be made the current thread's UI culture. The constructor builds the manager from a resource base
' name, AddCultureInfo appends cultures by name, and SetCultureInfo picks one of those by its
' Name. GetString looks keys up in either the current UI culture or an explicit culture. Each
' method shows exceptions in a message box and returns False or Nothing instead of rethrowing.
Option Strict Off
Option Explicit On

Public Class C_Resource
    Public Sub New(ByVal BaseName As String)
        Try
            m_ResourceManager = New System.Resources.ResourceManager(BaseName, System.Reflection.Assembly.GetExecutingAssembly)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Function AddCultureInfo(ByVal Language As String) As Boolean
        Try
            ' The first culture creates a one-element array and later ones grow it by one, so
            ' cultures keep the order in which they were added.
            If IsNothing(m_CultureInfo) = True Then
                ReDim m_CultureInfo(0)
                m_CultureInfo(0) = New System.Globalization.CultureInfo(Language)
            Else
                ReDim Preserve m_CultureInfo(UBound(m_CultureInfo) + 1)
                m_CultureInfo(UBound(m_CultureInfo)) = New System.Globalization.CultureInfo(Language)
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
    Public Function SetCultureInfo(ByVal name As String)
        Try
            Dim ci As System.Globalization.CultureInfo = Nothing
            ' If no stored culture matches, the thread culture is left unchanged and True is still
            ' returned; with no cultures added, the loop fails on Nothing and the Catch returns
            ' False.
            For Each ci In m_CultureInfo
                If ci.Name = name Then
                    System.Threading.Thread.CurrentThread.CurrentUICulture = ci
                    Exit For
                End If
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
    Public Function GetString(ByVal key As String, Optional ByVal culture As System.Globalization.CultureInfo = Nothing) As String
        Try
            If IsNothing(culture) = True Then
                GetString = m_ResourceManager.GetString(key)
            Else
                GetString = m_ResourceManager.GetString(key, culture)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
    End Function
    Public Property ResourceManager() As System.Resources.ResourceManager
        Get
            Return m_ResourceManager
        End Get
        Set(ByVal Value As System.Resources.ResourceManager)
            m_ResourceManager = Value
        End Set
    End Property
    Private m_ResourceManager As System.Resources.ResourceManager = Nothing
    Public Property CultureInfo() As System.Globalization.CultureInfo()
        Get
            Return m_CultureInfo
        End Get
        Set(ByVal Value As System.Globalization.CultureInfo())
            m_CultureInfo = Value
        End Set
    End Property
    Private m_CultureInfo As System.Globalization.CultureInfo() = Nothing
End Class
