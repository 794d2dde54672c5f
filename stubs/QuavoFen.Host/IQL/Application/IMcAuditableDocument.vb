' Stand-in for the host's interface of a document that keeps an audit trail.
Namespace QuavoFen.IQL.Application
    Public Interface IMcAuditableDocument
        ReadOnly Property AuditTrail As McAuditTrailBase
    End Interface
End Namespace
