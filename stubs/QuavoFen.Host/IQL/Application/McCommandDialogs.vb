' Stand-in for the host's command dialogs: dialogs by name, each showing a registered page control.
Namespace QuavoFen.IQL.Application
    Public Class McCommandDialogs
        Private ReadOnly _app As McApplication
        Private ReadOnly _items As New Dictionary(Of String, McCommandModalDialog)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal app As McApplication)
            _app = app
        End Sub

        Public Sub Register(ByVal name As String, ByVal pageType As Type, ByVal title As String)
            _items(name) = New McCommandModalDialog(_app, pageType, title)
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String, Optional ByVal index As Integer = 0) As McCommandModalDialog
            Get
                Dim d As McCommandModalDialog = Nothing
                If Not _items.TryGetValue(name, d) Then Throw New KeyNotFoundException("No dialog " & name)
                Return d
            End Get
        End Property

        Public Function Exists(ByVal name As String) As Boolean
            Return _items.ContainsKey(name)
        End Function
        ''' <summary>Registers a modeless dialog (a tool window) showing a page of the type.</summary>
        Public Sub RegisterModeless(ByVal name As String, ByVal pageType As Type, ByVal title As String)
            _items(name) = New McCommandDialog(_app, pageType, title)
        End Sub
    End Class
End Namespace
