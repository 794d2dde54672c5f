' Stand-in for the host's command dialog interface.
Namespace QuavoFen.IQL.Application
    Public Interface IMcCommandDialog
        ReadOnly Property Application As McApplication
        ReadOnly Property ActivePage As IMcCommandPage
        Property Tag As Object
        Sub Close()
    End Interface
End Namespace
