' Stand-in for the engine's frame interface.
Namespace QuavoFen.IQL.Engine
    Public Interface IMcFrame
        ReadOnly Property ParentImage As McImage
        ReadOnly Property FrameIndex As Integer
    End Interface
End Namespace
