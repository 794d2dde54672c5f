' Stand-in for the engine's interface as the application offers it (its images).
Namespace QuavoFen.IQL.Engine
    Public Interface IMcEngine3
        ReadOnly Property Images As McImagesClass
    End Interface
End Namespace
