' Stand-in for the engine's named properties of an image.
Namespace QuavoFen.IQL.Engine
    Public Class McProperties
        Private ReadOnly _items As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Function Exists(ByVal name As String) As Boolean
            Return _items.ContainsKey(name)
        End Function

        Public Sub Remove(ByVal name As String)
            _items.Remove(name)
        End Sub

        Default Public Property Item(ByVal name As String) As Object
            Get
                Return _items(name)
            End Get
            Set(ByVal value As Object)
                _items(name) = value
            End Set
        End Property
    End Class
End Namespace
