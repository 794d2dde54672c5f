' Stand-in for the host's program information. The product tier is the licence: the stand-in
' grants no optional tier.
Namespace QuavoFen.IQL.Application
    Public Class McApplicationInfo
        Public ReadOnly Property ProductTier As Integer
            Get
                Return 0
            End Get
        End Property
    End Class
End Namespace
