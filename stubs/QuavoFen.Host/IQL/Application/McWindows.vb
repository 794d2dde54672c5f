' Stand-in for the host's open document windows.
Namespace QuavoFen.IQL.Application
    Public Class McWindows
        Inherits List(Of McWindow)
    End Class
End Namespace
