' Adds nothing to Lines; it only forwards the master object to it.
Namespace Core
Public Class Distributions(Of L)
    Inherits Lines(Of L)
    Public Sub New(ByVal Master As Object)
        MyBase.New(Master)
    End Sub
End Class
End Namespace
