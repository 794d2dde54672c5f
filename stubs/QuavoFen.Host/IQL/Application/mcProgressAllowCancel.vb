' Stand-in for the host's progress meter cancel modes.
Namespace QuavoFen.IQL.Application
    Public Enum mcProgressAllowCancel
        mcProgressNoCancel = 0
        mcProgressCancel = 1
        mcProgressAbort = 2
    End Enum
End Namespace
