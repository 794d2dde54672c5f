' Stand-in for the host's user identities: one user (the stand-in allows no others).
Namespace QuavoFen.IQL.Application
    Public Class McIdentities
        Public ReadOnly Property MultipleUsersAllowed As Boolean = False
        Public ReadOnly Property ActiveIdentity As New McIdentity With {.Name = Environment.UserName}
    End Class
End Namespace
