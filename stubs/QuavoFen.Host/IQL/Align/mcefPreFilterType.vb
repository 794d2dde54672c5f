' Stand-in for the pre-filters of the best-focus (extended focus) frame selection.
Namespace QuavoFen.IQL.Align
    Public Enum mcefPreFilterType
        mcefPF_NONE = 0
        mcefPF_LOWPASS = 1
        mcefPF_MEDIAN = 2
    End Enum
End Namespace
