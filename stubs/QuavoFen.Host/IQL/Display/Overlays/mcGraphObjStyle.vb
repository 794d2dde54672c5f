' Stand-in for the display's graphic-object enums: style bits (several names stand for one bit),
' fill style and handle numbers.
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum mcGraphObjStyle As Long
        mcGraphObjStyleNone = 0
        mcGraphObjStyleVisible = 1
        mcObjVisible = 1
        mcGraphObjStyleClippedText = 2
        mcGraphObjStyleWordWrap = 4
        mcGraphObjStyleSelectable = 8
        mcGOCanBeSelected = 8
        cGBS_SELECTABLE = 8
        mcGraphObjStyleMovable = 16
        mcGOCanBeMoved = 16
        mcGraphObjStyleResizeable = 32
        mcGraphObjStyleResizable = 32
        mcGOCanBeResized = 32
        mcObjIsResizable = 32
        cGBS_RESIZABLE = 32
        mcGraphObjStyleEditable = 64
        mcGraphObjStyleHandles = 128
        mcGraphObjStyleCorners = 256
        mcGraphObjStyleFill = 512
        mcGraphObjStyleDashDot = 1024
        mcGraphObjStyleAll = 2047
        mcGraphObjStyleSquare = &H800
        mcObjCanHorizontalSize = &H1000
        mcObjCanVerticalSize = &H2000
        mcGraphObjStyleText = &H4000
        mcGraphObjStyleAnchored = &H8000
        mcObjSnapToGrid = &H10000
        mcObjSnapTo = &H30000
        mcObjSnapToNone = 0
        mcObjFillBorder = &H40000
        mcObjInvisible = &H80000
        mcGOHideShadow = &H100000
        mcGraphObjStyleMinHandles = &H200000
        mcGraphObjStyleHandleInterior = &H400000
        mcGraphObjStyleShowLockIcon = &H800000
        mcGraphObjStyleLockSize = &H1000000
        mcGraphObjStyleLockMove = &H2000000
        mcGraphObjStyleLockRatio = &H4000000
        mcGraphObjStyleFixedSizeWhenZoomed = &H8000000
        mcGraphObjStyleFixedSizeWhileZooming = &H10000000
        mcGraphObjStyleDataSources = &H20000000
        mcGOAlwaysShowHandles = &H40000000
        mcGraphObjStyleAllHandles = &H40000000
        mcGOCreateLabelObject = &H80000000L
        mcGOCanBeRotated = &H100000000L
        mcGOCanBeSkewed = &H200000000L
        mcGOCanBeReshaped = &H400000000L
        mcGraphObjStyleBeingDestroyed = &H800000000L
        mcGraphObjStyleSelectedInvisible = &H1000000000L
        mcGraphObjStyleDontDispose = &H2000000000L
        mcGraphObjStyleDisposeOnDeleteWithoutSharedMemory = &H4000000000L
        mcGraphObjStyleDontDeleteGroupOnDelete = &H8000000000L
        mcGraphObjStyleForceQueueAsUserInteractionQueue = &H10000000000L
        mcGraphObjStyleForceSharedMemory = &H20000000000L
        mcGraphObjStyleFollowUserDataBitmapFile = &H40000000000L
        MC_ALL = 2048
        MC_STYLE_INTERNAL_FILL_FOR_TEXT_OR_ARROWHEADS = 4096
        mcAllGraphObjStyle = 32768
        mcGSDrawFeature = 65536
        mcGSLeaveValidated = 131072
        mcGSNoControlPoints = 262144
        mcGSNothing = 524288
        mcGraphObjStyleDestroyOnDeselect = 16777216
        mcGraphObjStyleFilled = 268435456
        ' Bits of their own: part 005 clears them from its preview region's style (as numbers they held the visible bit, so the region was not drawn).
        mcGraphObjStyleHandleMaxX = &H80000000000L
        mcGraphObjStyleHandleMaxY = &H100000000000L
        mcGraphObjStyleHandleMinX = &H200000000000L
        mcGraphObjStyleHandleMinY = &H400000000000L
        mcGraphObjStyleHandleRotate = &H800000000000L
        ' Part 003 clears these three on counted objects and sets Unpickable back to make an object pickable:
        ' they name the handles, reshape and select bits (as numbers they held the visible and select bits too).
        mcGraphObjStyleHandlesVisible = 128
        mcGraphObjStyleLabel = 1073741835
        mcGraphObjStyleLabelAsSelect = 1073741836
        mcGraphObjStyleLabelText = 1073741837
        mcGraphObjStyleMoveX = 1073741842
        mcGraphObjStyleMoveY = 1073741843
        mcGraphObjStyleNull = 1073741845
        mcGraphObjStylePen = 1073741846
        mcGraphObjStyleReshapable = &H400000000L
        mcGraphObjStyleSizeable = 1073741851
        mcGraphObjStyleUnlocked = 1073741854
        mcGraphObjStyleUnpickable = 8
        mcgosBorderStyle = 1073741865
        mcGraphObjStyleHidden = &H80000
    End Enum

    <Flags>
    Public Enum mcGraphObjFillStyle
        mcGraphObjFillStyleTransparent = 0
        mcFillStyleNone = 0
        cGBS_NO_FILL = 0
        mcFillTransparent = 0
        mcGraphObjFillStyleSolid = 1
        mcGraphObjFillSolid = 1
        mcGraphObjFillStyleSolidColor = 1
        mcGraphObjFillStyleBoundaryAndFill = 2
        mcFillMaskObjectDisp = 4
        mcFillStyleSolid = 3
        mcGF_Hollow = 4
        mcGraphObjFillPatStripes = 5
        mcGraphObjFillStyle_Light = 8
        mcGraphObjFillStyle_None = 9
        mcGraphObjFillStyle_Solid = 10
        mcgofsClear = 11
        mcgofsSemiTransparent = 12
        mcgofsSolid = 13
    End Enum

    Public Enum mcHandleNumber
        mcHandleNearCorner = 1
        mcHandleFarCorner = 5
    End Enum
End Namespace
