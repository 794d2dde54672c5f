' Stand-in for the host capture manager's preview modes.
Namespace QuavoFen.IQL.Capture
    Public Enum mcCaptPreviewMode
        mcCaptPreviewModeViewer = 0
    End Enum
End Namespace
