' Stand-in for the capture manager's frame buffer of a stream: the number of frames asked for and
' the frames captured so far.
Namespace QuavoFen.IQL.Capture
    Public Class McCaptFrames
        Implements IEnumerable

        Private ReadOnly _frames As New List(Of McCaptFrame)

        Friend Sub New(ByVal frameType As mcCaptFrameType, ByVal requested As Integer)
            Me.FrameType = frameType
            Me.Requested = requested
        End Sub

        Public ReadOnly Property FrameType As mcCaptFrameType
        Public ReadOnly Property Requested As Integer

        Public ReadOnly Property Count As Integer
            Get
                Return _frames.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As McCaptFrame
            Get
                Return _frames(index)
            End Get
        End Property

        Friend Sub Add(ByVal frame As McCaptFrame)
            _frames.Add(frame)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _frames.GetEnumerator()
        End Function
    End Class
End Namespace
