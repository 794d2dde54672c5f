' Stand-in for the kinds of undo step.
Namespace QuavoFen.IQL.Engine
    Public Enum mcundoCommandCodes
        mc_undo_Regular = 0
    End Enum
End Namespace
