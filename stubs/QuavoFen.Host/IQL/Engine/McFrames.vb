' Stand-in for the engine's list of frames.
Namespace QuavoFen.IQL.Engine
    Public Class McFrames
        Inherits List(Of McFrame)

        Public Sub New(ByVal frames As IEnumerable(Of McFrame))
            MyBase.New(frames)
        End Sub
    End Class
End Namespace
