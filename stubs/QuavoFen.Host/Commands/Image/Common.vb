' Stand-in for the host's QuavoFen.Commands.Image.Common: the image or image set that a command input stands for,
' luminance ranges of an image and whether it is the live capture preview.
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

        ''' <summary>The grey values of the active frame (the brightest channel of each pixel), sorted.</summary>
        Private Shared Function SortedLuminance(ByVal image As McImage) As Integer()
            Dim b As System.Drawing.Bitmap = image.Bitmaps(Math.Max(0, Math.Min(image.FrameCount - 1, image.ActiveFrameIndex)))
            Dim values As New List(Of Integer)(b.Width * b.Height)
            For y As Integer = 0 To b.Height - 1
                For x As Integer = 0 To b.Width - 1
                    Dim c As System.Drawing.Color = b.GetPixel(x, y)
                    values.Add(Math.Max(c.R, Math.Max(c.G, c.B)))
                Next
            Next
            values.Sort()
            Return values.ToArray()
        End Function

        ''' <summary>{black, white}: the levels that leave the given percent of the pixels out, half at each end.</summary>
        Public Shared Function uGetBestFitLuminanceRange(ByVal image As McImage, ByVal percent As Single) As Double()
            Dim v As Integer() = SortedLuminance(image)
            If v.Length = 0 Then Return New Double() {image.RangeMin, image.RangeMax}
            Dim cut As Integer = CInt(Math.Floor(v.Length * percent / 200.0))
            Return New Double() {v(cut), v(v.Length - 1 - cut)}
        End Function

        ''' <summary>{darkest, brightest} grey value of the image.</summary>
        Public Shared Function uGetTrueLuminanceRange(ByVal image As McImage) As Double()
            Dim v As Integer() = SortedLuminance(image)
            If v.Length = 0 Then Return New Double() {image.RangeMin, image.RangeMax}
            Return New Double() {v(0), v(v.Length - 1)}
        End Function

        ''' <summary>True for the capture preview image (its "Preview" property is set).</summary>
        Public Shared Function IsPreview(ByVal image As McImage) As Boolean
            Return image IsNot Nothing AndAlso image.Properties.Exists("Preview")
        End Function

        ''' <summary>The name of an image made from another: "<name> (<operation>)".</summary>
        Public Shared Function GenerateDerivedImageName(ByVal sourceName As String, ByVal operation As String) As String
            Return String.Format("{0} ({1})", If(sourceName, ""), operation)
        End Function
    End Class
End Namespace
