' Stand-in for the host's document property change: which property of a document changed.
Namespace QuavoFen.IQL.Application
    Public Class DocumentPropertyChangedEventArgs
        Inherits EventArgs

        Public Enum mcDocumentProperty
            mcDocumentPropertyName = 1
        End Enum

        Public Property [Property] As mcDocumentProperty
    End Class
End Namespace
