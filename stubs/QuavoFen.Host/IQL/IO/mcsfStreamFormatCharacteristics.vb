' Stand-in for the characteristics of a file format.
Namespace QuavoFen.IQL.IO
    <Flags()>
    Public Enum mcsfStreamFormatCharacteristics
        mcsfFormatCharacteristicNone = 0
        mcsfFormatCharacteristicUseAsTif = 1
    End Enum
End Namespace
