' Stand-in for the host's McImages: the open images; it announces changes of their properties.
Namespace QuavoFen.IQL.Engine
    Public Class McImages
        Inherits System.Collections.ObjectModel.Collection(Of McImage)
        Implements IMcImages

        ''' <summary>The property code of a change of an image's spatial calibration.</summary>
        Public Const PropertySpatialCalibration As Integer = 9000

        Public Event PropertyChanged(ByVal Image As McImage, ByVal iProperty As Integer)
        Public Event [New](ByVal Image As McImage, ByVal CreationFlags As Integer)
        Public Event Close(ByVal Image As McImage)

        ''' <summary>The shared file stream: its format and attributes apply to the next Open.</summary>
        Public ReadOnly Property File As New IO.McStream()

        Public Sub OnPropertyChanged(ByVal image As McImage, ByVal iProperty As Integer)
            RaiseEvent PropertyChanged(image, iProperty)
        End Sub

        ''' <summary>Forgets the handlers of PropertyChanged and BeforeSave when the program that joined them shuts down (the engine is one per process; the next program's add-ins join their own).</summary>
        Friend Sub ForgetProgramHandlers()
            PropertyChangedEvent = Nothing
            BeforeSaveEvent = Nothing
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
        Public Event BeforeOpen(ByVal FileName As Object, ByVal CreationFlags As Integer, ByRef Image As McImage, ByRef bCancel As Boolean)
        Public Event BeforeSave(ByVal Image As McImage, ByVal FileName As Object, ByVal bSaveAs As Boolean, ByRef bCancel As Boolean)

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
        ''' <summary>An image window became active or inactive.</summary>
        Public Event Activate(ByVal Image As McImage)
        Public Event Deactivate(ByVal Image As McImage)
        ''' <summary>An image was read from or is written to a file stream (its format and tags).</summary>
        Public Event Open(ByVal Image As McImage, ByVal Stream As Object, ByVal CreationFlags As Integer)
        Public Event Save(ByVal Image As McImage, ByVal Stream As Object)
        ''' <summary>An image's pixels or features changed (Frame: the frame changed, Nothing: all).</summary>
        Public Event ImageChanged(ByVal Image As McImage, ByVal Frame As IMcFrame)

        Public Sub OnActivate(ByVal image As McImage, ByVal active As Boolean)
            If active Then RaiseEvent Activate(image) Else RaiseEvent Deactivate(image)
        End Sub

        Public Sub OnOpen(ByVal image As McImage, ByVal stream As Object, ByVal creationFlags As Integer)
            RaiseEvent Open(image, stream, creationFlags)
        End Sub

        Public Sub OnSave(ByVal image As McImage, ByVal stream As Object)
            RaiseEvent Save(image, stream)
        End Sub

        Public Sub OnImageChanged(ByVal image As McImage, ByVal frame As IMcFrame)
            RaiseEvent ImageChanged(image, frame)
        End Sub

        ''' <summary>The image of a name (or file name, or display name), or at a position from 0; Nothing when none is.</summary>
        Private Function ItemByKey(ByVal key As Object) As McImage Implements IMcImages.Item
            If TypeOf key Is String Then Return Me.FirstOrDefault(Function(i) i.Name = CStr(key) OrElse i.FileName = CStr(key) OrElse i.DisplayName = CStr(key))
            Dim n As Integer = CInt(key)
            Return If(n >= 0 AndAlso n < Count, Me(n), Nothing)
        End Function

    End Class
End Namespace
