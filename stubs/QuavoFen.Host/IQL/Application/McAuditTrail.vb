' Stand-in for the host's application audit trail switch.
Namespace QuavoFen.IQL.Application
    Public Class McAuditTrail
        Public Property Enabled As Boolean
    End Class
End Namespace
