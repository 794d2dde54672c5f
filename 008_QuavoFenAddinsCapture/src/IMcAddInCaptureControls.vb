' Defines the COM-visible contract that a capture add-in implementation exposes to its host.
' Device control, preview, acquisition and cancellation sit next to panel loading, settings file
' I/O, application settings and a large set of configuration properties. Results are reported back
' through events rather than return values: snap and stream completion, multi-frame progress,
' frame-rate updates, panel removal and settings-list refreshes.
Imports System.Runtime.InteropServices
Imports QuavoFen.IQL.Display.Viewer.McViewerBase
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Engine.McImage
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Capture.McCaptDevice
Imports QuavoFen.IQL.Capture.mcCaptAttrIDs
Imports QuavoFen.IQL.Capture.mcCaptFrameTypes
Imports QuavoFen.IQL.Capture.mcCaptControlPanelTypes
Imports QuavoFen.IQL.Engine.mcImageCreateFlags
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Calibration
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Application

#Region " IMcAddInCaptureControls "
''' <summary>
''' The fixed Guid binds COM clients to this exact member layout, so adding, removing or reordering
''' members changes what those clients call. CLSCompliant(False) marks the contract as not
''' CLS-compliant.
''' </summary>
<Guid("79C15742-22FA-4db6-B925-49E15C8A7443")> <CLSCompliant(False)> _
Public Interface IMcAddInCaptureControls
    'control functions
    Sub InitializeCapture()

    ''' <summary>
    ''' Devices are typed as Object here, unlike TurnPreviewOffOn, which takes McCaptDevice, so
    ''' implementations must cope with whatever the caller passes.
    ''' </summary>
    Function OpenDevice(ByVal CaptDevice As Object, ByVal bMakeActiveDevice As Boolean) As Boolean
    Function CloseDevice(ByVal CaptDevice As Object) As Boolean
    Function SetActiveDevice(ByVal CaptDevice As Object) As Boolean

    ''' <summary>
    ''' These are parameterized read-only properties keyed by device, and for IsSupported also by
    ''' attribute ID.
    ''' </summary>
    ReadOnly Property IsAcquiring(ByVal CaptDevice As Object) As Boolean
    ReadOnly Property IsSupported(ByVal CaptDevice As Object, ByVal AttrID As mcCaptAttrIDs) As Boolean

    Function GetPreviewOverlay(ByVal CaptDevice As Object) As McGraphOverlay
    Sub DestroyPreviewOverlay(ByVal CaptDevice As Object)
    Function Preview(ByVal CaptDevice As Object, ByVal bPreviewOn As Boolean, ByVal PreviewView As Object, ByVal ViewerType As mcCaptPreviewWinType) As Boolean
    ''' <summary>
    ''' Optional defaults are compiled into each caller, so changing 0 or Nothing here has no effect
    ''' on callers built earlier until they are recompiled.
    ''' </summary>
    Function Acquire(ByVal CaptDevice As Object, ByVal bSyncAcquire As Boolean, Optional ByVal ImageFlags As mcImageCreateFlags = 0, Optional ByVal Image As McImage = Nothing) As Boolean
    Function CancelAcquire(ByVal CaptDevice As Object) As Boolean

    'General Gui functions
    Function LoadAllCaptControlPanels(ByVal CaptDevice As Object, ByVal bPreview As Boolean, Optional ByVal bUnload As Boolean = False) As Boolean
    Function IsCaptControlPanelVisible(ByVal CaptDevice As Object, ByVal CaptPanel As String, ByVal bPreview As Boolean) As Boolean
    Function IsCaptControlPanelAvailable(ByVal CaptDevice As Object, ByVal CaptPanel As String) As Boolean

    'File IO functions
    Function PreviewInWindow(ByVal CaptDevice As Object, ByVal bPreviewOn As Boolean, ByVal PreviewWindowType As String) As Boolean
    Function Serialize(ByVal CaptDevice As Object, ByVal bStore As Boolean, Optional ByVal FilePath As String = Nothing, Optional ByVal bStorePath As Boolean = True) As Boolean

    'Framework functions
    Sub AppSettings(ByVal bStore As Boolean)
    Sub ResetToDefaults()
    Sub UpdateSettingsFileList()
    Function RefreshCapturePanel() As Boolean

    Function TurnPreviewOffOn(ByVal CaptDevice As McCaptDevice, Optional ByVal bTurnOn As Boolean = False) As Boolean
    ''' <summary>
    ''' The default for CaptDevice is the boxed Integer -1, not a device, so an implementation must
    ''' recognise that value when no device is given.
    ''' </summary>
    Function FastFramesCount(Optional ByVal CaptDevice As Object = -1) As Integer

    'Properties
    Property CaptOption(ByVal WhichOption As String, Optional ByVal bDefault As Boolean = False) As Boolean
    Property SelectedDateTimeFormat(Optional ByVal bDefault As Boolean = False) As Integer
    Property Frames(Optional ByVal bDefault As Boolean = False) As Integer
    Property Timed(Optional ByVal bDefault As Boolean = False) As Date
    Property SettingsPath(Optional ByVal bDefault As Boolean = False) As String
    Property SettingsFileName(Optional ByVal bDefault As Boolean = False) As String
    Property CustomBinValue(ByVal bPreview As Boolean, Optional ByVal bDefault As Boolean = False) As Integer()
    ''' <summary>
    ''' Lock state is keyed by panel name and typed as Integer, not as CaptLockState.
    ''' </summary>
    Property AcquirePreviewLock(ByVal WhichPanel As String) As Integer
    Property AutoNamePrefix(Optional ByVal bDefault As Boolean = False) As String
    Property AutoNameFormat(Optional ByVal bDefault As Boolean = False) As String
    Property StartAtSuffix(Optional ByVal bDefault As Boolean = False) As Integer
    Property MinDigitsSuffix(Optional ByVal bDefault As Boolean = False) As Integer
    Property FilePath(Optional ByVal bDefault As Boolean = False) As String
    Property FileFormat(Optional ByVal bDefault As Boolean = False) As String
    Property FileCompression(Optional ByVal bDefault As Boolean = False) As Integer
    Property FileQuality(Optional ByVal bDefault As Boolean = False) As Integer
    ''' <summary>
    ''' DBDestination is an Integer rather than CaptDBDest, so callers may pass any integer.
    ''' </summary>
    Property DBDestination(Optional ByVal bDefault As Boolean = False) As Integer
    Property DateTimeTextSize(Optional ByVal bDefault As Boolean = False) As Integer
    Property DateTimeTextColor(Optional ByVal bDefault As Boolean = False) As Integer
    Property DateTimeFontName(Optional ByVal bDefault As Boolean = False) As String
    Property DateTimeAutoTextSize(Optional ByVal bDefault As Boolean = False) As Double
    Property DateTimeTextPosition(Optional ByVal bDefault As Boolean = False) As CaptDateTimeStampPos

    'Events
    Event MultiFrameAcquire(ByVal NumFrames As Integer)
    Event StreamComplete(ByVal CaptDevice As McCaptDevice, ByVal CaptFrames As McCaptFrames)
    Event SnapComplete(ByVal CaptDevice As McCaptDevice)
    Event PanelControlRemoved(ByVal Control As Object, ByVal PanelDialog As String)
    Event UpdateFPSLabel(ByVal FPSValue As Double)
    Event UpdateSettingsFileControl(ByVal bResetList As Boolean)
End Interface
#End Region
