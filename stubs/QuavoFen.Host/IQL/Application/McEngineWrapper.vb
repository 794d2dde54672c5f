' Stand-in for the host engine as the application object shows it: the open images and the active one.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Application
    Public Class McEngineWrapper
        ''' <summary>The engine's open images.</summary>
        Public ReadOnly Property Images As McImages
            Get
                Return McEngine.Instance.Images
            End Get
        End Property

        Public Property ActiveImage As McImage
    End Class
End Namespace
