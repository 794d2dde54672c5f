' Stand-in for Janus.Windows.GridEX.VisualStyle.
Namespace Janus.Windows.GridEX
    Public Enum VisualStyle
        Standard
        Office2003
        Office2007
    End Enum
End Namespace
