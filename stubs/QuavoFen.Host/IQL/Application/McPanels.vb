' Stand-in for the host's side panels: controls by key, shown in the main window's side dock.
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application
    Public Class McPanels
        Private ReadOnly _items As New Dictionary(Of String, Control)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>Raised before a panel is added; setting cancel keeps it out.</summary>
        Public Event BeforeAddControl(ByVal control As Control, ByVal key As String, ByRef cancel As Boolean)

        Public ReadOnly Property Keys As String()
            Get
                Return _items.Keys.ToArray()
            End Get
        End Property

        ''' <summary>The panel of the key; Nothing when it is not open.</summary>
        Public ReadOnly Property Control(ByVal key As String) As Control
            Get
                Dim c As Control = Nothing
                _items.TryGetValue(key, c)
                Return c
            End Get
        End Property

        ''' <summary>Opens a panel under a key, unless a BeforeAddControl handler cancels; True when it was added.</summary>
        Public Function Add(ByVal key As String, ByVal control As Control) As Boolean
            Dim cancel As Boolean = False
            RaiseEvent BeforeAddControl(control, key, cancel)
            If cancel Then Return False
            _items(key) = control
            Return True
        End Function

        Public Sub Remove(ByVal key As String)
            _items.Remove(key)
        End Sub
    End Class
End Namespace
