' Stand-in for the host overlay's handle identifiers of a graphic object (the same numbers as mcHandleNumber).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcGraphObjPtType
        mcPtHandle_HitCornerMin = 1
        mcPtHandle_HitCornerMax = 5
    End Enum
End Namespace
