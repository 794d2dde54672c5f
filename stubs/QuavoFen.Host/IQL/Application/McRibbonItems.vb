' Stand-in for the host's ribbon tabs by name.
Namespace QuavoFen.IQL.Application
    Public Class McRibbonItems
        Private ReadOnly _items As New Dictionary(Of String, McRibbonItem)(StringComparer.OrdinalIgnoreCase)

        Public Function Contains(ByVal name As String) As Boolean
            Return _items.ContainsKey(name)
        End Function

        ''' <summary>The tab of the name, added when it is not there yet.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As McRibbonItem
            Get
                If Not _items.ContainsKey(name) Then _items(name) = New McRibbonItem With {.Name = name}
                Return _items(name)
            End Get
        End Property
    End Class
End Namespace
