' Stand-in for the host's object manager: named entries for data (images, sets, file managers).
Namespace QuavoFen.IQL.Application
    Public Class McObjects
        Private ReadOnly _items As New List(Of IMcObject)

        Private Class Entry
            Implements IMcObject
            Public Property Name As String Implements IMcObject.Name
            Public Property Data As Object Implements IMcObject.Data
            Public Property Owner As McObjects

            Public Sub KillObjectAndChildren() Implements IMcObject.KillObjectAndChildren
                If Owner IsNot Nothing Then Owner.Kill(Me)
            End Sub
        End Class

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Function Add(ByVal data As Object, Optional ByVal name As String = "") As IMcObject
            Dim e As New Entry With {.Data = data, .Name = If(String.IsNullOrEmpty(name), data.GetType().Name, name), .Owner = Me}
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

        ''' <summary>
        ''' Adds data of a name attached to an owner's entry (the old form: type, name, class, data,
        ''' owner, flags). An operator attached to an image's entry is attached to the image.
        ''' </summary>
        Public Function Add(ByVal type As QuavoFen.IQL.ObjectManager.mcobjTypeEnum, ByVal name As String, Optional ByVal className As Object = Nothing, Optional ByVal data As Object = Nothing, Optional ByVal owner As Object = Nothing, Optional ByVal flags As Integer = 0) As IMcObject
            Attach(name, owner, data)
            Dim ownerEntry As IMcObject = TryCast(owner, IMcObject)
            Dim op As QuavoFen.IQL.Framework.McOperator = TryCast(data, QuavoFen.IQL.Framework.McOperator)
            If op IsNot Nothing AndAlso ownerEntry IsNot Nothing AndAlso TypeOf ownerEntry.Data Is QuavoFen.IQL.Engine.McImage Then op.Attach(CType(ownerEntry.Data, QuavoFen.IQL.Engine.McImage))
            Return Add(data, name)
        End Function

        ''' <summary>Removes an entry and what is attached to it.</summary>
        Friend Sub Kill(ByVal entry As IMcObject)
            _items.Remove(entry)
            For Each k In _attached.Keys.Where(Function(x) x.Item2 Is entry).ToList()
                _attached.Remove(k)
            Next
        End Sub
    End Class
End Namespace
