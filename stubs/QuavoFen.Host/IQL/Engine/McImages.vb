' Stand-in for the host engine's list of open images, with its file input and output.
Namespace QuavoFen.IQL.Engine
    Public Class McImages
        Implements IEnumerable

        Private ReadOnly _items As New List(Of McImage)

        Public ReadOnly Property File As New QuavoFen.IQL.IO.McStream()

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Friend Sub Add(ByVal image As McImage)
            If Not _items.Contains(image) Then _items.Add(image)
        End Sub

        Friend Sub Remove(ByVal image As McImage)
            _items.Remove(image)
        End Sub

        Public Function Contains(ByVal image As McImage) As Boolean
            Return _items.Contains(image)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class
End Namespace
