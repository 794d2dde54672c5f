' Stand-in for the host's McImages: the open images; it announces changes of their properties.
Namespace QuavoFen.IQL.Engine
    Public Class McImages
        Inherits System.Collections.ObjectModel.Collection(Of McImage)

        ''' <summary>The property code of a change of an image's spatial calibration.</summary>
        Public Const PropertySpatialCalibration As Integer = 9000

        Public Event PropertyChanged(ByVal Image As McImage, ByVal iProperty As Integer)
        Public Event [New](ByVal Image As McImage, ByVal CreationFlags As Integer)
        Public Event Close(ByVal Image As McImage)

        ''' <summary>The shared file stream: its format and attributes apply to the next Open.</summary>
        Public ReadOnly Property File As New IO.McStream()

        ''' <summary>Opens an image file (PNG, TIFF, BMP, JPEG; every page a frame; raw through the "flf" format) as a new image.</summary>
        Public Function Open(ByVal fileName As String, Optional ByVal flags As mcImageCreateFlags = 0) As McImage
            Dim im As McImage = File.Read(fileName)
            Add(im)
            ' An opened image is a document of the application.
            If QuavoFen.IQL.Application.McApplication.ThisApplication IsNot Nothing Then QuavoFen.IQL.Application.McApplication.ThisApplication.Documents.Add(im)
            Return im
        End Function

        Public Sub OnPropertyChanged(ByVal image As McImage, ByVal iProperty As Integer)
            RaiseEvent PropertyChanged(image, iProperty)
        End Sub

        ''' <summary>Adds a new black image of the size, frames and quick type (grey or colour).</summary>
        Public Overloads Function Add(ByVal name As String, ByVal width As Integer, ByVal height As Integer, ByVal frames As Integer, ByVal quickType As mcImageQuickTypes, Optional ByVal flags As mcImageCreateFlags = 0) As McImage
            Dim im As New McImage() With {.Name = name}
            For i As Integer = 1 To Math.Max(1, frames)
                im.Bitmaps.Add(New System.Drawing.Bitmap(Math.Max(1, width), Math.Max(1, height)))
            Next
            Add(im)
            Return im
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As McImage)
            MyBase.InsertItem(index, item)
            RaiseEvent [New](item, 0)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim im As McImage = Me(index)
            MyBase.RemoveItem(index)
            RaiseEvent Close(im)
        End Sub

        ''' <summary>The area of interest of an image changed.</summary>
        Public Event AoiChanged(ByVal Image As McImage, ByVal AoiPropertyChanged As Integer)
        Public Event Activate(ByVal Image As McImage)
        Public Event BeforeOpen(ByVal FileName As Object, ByVal CreationFlags As Integer, ByRef Image As McImage, ByRef bCancel As Boolean)
        Public Event BeforeSave(ByVal Image As McImage, ByVal FileName As Object, ByVal bSaveAs As Boolean, ByRef bCancel As Boolean)

        ''' <summary>Makes an image the active one (telling Activate).</summary>
        Public Sub OnActivate(ByVal image As McImage)
            RaiseEvent Activate(image)
        End Sub

        ''' <summary>Asks before a file opens; returns True when a handler took it over (Image is what it opened).</summary>
        Public Function OnBeforeOpen(ByVal fileName As Object, ByRef image As McImage) As Boolean
            Dim cancel As Boolean = False
            RaiseEvent BeforeOpen(fileName, 0, image, cancel)
            Return cancel
        End Function

        ''' <summary>Asks before an image is saved; returns True when a handler took it over.</summary>
        Public Function OnBeforeSave(ByVal image As McImage, ByVal fileName As Object, ByVal saveAs As Boolean) As Boolean
            Dim cancel As Boolean = False
            RaiseEvent BeforeSave(image, fileName, saveAs, cancel)
            Return cancel
        End Function
        ''' <summary>Adds a new black image of the size, frames and image type.</summary>
        Public Overloads Function Add(ByVal name As String, ByVal width As Integer, ByVal height As Integer, ByVal frames As Integer, ByVal type As McImageType, Optional ByVal flags As mcImageCreateFlags = 0) As McImage
            Return Add(name, width, height, frames, If(type IsNot Nothing AndAlso type.NumberOfChannels = 3, mcImageQuickTypes.mcIQTColor, mcImageQuickTypes.mcIQTGray), flags)
        End Function
    End Class
End Namespace
