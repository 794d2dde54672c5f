' Stand-in for the engine's option flags of edge finding along profiles (numbers the code passes).
Namespace QuavoFen.IQL.Features
    <Flags>
    Public Enum mcProfileEdgesOptionFlags
        mcpeofNone = 0
    End Enum
End Namespace
