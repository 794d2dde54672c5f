' Stand-in for Janus.Windows.GridEX.HierarchicalMode: how self-referencing rows nest.
Namespace Janus.Windows.GridEX
    Public Enum HierarchicalMode
        SingleLevel
        MultipleLevels
        SelfReferencing
    End Enum
End Namespace
