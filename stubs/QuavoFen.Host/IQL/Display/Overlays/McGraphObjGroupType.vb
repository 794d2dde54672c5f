' Stand-in for the display's group types.
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum McGraphObjGroupType
        mcGraphObjGroupTypeNormal = 0
        mcGraphObjGroupTypeGroup = 0
    End Enum
End Namespace
