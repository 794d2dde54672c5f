' Stand-in for the engine's source of an image set: one frame at a location.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetSource
        Public Property Frame As QuavoFen.IQL.Engine.McFrame
        Public Property Site As Integer
        Public Property FrameIndex As Integer
    End Class
End Namespace
