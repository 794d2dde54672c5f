' Stand-in for Janus.Windows.GridEX.BoundMode.
Namespace Janus.Windows.GridEX
    Public Enum BoundMode
        Unbound
        Bound
        UseExtensionMode
    End Enum
End Namespace
