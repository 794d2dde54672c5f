' Stand-in for the host's mcProgressAllowCancel enumeration (the values its callers name).
Namespace QuavoFen.IQL.Application
    Public Enum mcProgressAllowCancel
        mcProgressAbort = 0
        mcProgressAllowCancel = 1
        mcProgressAllowCancelButton = 2
        mcProgressAllowCancelYes = 3
        mcProgressCancel = 4
        mc_allow_cancel = 5
    End Enum
End Namespace
