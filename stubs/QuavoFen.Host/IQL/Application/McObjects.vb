' Stand-in for the host's object manager: named entries for data (images, sets, file managers).
Namespace QuavoFen.IQL.Application
    Public Class McObjects
        Private ReadOnly _items As New List(Of IMcObject)

        Private Class Entry
            Implements IMcObject
            Public Property Name As String Implements IMcObject.Name
            Public Property Data As Object Implements IMcObject.Data
        End Class

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Function Add(ByVal data As Object, Optional ByVal name As String = "") As IMcObject
            Dim e As New Entry With {.Data = data, .Name = If(String.IsNullOrEmpty(name), data.GetType().Name, name)}
            _items.Add(e)
            Return e
        End Function

        Public Function Find(ByVal data As Object) As IMcObject
            Return _items.FirstOrDefault(Function(x) x.Data Is data)
        End Function

        Public Sub Remove(ByVal entry As IMcObject, ByVal force As Boolean)
            _items.Remove(entry)
        End Sub
    End Class
End Namespace
