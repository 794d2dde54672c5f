' Stand-in for the engine's frame interface.
Namespace QuavoFen.IQL.Engine
    Public Interface IMcFrame
        ReadOnly Property ParentImage As McImage
        ReadOnly Property FrameIndex As Integer
        Property [Date] As DateTime
        Property XPosition As Double
        Property YPosition As Double
        Property ZPosition As Double
        Property IsXYPositionValid As Boolean
        Property IsZPositionValid As Boolean
    End Interface
End Namespace
