' Stand-in for the host's graphic object style flags.
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum mcGraphObjStyle
        mcGraphObjStyleVisible = 1
        mcGraphObjStyleSelectable = 2
        mcGraphObjStyleMovable = 4
        mcGraphObjStyleResizeable = 8
        mcGraphObjStyleEditable = 16
        mcGraphObjStyleHandles = 32
        mcGraphObjStyleCorners = 64
        mcGraphObjStyleFill = 128
        mcGraphObjStyleDashDot = 256
        mcGraphObjStyleAll = 511
    End Enum
End Namespace
