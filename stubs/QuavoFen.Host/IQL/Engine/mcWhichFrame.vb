' Stand-in for the host's special frame indexes.
Namespace QuavoFen.IQL.Engine
    Public Enum mcWhichFrame
        mcwfActive = -1
        mcwfAll = -3
    End Enum
End Namespace
