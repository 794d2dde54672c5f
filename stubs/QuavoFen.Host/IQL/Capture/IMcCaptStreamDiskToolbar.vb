' Stand-in for the capture device's toolbar of a stream recorded to disk: the frames it holds and
' the one shown.
Namespace QuavoFen.IQL.Capture
    Public Interface IMcCaptStreamDiskToolbar
        Property ActiveFrameIndex As Long
        ReadOnly Property FrameCount As Long
    End Interface
End Namespace
