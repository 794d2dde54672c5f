' Stand-in for which image point a view keeps at its centre when it zooms.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcImagePtToCenter
        mcImagePtToCenterCurrent = 0
        mcCurrentScrollCenter = 0
        mcImagePtToCenterImage = 1
    End Enum
End Namespace
