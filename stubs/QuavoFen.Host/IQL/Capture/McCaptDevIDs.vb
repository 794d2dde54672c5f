' Stand-in for the capture manager's special device identifiers.
Namespace QuavoFen.IQL.Capture
    Public Enum McCaptDevIDs
        mcCaptDevIDActiveDevice = -1
    End Enum
End Namespace
