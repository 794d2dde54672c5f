' Stand-in for the host overlay's graphic object style flags.
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum mcGraphObjStyle
        mcGraphObjStyleVisible = &H1
        mcGraphObjStyleSelectable = &H2
        mcGraphObjStyleMoveX = &H4
        mcGraphObjStyleMoveY = &H8
        mcGraphObjStyleHandleMinX = &H10
        mcGraphObjStyleHandleMinY = &H20
        mcGraphObjStyleHandleMaxX = &H40
        mcGraphObjStyleHandleMaxY = &H80
        mcGraphObjStyleHandleRotate = &H100
        mcGraphObjStyleLabel = &H200
        mcGraphObjStyleLabelText = &H400
        mcGraphObjStyleLabelAsSelect = &H800
        mcGraphObjStyleDestroyOnDeselect = &H1000
        mcGraphObjStyleAll = &HFFFF
    End Enum
End Namespace
