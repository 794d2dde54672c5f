' Stand-in for the file stream's flags.
Namespace QuavoFen.IQL.IO
    <Flags()>
    Public Enum mcsfStreamFlags
        mcsfNone = 0
        mcsfReadOnly = 1
        mcsfWritableFormat = 2
        mcsfDeleteOnClose = 4
        mcsfCopyToCropToAoi = 8
    End Enum
End Namespace
