' Stand-in for the engine's interface of image attributes (the ids its images' PropertyChanged tells).
Namespace QuavoFen.IQL.Application.Interop
    Public Interface IMcEngine3
        Enum Attributes
            mc_ImageVisibility = 30
        End Enum
    End Interface
End Namespace
