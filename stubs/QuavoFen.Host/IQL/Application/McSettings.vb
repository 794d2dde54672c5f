' Stand-in for the host's settings section under its QuavoFen.IQL.Application name: the same
' values by key as Interop.McSettings.
Namespace QuavoFen.IQL.Application
    Public Class McSettings
        Inherits Interop.McSettings
    End Class
End Namespace
