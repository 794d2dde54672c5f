' Stand-in for the apply-to-all-frames button flag (another spelling).
Namespace QuavoFen.IQL.Application
    <Flags()>
    Public Enum eVisibleButtons
        vbApplyAll = &H8000
    End Enum
End Namespace
