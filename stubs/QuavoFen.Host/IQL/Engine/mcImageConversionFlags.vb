' Stand-in for the host's image conversion flags.
Namespace QuavoFen.IQL.Engine
    Public Enum mcImageConversionFlags
        mcImgConvertDefault = 0
        mcImgConvertFillOutputImage = 1
    End Enum
End Namespace
