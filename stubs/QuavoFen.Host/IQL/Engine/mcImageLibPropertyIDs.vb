' Stand-in for the engine's image-library property ids (numbers the code compares).
Namespace QuavoFen.IQL.Engine
    Public Enum mcImageLibPropertyIDs
        mcilpNone = 0
    End Enum
End Namespace
