' Stand-in for the value type of a format's write option.
Namespace QuavoFen.IQL.IO
    Public Enum mcsovtValueType
        mc_sov_Long = 0
        [Integer] = 0
        mc_sov_Single = 1
        [Double] = 1
        mc_sov_String = 2
        [String] = 2
    End Enum
End Namespace
