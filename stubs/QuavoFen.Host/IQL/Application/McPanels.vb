' Stand-in for the host's panels (gadgets) list: the panel controls by key.
Namespace QuavoFen.IQL.Application
    Public Class McPanels
        Public Event ControlRemoved(ByVal control As System.Windows.Forms.Control, ByVal key As String)

        Private ReadOnly _items As New Dictionary(Of String, System.Windows.Forms.Control)

        Public Sub Add(ByVal key As String, ByVal control As System.Windows.Forms.Control)
            _items(key) = control
        End Sub

        Public Sub Remove(ByVal key As String)
            Dim c As System.Windows.Forms.Control = Nothing
            If _items.TryGetValue(key, c) AndAlso _items.Remove(key) Then RaiseEvent ControlRemoved(c, key)
        End Sub
    End Class
End Namespace
