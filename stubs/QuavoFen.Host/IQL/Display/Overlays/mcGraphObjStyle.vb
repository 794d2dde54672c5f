' Stand-in for the display's graphic-object enums: style bits, fill style and handle numbers.
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum mcGraphObjStyle
        mcGraphObjStyleVisible = 1
        mcGraphObjStyleClippedText = 2
        mcGraphObjStyleWordWrap = 4
    End Enum

    Public Enum mcGraphObjFillStyle
        mcGraphObjFillStyleTransparent = 0
        mcGraphObjFillStyleSolid = 1
    End Enum

    Public Enum mcHandleNumber
        mcHandleNearCorner = 1
        mcHandleFarCorner = 2
    End Enum
End Namespace
