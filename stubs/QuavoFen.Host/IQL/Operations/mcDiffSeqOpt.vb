' Stand-in for the options of the frame difference operation (how the first or last frame is padded).
Namespace QuavoFen.IQL.Operations
    Public Enum mcDiffSeqOpt
        mcDSO_NONE = 0
        mcDSO_DIFF_ONLY = 0
        mcDSO_PAD_FIRST = 1
        mcDSO_PAD_LAST = 2
        ShowAllDiffsPadWrap = 3
    End Enum
End Namespace
