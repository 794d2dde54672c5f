' Stand-in for Janus.Windows.GridEX.InheritableBoolean.
Namespace Janus.Windows.GridEX
    Public Enum InheritableBoolean
        [Default]
        [True]
        [False]
    End Enum
End Namespace
