' Stand-in for the host's QuavoFen.Commands.Image.Common: the image or image set that a command input stands for.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets

Namespace QuavoFen.Commands.Image
    Public NotInheritable Class Common
        ''' <summary>The image itself, a document's image, or an image set's image at its current location; else Nothing.</summary>
        Public Shared Function GetImage(ByVal data As Object) As McImage
            If TypeOf data Is IMcDocument Then data = CType(data, IMcDocument).Data
            If TypeOf data Is McImage Then Return CType(data, McImage)
            Dim s As McImageSet = TryCast(data, McImageSet)
            If s IsNot Nothing Then
                Dim src As McImageSetSource = s.GetSourceAtLocation(s.GetCurrentLocation(), mcImageSetLocationMatchTypes.Exact)
                If src IsNot Nothing Then Return src.Image
            End If
            Return Nothing
        End Function

        ''' <summary>The image set itself or a document's image set; else Nothing.</summary>
        Public Shared Function GetImageSet(ByVal data As Object) As McImageSet
            If TypeOf data Is IMcDocument Then data = CType(data, IMcDocument).Data
            Return TryCast(data, McImageSet)
        End Function

        ''' <summary>True for a very large image kept on disk (VLI); the stand-in marks such an image by the property _MCVLI.</summary>
        Public Shared Function IsVLI(ByVal image As McImage) As Boolean
            Return image IsNot Nothing AndAlso image.Properties.Exists("_MCVLI")
        End Function
    End Class
End Namespace
