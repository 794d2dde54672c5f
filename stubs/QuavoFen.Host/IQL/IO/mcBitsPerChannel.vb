' Stand-in for the host's bits per channel of a file format.
Namespace QuavoFen.IQL.IO
    Public Enum mcBitsPerChannel
        mcBits8 = 8
        mcBits16 = 16
    End Enum
End Namespace
