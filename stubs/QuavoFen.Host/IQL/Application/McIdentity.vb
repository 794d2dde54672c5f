' Stand-in for the host's user identity (the signed-in user whose settings apply).
Namespace QuavoFen.IQL.Application
    Public Class McIdentity
        Public Property Name As String
    End Class
End Namespace
