' Stand-in for the host's panel list: the docked panels (gadgets) of the main window, by name.
' The main window shows a panel when it is added or shown (PanelShown).
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application
    Public Class McPanels
        Private ReadOnly _items As New Dictionary(Of String, Control)(StringComparer.OrdinalIgnoreCase)

        Public Event PanelShown(ByVal name As String, ByVal panel As Control)

        ''' <summary>The panel of this name, or Nothing when it is not open.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Control
            Get
                Return Control(name)
            End Get
        End Property

        Public Function Control(ByVal name As String) As Control
            Dim c As Control = Nothing
            Return If(_items.TryGetValue(name, c), c, Nothing)
        End Function

        Public ReadOnly Property Keys As String()
            Get
                Return _items.Keys.ToArray()
            End Get
        End Property

        Public Sub Add(ByVal name As String, ByVal panel As Control)
            _items(name) = panel
            RaiseEvent PanelShown(name, panel)
        End Sub

        Public Sub Show(ByVal name As String)
            Dim c As Control = Control(name)
            If c IsNot Nothing Then RaiseEvent PanelShown(name, c)
        End Sub

        Public Sub Remove(ByVal name As String)
            Dim c As Control = Control(name)
            If c Is Nothing Then Return
            _items.Remove(name)
            If c.Parent IsNot Nothing Then c.Parent.Controls.Remove(c)
            c.Dispose()
        End Sub
    End Class
End Namespace
