' Stand-in for the apply-to-all-frames button flag (another spelling).
Namespace QuavoFen.IQL.Application
    <Flags()>
    Public Enum McSeqToolbarButtonFlag
        mcSeqButtonApplyAll = &H8000
    End Enum
End Namespace
