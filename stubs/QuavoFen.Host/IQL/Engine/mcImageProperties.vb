' Stand-in for the ids of an image's frame properties.
Namespace QuavoFen.IQL.Engine
    Public Enum mcImageProperties
        cActiveFrameIndex = 1
        cModifyFrame = 3
        cDeleteFrame = 4
        cUseActiveFrameRange = 5
    End Enum
End Namespace
