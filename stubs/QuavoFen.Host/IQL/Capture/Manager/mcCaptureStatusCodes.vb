' Stand-in for the host capture manager's device states.
Namespace QuavoFen.IQL.Capture.Manager
    Public Enum mcCaptureStatusCodes
        mccscCaptureIsIdle = 0
        mccscCapturePreviewing = 1
        mccscCapturePreviewingAndAcquiring = 2
        mccscAcquiring = 3
        mccscRecordingMovie = 4
        mccscStreamingMovie = 5
    End Enum
End Namespace
