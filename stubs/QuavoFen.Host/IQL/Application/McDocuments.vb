' Stand-in for the host's open documents, by key.
Namespace QuavoFen.IQL.Application
    Public Class McDocuments
        Inherits Dictionary(Of Object, IMcDocument)
    End Class
End Namespace
