' Stand-in for the engine's images collection as the application hands it out: the open images.
Namespace QuavoFen.IQL.Engine
    Public Class McImagesClass
        Inherits McImages
    End Class
End Namespace
