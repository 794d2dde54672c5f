' Stand-in for the host capture manager's preview window kinds.
Namespace QuavoFen.IQL.Capture
    Public Enum mcCaptPreviewWinType
        mcCaptPreviewWinPreview = 0
        mcCaptPreviewImage = 1
    End Enum
End Namespace
