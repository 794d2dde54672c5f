' Stand-in for the host's product information. ProductTier is the licence: the stand-in grants no optional tier.
Namespace QuavoFen.IQL.Application
    Public Class McProductInfo
        Public ReadOnly Property ProductTier As Integer
            Get
                Return 0
            End Get
        End Property
    End Class
End Namespace
