' Stand-in for more of the viewer's property ids.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum ViewProperties
        mcvpSequenceFrameIndex = 6513
        mcvpSequenceFrameRange = 9
    End Enum
End Namespace
