' Stand-in for the host's mcPixelDataType enumeration (the values its callers name).
Namespace QuavoFen.IQL.Engine
    Public Enum mcPixelDataType
        mcInteger = 0
        mcPixelUnsigned = 1
        mcPixelUnsigned16 = 2
        mcTypeUInt = 3
        mc_Image_Data_Real = 4
        mcuint = 5
    End Enum
End Namespace
