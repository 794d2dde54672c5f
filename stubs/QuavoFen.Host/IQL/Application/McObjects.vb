' Stand-in for the host's object manager: data objects attached to host objects by name.
Namespace QuavoFen.IQL.Application
    Public Class McObjects
        Private ReadOnly _items As New Dictionary(Of Tuple(Of String, Object), Object)

        ''' <summary>The data of this name attached to the object; Nothing when none is.</summary>
        Default Public ReadOnly Property Item(ByVal name As String, ByVal owner As Object) As Object
            Get
                Dim v As Object = Nothing
                _items.TryGetValue(Tuple.Create(name, owner), v)
                Return v
            End Get
        End Property

        Public Sub Attach(ByVal name As String, ByVal owner As Object, ByVal data As Object)
            _items(Tuple.Create(name, owner)) = data
        End Sub
    End Class
End Namespace
