' Stand-in for the apply-to-all-frames button flag of a sequence toolbar.
Namespace QuavoFen.IQL.Application
    <Flags()>
    Public Enum SeqToolbarVisibleButtons
        stvbApplyToAll = &H8000
    End Enum
End Namespace
