' Stand-in for the host capture manager's marks of where an image came from (image property "PreviewImage").
Namespace QuavoFen.IQL.Capture
    Public Enum mcCaptPreviewImage
        mcPvwImage_Acquire = 0
        mcPvwImage_Preview = 1
    End Enum
End Namespace
