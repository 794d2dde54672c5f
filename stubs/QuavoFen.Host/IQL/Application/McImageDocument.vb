' Stand-in for the host's image document: an image as the document of a window.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Application
    Public Class McImageDocument
        Implements IMcDocument

        Public Sub New(ByVal image As McImage)
            Me.Image = image
        End Sub

        ''' <summary>The document of a view that shows an image (Nothing for other views).</summary>
        Public Shared Function [Of](ByVal view As IMcDocumentView) As IMcDocument
            Dim v As QuavoFen.IQL.Display.Viewer.McView = TryCast(view?.Control, QuavoFen.IQL.Display.Viewer.McView)
            Return If(v IsNot Nothing AndAlso v.ImageToDisplay IsNot Nothing, New McImageDocument(v.ImageToDisplay), Nothing)
        End Function

        Public ReadOnly Property Image As McImage

        Public Event PropertyChanged(ByVal sender As Object, ByVal e As DocumentPropertyChangedEventArgs) Implements IMcDocument.PropertyChanged

        Public ReadOnly Property Data As Object Implements IMcDocument.Data
            Get
                Return Image
            End Get
        End Property

        Public ReadOnly Property DataType As mcDocumentType Implements IMcDocument.DataType
            Get
                Return mcDocumentType.Image
            End Get
        End Property

        Public Function GetData(ByVal type As Type, ByVal parms As Dictionary(Of String, Object)) As Object Implements IMcDocument.GetData
            Return If(type Is Nothing OrElse type.IsInstanceOfType(Image), Image, Nothing)
        End Function

        Public ReadOnly Property Description As String Implements IMcDocument.Description
            Get
                Return DisplayName
            End Get
        End Property

        Public ReadOnly Property DisplayName As String Implements IMcDocument.DisplayName
            Get
                Return Image.DisplayName
            End Get
        End Property

        Public ReadOnly Property FileName As String Implements IMcDocument.FileName
            Get
                Return Image.FileName
            End Get
        End Property

        Public Property Modified As Boolean Implements IMcDocument.Modified
            Get
                Return Image.Modified
            End Get
            Set(ByVal value As Boolean)
                Image.Modified = value
            End Set
        End Property

        Public ReadOnly Property Name As String Implements IMcDocument.Name
            Get
                Return Image.Name
            End Get
        End Property

        Public ReadOnly Property UndoStack As McUndoStack Implements IMcDocument.UndoStack
        Public ReadOnly Property DataProvider As IMcDataProvider Implements IMcDocument.DataProvider

        Public ReadOnly Property Flags As mcDocumentFlags Implements IMcDocument.Flags
            Get
                Return mcDocumentFlags.Saveable Or mcDocumentFlags.Fileable Or If(Image.Modified, mcDocumentFlags.Dirty, mcDocumentFlags.mcdfNone)
            End Get
        End Property

        Public Sub OnBeforeClose(ByRef Cancel As Boolean) Implements IMcDocument.OnBeforeClose
        End Sub

        Public Sub OnClose() Implements IMcDocument.OnClose
        End Sub

        ''' <summary>Reads the image's file again.</summary>
        Public Sub Reload() Implements IMcDocument.Reload
            If String.IsNullOrEmpty(Image.FileName) Then Return
            Dim fresh As McImage = McImage.Open(Image.FileName)
            Image.Bitmaps.Clear()
            Image.Bitmaps.AddRange(fresh.Bitmaps)
            Image.Modified = False
        End Sub

        Public Sub Save() Implements IMcDocument.Save
            SaveAs(Image.FileName)
        End Sub

        Public Sub SaveAs(Optional ByVal filename As String = "") Implements IMcDocument.SaveAs
            ' As the engine's save: with no name, the images' BeforeSave handler (part 006's controller) asks for one and saves under it.
            Image.SaveAs(filename)
            If String.IsNullOrEmpty(filename) Then Return
            Image.FileName = filename
            Image.Modified = False
        End Sub
    End Class
End Namespace
