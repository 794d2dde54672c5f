' Stand-in for the host engine's image properties: named values in groups.
Namespace QuavoFen.IQL.Engine
    Public Class McImageProperties
        Private ReadOnly _values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Private Shared Function Key(ByVal name As String, ByVal group As String) As String
            Return If(group, "") & "/" & name
        End Function

        Public Function Exists(ByVal name As String, Optional ByVal group As String = "") As Boolean
            Return _values.ContainsKey(Key(name, group))
        End Function

        Public Sub Add(ByVal name As String, ByVal value As Object, Optional ByVal group As String = "")
            _values(Key(name, group)) = value
        End Sub

        ''' <summary>The value of a property; Nothing when the image has none of that name.</summary>
        Default Public Property Item(ByVal name As String, Optional ByVal group As String = "") As Object
            Get
                Dim v As Object = Nothing
                _values.TryGetValue(Key(name, group), v)
                Return v
            End Get
            Set(ByVal value As Object)
                _values(Key(name, group)) = value
            End Set
        End Property
    End Class
End Namespace
