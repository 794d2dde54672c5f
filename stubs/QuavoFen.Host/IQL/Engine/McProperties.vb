' Stand-in for the engine's named properties of an image (name and optional section).
Namespace QuavoFen.IQL.Engine

    Public Class McProperties
        Private ReadOnly _values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Private Shared Function Key(ByVal name As String, ByVal section As String) As String
            Return If(String.IsNullOrEmpty(section), name, section & "/" & name)
        End Function

        Public Function Exists(ByVal name As String, Optional ByVal section As String = "") As Boolean
            Return _values.ContainsKey(Key(name, section))
        End Function

        Default Public Property Item(ByVal name As String, Optional ByVal section As String = "") As Object
            Get
                Dim v As Object = Nothing
                _values.TryGetValue(Key(name, section), v)
                Return v
            End Get
            Set(ByVal value As Object)
                _values(Key(name, section)) = value
            End Set
        End Property

        Public Sub Add(ByVal name As String, ByVal value As Object, Optional ByVal section As String = "")
            _values(Key(name, section)) = value
        End Sub

        Public Sub Remove(ByVal name As String, Optional ByVal section As String = "")
            _values.Remove(Key(name, section))
        End Sub
        ''' <summary>The sections the property names enumerated are taken from ("*" for all).</summary>
        Public Property NamespaceFilter As String = "*"

        ''' <summary>The names of the properties.</summary>
        Public Function GetEnumerator() As IEnumerator
            Return _values.Keys.GetEnumerator()
        End Function
    End Class

End Namespace
