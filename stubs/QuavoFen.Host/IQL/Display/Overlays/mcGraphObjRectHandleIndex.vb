' Stand-in for the handles of a rectangle graphic object.
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcGraphObjRectHandleIndex
        mcGraphObjRectHandleIndexTopLeft = 0
        mcGraphObjRectHandleIndexBottomRight = 2
    End Enum
End Namespace
