' Stand-in for the host's image engine.
Namespace QuavoFen.IQL.Engine
    Public Class McEngine
        ''' <summary>The open images (the application's list).</summary>
        Public Property Images As McImages
    End Class
End Namespace
