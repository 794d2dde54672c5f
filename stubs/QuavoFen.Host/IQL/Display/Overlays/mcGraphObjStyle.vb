' Stand-in for the display's graphic object style flags (several names stand for one flag).
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum mcGraphObjStyle As Long
        mcGraphObjStyleNone = 0
        mcGOCanBeSelected = &H1
        mcGraphObjStyleSelectable = &H1
        cGBS_SELECTABLE = &H1
        mcGOCanBeMoved = &H2
        mcGraphObjStyleMovable = &H2
        mcGOCanBeResized = &H4
        mcGraphObjStyleResizable = &H4
        mcObjIsResizable = &H4
        cGBS_RESIZABLE = &H4
        mcGraphObjStyleSquare = &H8
        mcObjCanHorizontalSize = &H10
        mcObjCanVerticalSize = &H20
        mcGraphObjStyleText = &H40
        mcGraphObjStyleAnchored = &H100
        mcObjSnapToGrid = &H200
        mcObjSnapTo = &H600
        mcObjSnapToNone = 0
        mcObjFillBorder = &H800
        mcObjVisible = &H2000
        mcObjInvisible = &H4000
        mcGOHideShadow = &H8000
        mcGraphObjStyleMinHandles = &H10000
        mcGraphObjStyleHandleInterior = &H20000
        mcGraphObjStyleShowLockIcon = &H40000
        mcGraphObjStyleLockSize = &H80000
        mcGraphObjStyleLockMove = &H100000
        mcGraphObjStyleLockRatio = &H200000
        mcGraphObjStyleFixedSizeWhenZoomed = &H400000
        mcGraphObjStyleFixedSizeWhileZooming = &H800000
        mcGraphObjStyleDataSources = &H1000000
        mcGOAlwaysShowHandles = &H2000000
        mcGraphObjStyleAllHandles = &H2000000
        mcGOCreateLabelObject = &H4000000
        mcGOCanBeRotated = &H8000000
        mcGOCanBeSkewed = &H10000000
        mcGOCanBeReshaped = &H20000000
        mcGraphObjStyleBeingDestroyed = &H40000000
        mcGraphObjStyleSelectedInvisible = &H80000000L
        mcGraphObjStyleDontDispose = &H100000000L
        mcGraphObjStyleDisposeOnDeleteWithoutSharedMemory = &H200000000L
        mcGraphObjStyleDontDeleteGroupOnDelete = &H400000000L
        mcGraphObjStyleForceQueueAsUserInteractionQueue = &H800000000L
        mcGraphObjStyleForceSharedMemory = &H1000000000L
        mcGraphObjStyleFollowUserDataBitmapFile = &H2000000000L
    End Enum
End Namespace
