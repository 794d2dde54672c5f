' Stand-in for the host's image properties: named values (in a namespace) stored with an image.
Namespace QuavoFen.IQL.Engine
    Public Class McImageProperties
        Private ReadOnly _values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Private Shared Function Key(ByVal name As String, ByVal ns As String) As String
            Return ns & ":" & name
        End Function

        Public Function Exists(ByVal name As String, Optional ByVal ns As String = "") As Boolean
            Return _values.ContainsKey(Key(name, ns))
        End Function

        Default Public Property Item(ByVal name As String, Optional ByVal ns As String = "") As Object
            Get
                Dim v As Object = Nothing
                _values.TryGetValue(Key(name, ns), v)
                Return v
            End Get
            Set(ByVal value As Object)
                _values(Key(name, ns)) = value
            End Set
        End Property

        Public Sub Remove(ByVal name As String, Optional ByVal ns As String = "")
            _values.Remove(Key(name, ns))
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _values.Count
            End Get
        End Property
    End Class
End Namespace
