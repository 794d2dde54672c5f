' Stand-in for Janus.Windows.GridEX.EditingCellEventArgs: a cell about to be edited; Cancel keeps it read-only.
Namespace Janus.Windows.GridEX
    Public Class EditingCellEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Public Sub New(ByVal column As GridEXColumn, ByVal value As Object)
            Me.Column = column
            Me.Value = value
        End Sub

        Public ReadOnly Property Column As GridEXColumn
        Public Property Value As Object
    End Class
End Namespace
