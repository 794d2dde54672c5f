' Stand-in for the host's interface of a view that describes itself (title, image, properties).
Imports System.Collections.Generic

Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentViewDescription
        ReadOnly Property Description As Dictionary(Of String, String)
        ReadOnly Property Image As System.Drawing.Image
        ReadOnly Property Title As String
    End Interface
End Namespace
