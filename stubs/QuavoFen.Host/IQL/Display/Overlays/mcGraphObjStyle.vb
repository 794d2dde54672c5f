' Stand-in for the display's graphic-object enums: style bits, fill style and handle numbers.
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum mcGraphObjStyle
        mcGraphObjStyleVisible = 1
        mcGraphObjStyleClippedText = 2
        mcGraphObjStyleWordWrap = 4
        mcGraphObjStyleSelectable = 8
        mcGraphObjStyleMovable = 16
        mcGraphObjStyleResizeable = 32
        mcGraphObjStyleEditable = 64
        mcGraphObjStyleHandles = 128
        mcGraphObjStyleCorners = 256
        mcGraphObjStyleFill = 512
        mcGraphObjStyleDashDot = 1024
        mcGraphObjStyleAll = 2047
    End Enum

    Public Enum mcGraphObjFillStyle
        mcGraphObjFillStyleTransparent = 0
        mcGraphObjFillStyleSolid = 1
        mcGraphObjFillSolid = 1
    End Enum

    Public Enum mcHandleNumber
        mcHandleNearCorner = 1
        mcHandleFarCorner = 2
    End Enum
End Namespace
