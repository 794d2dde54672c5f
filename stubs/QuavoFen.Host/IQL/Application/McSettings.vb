' Stand-in for the host's settings section under its QuavoFen.IQL.Application name: the same
' values by key as Interop.McSettings.
Namespace QuavoFen.IQL.Application
    Public Class McSettings
        Inherits Interop.McSettings

        Public Sub New()
        End Sub

        ''' <summary>A new settings section of the application (values set on it stay in it).</summary>
        Public Sub New(ByVal application As Object)
        End Sub
    End Class
End Namespace
