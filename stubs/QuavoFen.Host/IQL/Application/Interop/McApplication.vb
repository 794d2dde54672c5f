' Stand-in for the host's Interop.McApplication: the application as the panels receive it.
Namespace QuavoFen.IQL.Application.Interop
    Public Interface McApplication
    End Interface
End Namespace
