' Stand-in for Janus.Windows.GridEX.SelectionMode.
Namespace Janus.Windows.GridEX
    Public Enum SelectionMode
        SingleSelection
        MultipleSelection
        MultipleSelectionSameTable
    End Enum
End Namespace
