' Stand-in for Janus.Windows.GridEX.GroupTotals: where group totals show.
Namespace Janus.Windows.GridEX
    Public Enum GroupTotals
        Never
        Always
        ExpandedGroup
    End Enum
End Namespace
