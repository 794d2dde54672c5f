' Stand-in for the host's status pane flags.
Namespace QuavoFen.IQL.Application.Interop
    <Flags>
    Public Enum mcStatusPaneFlags
        mcSPFNone = 0
        mcSPFFiller = 1
    End Enum
End Namespace
