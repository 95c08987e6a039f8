''' <summary>
''' Empty class that declares no members, fields or behaviour.
''' </summary>
Public Class U_BASE

End Class
