' Stand-in for the host's interface of a document whose file can be moved.
Namespace QuavoFen.IQL.Application
    Public Interface IMcMovableDocument
        Function Move(ByVal destination As String, ByVal overwrite As Boolean) As Boolean
    End Interface
End Namespace
