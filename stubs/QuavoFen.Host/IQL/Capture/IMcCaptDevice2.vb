' Stand-in for the host capture manager's device interface.
Namespace QuavoFen.IQL.Capture
    Public Interface IMcCaptDevice2
        ReadOnly Property DevName As String
        ReadOnly Property Source As Integer
        ReadOnly Property IsOpen As Boolean
        ReadOnly Property IsPreviewOn As Boolean
        ReadOnly Property Attributes As McCaptDevAttributes
        ReadOnly Property Settings As McCaptSettings
        Property SuspendPreview As mcCaptPvwSuspendCmd
        Property PreviewMode As mcCaptPreviewMode
        Function SupportedPreviewModes() As Integer
        Sub Open()
        Sub Close()
        Sub BeginPreview(ByVal PreviewWindow As Object, ByVal PreviewType As Object)
        Sub EndPreview()
        Sub BeginSnap(Optional ByVal ImageFlags As Object = Nothing, Optional ByVal Param As Object = Nothing)
        Function EndSnap(ByVal bAbort As Boolean, Optional ByRef bTurnPreviewBack As Boolean = False) As QuavoFen.IQL.Engine.McImage
        Function CreateFrames(ByVal FrameType As mcCaptFrameType, ByVal Flags As Integer, ByVal NumFrames As Integer, Optional ByVal Param As Object = Nothing) As McCaptFrames
        Sub BeginStream(ByVal Frames As McCaptFrames, Optional ByVal ImageFlags As Object = Nothing, Optional ByVal Param As Object = Nothing)
        Function EndStream(ByVal Frames As McCaptFrames, ByVal bAbort As Boolean, Optional ByRef bTurnPreviewBack As Boolean = False) As QuavoFen.IQL.Engine.McImage
        Function IsSupported(ByVal id As Object) As McTriState
    End Interface
End Namespace
