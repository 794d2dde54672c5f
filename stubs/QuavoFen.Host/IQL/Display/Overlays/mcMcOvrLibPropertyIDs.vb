' Stand-in for the host overlay library's property ids (numbers the code compares).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcMcOvrLibPropertyIDs
        mcovrlpNone = 0
    End Enum
End Namespace
