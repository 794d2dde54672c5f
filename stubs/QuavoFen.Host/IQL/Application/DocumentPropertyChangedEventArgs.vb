' Stand-in for the host's event data of a document property change.
Namespace QuavoFen.IQL.Application
    Public Class DocumentPropertyChangedEventArgs
        Inherits EventArgs

        Public Enum mcDocumentProperty
            MC_DOCPROP_MODIFIED
            MC_DOCPROP_DISPLAY_NAME
            mcDocumentPropertyName = MC_DOCPROP_DISPLAY_NAME
            Optical = 1
            Data = 2
        End Enum

        Public Property [Property] As mcDocumentProperty
    End Class
End Namespace
