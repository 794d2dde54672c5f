' Stand-in for the host engine as the application object shows it: the open images and the active one.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Application
    Public Class McEngineWrapper
        Public ReadOnly Property Images As New McImages()
        Public Property ActiveImage As McImage
    End Class
End Namespace
