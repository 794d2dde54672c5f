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

        Private ReadOnly _attached As New Dictionary(Of Tuple(Of String, Object), Object)

        ''' <summary>The data of this name attached to an object's entry; Nothing when none is.</summary>
        Default Public ReadOnly Property Item(ByVal name As String, ByVal owner As Object) As Object
            Get
                Dim v As Object = Nothing
                If owner IsNot Nothing Then _attached.TryGetValue(Tuple.Create(name, owner), v)
                Return v
            End Get
        End Property

        ''' <summary>Attaches data of a name to an object's entry.</summary>
        Public Sub Attach(ByVal name As String, ByVal owner As Object, ByVal data As Object)
            _attached(Tuple.Create(name, owner)) = data
        End Sub
        ''' <summary>An object by name and owner (the third argument, a class filter, is the engine's).</summary>
        Default Public ReadOnly Property Item(ByVal name As String, ByVal owner As Object, ByVal filter As String) As Object
            Get
                Return Item(name, owner)
            End Get
        End Property
    End Class
End Namespace
