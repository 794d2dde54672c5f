' Stand-in for the engine's operators of the image collection: the shared file stream.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Operators
    Public NotInheritable Class ImagesOperators
        Public Shared Function File(ByVal images As McImages) As QuavoFen.IQL.IO.McStream
            Return images.File
        End Function
    End Class
End Namespace
