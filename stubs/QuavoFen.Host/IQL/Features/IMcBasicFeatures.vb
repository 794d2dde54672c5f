' Stand-in for the engine's basic feature interface: the context of the notice being handled.
Namespace QuavoFen.IQL.Features
    Public Interface IMcBasicFeatures
        ReadOnly Property NotifyContext As mcDataWindowFlags
    End Interface
End Namespace
