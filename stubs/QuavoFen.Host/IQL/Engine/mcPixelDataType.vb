' Stand-in for the host's pixel data types.
Namespace QuavoFen.IQL.Engine
    Public Enum mcPixelDataType
        mcPixelUnsigned = 0
        mcTypeUInt = 0
        mcuint = 0
        mcPixelUnsigned16 = 1
        mcInteger = 2
        mc_Image_Data_Real = 3
    End Enum
End Namespace
