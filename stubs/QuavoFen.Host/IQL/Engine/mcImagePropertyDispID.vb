' Stand-in for more ids of an image's properties.
Namespace QuavoFen.IQL.Engine
    Public Enum mcImagePropertyDispID
        mcImagePropertyDispIDController = 20
    End Enum
End Namespace
