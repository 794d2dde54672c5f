' Stand-in for the display's graphic-object enums: style bits and handle numbers.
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
        mcGraphObjStyleMoveX = &H800
        mcGraphObjStyleMoveY = &H1000
        mcGraphObjStyleHandleMinX = &H2000
        mcGraphObjStyleHandleMinY = &H4000
        mcGraphObjStyleHandleMaxX = &H8000
        mcGraphObjStyleHandleMaxY = &H10000
        mcGraphObjStyleHandleRotate = &H20000
        mcGraphObjStyleLabel = &H40000
        mcGraphObjStyleLabelText = &H80000
        mcGraphObjStyleLabelAsSelect = &H100000
        mcGraphObjStyleDestroyOnDeselect = &H200000
        mcGraphObjStyleAll = &H3FFFFF
    End Enum

    Public Enum mcHandleNumber
        mcHandleNearCorner = 1
        mcHandleFarCorner = 2
    End Enum
End Namespace
