' Stand-in for the engine's file format characteristics (2: the format keeps tags).
Namespace QuavoFen.IQL.IO
    <Flags>
    Public Enum mcsfFormatCharacteristics
        mcsfNone = 0
        mcsfTags = 2
    End Enum
End Namespace
