' Stand-in for the host's script variable: a name and its value.
Namespace QuavoFen.IQL.Application
    Public Class McVariable
        Public Property Name As String
        Public Property Value As Object
    End Class
End Namespace
