' Stand-in for Janus.Windows.GridEX.TextAlignment.
Namespace Janus.Windows.GridEX
    Public Enum TextAlignment
        Near
        Center
        Far
    End Enum
End Namespace
