' Stand-in for the host capture manager's device interface: preview, snap, recording, stream to disk,
' settings files and automatic names of one device.
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Capture.Manager
    Public Interface IMcCaptureManagerDevice2
        Inherits IMcCaptureManagerDevice

        Sub Open()
        Sub Close()
        Sub Reset()
        Sub Preview(ByVal bPreviewOn As Boolean, ByVal View As McView, ByVal WinType As mcCaptPreviewWinType, ByRef ErrorCode As mcCaptureErrorCodes)
        ReadOnly Property PreviewView As McView
        Sub ReleasePreviewView()
        Function Acquire(ByVal bWait As Boolean, ByVal Flags As mcImageCreateFlags, Optional ByVal Param As Object = Nothing) As mcCaptureErrorCodes
        Function AcquireToDisk(ByVal bWait As Boolean, ByVal Flags As mcImageCreateFlags, ByVal PreviewImage As McImage) As mcCaptureErrorCodes
        Function CancelAcquire() As Boolean
        ReadOnly Property StreamPreviewImage As McImage
        Function OpenFile(ByVal FileName As String) As Boolean
        Function SaveFile(ByVal FileName As String) As Boolean
        Property SettingsPath As String
        Property SettingsFilename As String
        Function FormattedImageName(ByVal bFileFormat As Boolean) As String
        Function AutoNameFormatTable(ByVal GetLabels As Boolean) As Object
        Function CreatePreviewOverlay() As Object
        Sub DestroyPreviewOverlay()
        Property CaptureToFile As Boolean
        Property PromptForFilename As Boolean
        Property PromptFilename As String
        Property StreamToDisk As Boolean
        Property FastMovieCapture As Boolean
        Property MovieCapture As Boolean
        Property MovieCaptureFrames As Integer
        ReadOnly Property FastMovieFramesAvailable As Integer
        Property FilePath As String
        Property FileFormat As String
        ReadOnly Property CaptureErrorCode As mcCaptureErrorCodes
        ''' <summary>The toolbar of a stream to disk shown on the preview (Nothing while none is).</summary>
        Property StreamPreviewToolbar As IMcCaptStreamDiskToolbar
    End Interface
End Namespace
