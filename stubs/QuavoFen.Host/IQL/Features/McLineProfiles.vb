' Stand-in for the engine's intensity profiles along lines.
Namespace QuavoFen.IQL.Features
    Public Class McLineProfiles
        Implements IMcLineProfiles
    End Class
End Namespace
