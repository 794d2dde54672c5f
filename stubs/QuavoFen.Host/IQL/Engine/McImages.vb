' Stand-in for the host's McImages: the open images; it announces changes of their properties.
Namespace QuavoFen.IQL.Engine
    Public Class McImages
        Inherits System.Collections.ObjectModel.Collection(Of McImage)

        ''' <summary>The property code of a change of an image's spatial calibration.</summary>
        Public Const PropertySpatialCalibration As Integer = 9000

        Public Event PropertyChanged(ByVal Image As McImage, ByVal iProperty As Integer)

        ''' <summary>Opens an image file (PNG, TIFF, BMP, JPEG) as a new image.</summary>
        Public Function Open(ByVal fileName As String) As McImage
            ' Read from memory, so the file is not kept open and the pixel format (grey or colour) stays.
            Dim bmp As New System.Drawing.Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(fileName)))
            Dim im As New McImage(bmp) With {.Name = IO.Path.GetFileName(fileName)}
            Add(im)
            Return im
        End Function

        Public Sub OnPropertyChanged(ByVal image As McImage, ByVal iProperty As Integer)
            RaiseEvent PropertyChanged(image, iProperty)
        End Sub
    End Class
End Namespace
