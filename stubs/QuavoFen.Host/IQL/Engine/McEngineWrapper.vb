' Stand-in for the host engine as the application shows it: the open images and the active one.
Namespace QuavoFen.IQL.Engine
    Public Class McEngineWrapper
        Public ReadOnly Property Images As New McImages()
        Public Property ActiveImage As McImage
    End Class
End Namespace
