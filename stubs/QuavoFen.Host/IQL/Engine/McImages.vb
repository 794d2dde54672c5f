' Stand-in for the engine's open images.
Namespace QuavoFen.IQL.Engine
    Public Class McImages
        Implements IEnumerable(Of McImage)

        Private ReadOnly _items As New List(Of McImage)

        Public Event [New](ByVal Image As McImage, ByVal CreationFlags As Integer)
        Public Event Open(ByVal Image As McImage, ByVal Stream As Object, ByVal CreationFlags As Integer)
        Public Event Close(ByVal Image As McImage)

        ''' <summary>A new black image of the given size and frame count.</summary>
        Public Function Add(ByVal name As String, ByVal width As Integer, ByVal height As Integer, Optional ByVal frames As Integer = 1, Optional ByVal type As Object = Nothing, Optional ByVal flags As McImageCreateFlags = McImageCreateFlags.mciTypeDefault) As McImage
            Dim px As New List(Of Integer())
            For i As Integer = 1 To frames
                px.Add(Enumerable.Repeat(CInt(&HFF000000), width * height).ToArray())
            Next
            Dim img As New McImage(name, width, height, px)
            _items.Add(img)
            RaiseEvent [New](img, flags)
            Return img
        End Function

        ''' <summary>Adds an image made elsewhere (an operation's result); it is a document of the application.</summary>
        Public Function Add(ByVal image As McImage) As McImage
            _items.Add(image)
            QuavoFen.IQL.Application.McApplication.ThisApplication.Documents(image) = image
            RaiseEvent [New](image, 0)
            Return image
        End Function

        ''' <summary>Opens an image file; it is a document of the application.</summary>
        Public Function OpenFile(ByVal fileName As String) As McImage
            Dim img As McImage = McImage.FromFile(fileName)
            img.FileName = fileName
            _items.Add(img)
            QuavoFen.IQL.Application.McApplication.ThisApplication.Documents(img) = img
            RaiseEvent Open(img, Nothing, 0)
            Return img
        End Function

        Public Sub Remove(ByVal image As McImage)
            If _items.Remove(image) Then RaiseEvent Close(image)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As McImage
            Get
                Return _items(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of McImage) Implements IEnumerable(Of McImage).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class
End Namespace
