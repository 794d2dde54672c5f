' Shared value types and string constants for the capture add-in: a numeric range record, three
' small enumerations, and keys that name its control panels. Each acquire or preview panel gets
' its own key, while the white-balance and custom panels have a single key each.
Imports System
Imports System.ComponentModel.DescriptionAttribute
Imports QuavoFen.IQL.Capture.McCaptDevice
Imports QuavoFen.IQL.Capture.mcCaptAttrIDs
Imports QuavoFen.IQL.Capture.mcCaptAttrTypes
Imports QuavoFen.IQL.Capture.McCaptAttribute
Imports QuavoFen.IQL.Capture.mcCaptControlPanelTypes
Imports QuavoFen.IQL.Capture.mcCaptFrameTypes
Imports QuavoFen.IQL.Engine.mcImageDataTypes
Imports QuavoFen.IQL.Engine.mcImageDimensionIDs

#Region " Enumerations "
''' <summary>
''' The fixed Guid gives this structure a stable COM identity.
''' </summary>
<System.Runtime.InteropServices.Guid("67595ADC-4775-43FD-84D3-8D254A38F502")> _
Public Structure CaptAttrRange
    ''' <summary>
    ''' These are plain public Doubles with no checks between them, so a new instance holds zero in
    ''' every field until the caller fills each one in.
    ''' </summary>
    Public min, max, inc, def, scale As Double
End Structure

''' <summary>
''' Members take the values 0, 1 and 2 in the order they are declared, so inserting or reordering
''' names changes the number behind each one.
''' </summary>
Public Enum CaptLockState
    clsAcquire
    clsPreview
    clsLocked
End Enum

Public Enum CaptDBDest
    CaptDBDestTarget
    CaptDBDestSelection
End Enum

''' <summary>
''' Corner choices are numbered 0 to 3 in declaration order;
''' IMcAddInCaptureControls.DateTimeTextPosition uses this type directly.
''' </summary>
Public Enum CaptDateTimeStampPos
    cdtspTopLeft
    cdtspTopRight
    cdtspBottomLeft
    cdtspBottomRight
End Enum
#End Region

#Region " Constant Strings "
''' <summary>
''' Because the module is Friend, these keys can be used unqualified inside this assembly and are
''' not visible outside it.
''' </summary>
Friend Module modStrings
    ''' <remarks>MainControlPanel for acquire UI part</remarks>
    Public Const cCaptMainPanelAcquireKey As String = "CaptAcquireControl"
    ''' <remarks>MainControlPanel for preview UI part</remarks>
    Public Const cCaptMainPanelPreviewKey As String = "CaptPreviewControl"
    ''' <remarks>WhiteBalanceControlPanel</remarks>
    Public Const cCaptWhiteBalPanelKey As String = "CaptWhiteBalance"
    ''' <remarks>EnhancementControlPanel for acquire UI part</remarks>
    Public Const cCaptAdvEnhancePanelAcquireKey As String = "CaptAdvAcquireEnhance"
    ''' <remarks>EnhancementControlPanel for preview UI part</remarks>
    Public Const cCaptAdvEnhancePanelPreviewKey As String = "CaptAdvPreviewEnhance"
    ''' <remarks>RegionControlPanel for acquire UI part</remarks>
    Public Const cCaptRegionPanelAcquireKey As String = "CaptRegionAcquireControl"
    ''' <remarks>RegionControlPanel for preview UI part</remarks>
    Public Const cCaptRegionPanelPreviewKey As String = "CaptRegionPreviewControl"
    ''' <remarks>CustomPanel for camera specific UI part</remarks>
    Public Const cCaptCustomPanelKey As String = "CaptCustomControl"
End Module
#End Region
