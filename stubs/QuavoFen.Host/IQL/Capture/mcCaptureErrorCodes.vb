' Stand-in for the host capture manager's error codes.
Namespace QuavoFen.IQL.Capture
    Public Enum mcCaptureErrorCodes
        mcCaptErrorNone = 0
        mcCaptErrorAcquireInit = 1
        mcCaptErrorActiveDevice = 2
        mcCaptErrorFileOpen = 3
        mcCaptErrorFileWrite = 4
        mcCaptErrorFileRead = 5
        mcCaptErrorFile = 6
        mcCaptErrorMemory = 7
        mcCaptErrorNotImpl = 8
        mcCaptErrorParam = 9
        mcCaptErrorCancelled = 10
        mcCaptErrorGeneric = 11
    End Enum
End Namespace
