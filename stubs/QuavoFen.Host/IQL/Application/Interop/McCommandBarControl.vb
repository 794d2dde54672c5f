' Stand-in for an item of a host menu (a command bar control): its caption, state and the command
' line it runs; a popup item holds items of its own.
Namespace QuavoFen.IQL.Application.Interop
    Public Class McCommandBarControl
        Public Property Caption As String
        Public Property Enabled As Boolean = True
        Public Property OnAction As String
        Public Property Parent As McCommandBarControls

        Public Sub Create()
        End Sub

        ''' <summary>Removes the item from its menu.</summary>
        Public Sub Delete()
            If Parent IsNot Nothing Then Parent.Remove(Me)
        End Sub
    End Class
End Namespace
