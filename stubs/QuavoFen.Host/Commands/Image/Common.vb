' Stand-in for the host's image command helpers.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Commands.Image
    Public NotInheritable Class Common
        ''' <summary>True for a very large image kept on disk (VLI); such images are not handled here, so none is.</summary>
        Public Shared Function IsVLI(ByVal image As McImage) As Boolean
            Return image IsNot Nothing AndAlso image.Properties.Exists("_MCVLI")
        End Function
    End Class
End Namespace
