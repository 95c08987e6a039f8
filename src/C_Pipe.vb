''' <summary>
''' Holds a growable array of key/value string pairs, plus two untyped Request and Response slots
''' for passing data between callers. The constructor sizes Item to ItemCount elements. An ItemCount
''' of zero or less leaves Item as Nothing, in which case Count returns 0 and each Add overload does
''' nothing. Each Add grows the array by one with ReDim Preserve and fills the new last slot with
''' whichever of Key and Value were given, so New(1) followed by Add("a", "b") gives Count 2 with
''' the pair at index 1. RetKey and RetValue read and write only element 0, and their getters return
''' Nothing while Item is unset.
''' </summary>
Public Class C_Pipe
#Region "Property ------------------------------------------------------------"
    Public ReadOnly Property Count() As Integer
        Get
            If IsNothing(Item) = False Then
                Return (UBound(Item) + 1)
            End If
            Return (0)
        End Get
    End Property
    Public Property RetKey() As String
        Get
            If IsNothing(Item) = False Then
                Return (Item(0).RetKey)
            End If
            Return (Nothing)
        End Get
        Set(ByVal Value As String)
            Item(0).RetKey = Value
        End Set
    End Property
    Public Property RetValue() As String
        Get
            If IsNothing(Item) = False Then
                Return (Item(0).RetValue)
            End If
            Return (Nothing)
        End Get
        Set(ByVal Value As String)
            Item(0).RetValue = Value
        End Set
    End Property
#End Region
#Region "Variable ------------------------------------------------------------"
    Public Request As Object
    Public Response As Object
    Structure PIPE
        Public RetKey As String
        Public RetValue As String
    End Structure
    Public Item() As PIPE
#End Region
#Region "Ininialized ------------------------------------------------------------"
    Public Sub New(Optional ByVal ItemCount As Integer = 1)
        If ItemCount > 0 Then
            ReDim Item(ItemCount - 1)
        End If
    End Sub
#End Region
#Region "Function ------------------------------------------------------------"
    Public Sub Add()
        Dim iIndex As Integer

        If IsNothing(Item) = False Then
            iIndex = UBound(Item) + 1
            ReDim Preserve Item(iIndex)
        End If
    End Sub
    Public Sub Add(ByVal Key As String)
        Dim iIndex As Integer

        If IsNothing(Item) = False Then
            iIndex = UBound(Item) + 1
            ReDim Preserve Item(iIndex)
            Item(iIndex).RetKey = Key
        End If
    End Sub
    Public Sub Add(ByVal Key As String, ByVal Value As String)
        Dim iIndex As Integer

        If IsNothing(Item) = False Then
            iIndex = UBound(Item) + 1
            ReDim Preserve Item(iIndex)
            Item(iIndex).RetKey = Key
            Item(iIndex).RetValue = Value
        End If
    End Sub
#End Region
End Class
