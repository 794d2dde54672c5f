' Stand-in for the engine's image type: pixel layout of an image (ARGB, 8 bits a channel, here).
Namespace QuavoFen.IQL.Engine
    Public Class McImageType
        Public ReadOnly Property BitsPerChannel As Integer = 8
        Public Function IsEquivalent(ByVal other As McImageType) As Boolean
            Return other IsNot Nothing AndAlso other.BitsPerChannel = BitsPerChannel
        End Function
    End Class
End Namespace
