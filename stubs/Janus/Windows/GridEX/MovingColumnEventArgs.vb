' Stand-in for Janus.Windows.GridEX.MovingColumnEventArgs: a column about to move; Cancel keeps it in place.
Namespace Janus.Windows.GridEX
    Public Class MovingColumnEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Public Sub New(ByVal column As GridEXColumn)
            Me.Column = column
        End Sub

        Public ReadOnly Property Column As GridEXColumn
        ''' <summary>The display position the column is dragged to.</summary>
        Public Property ProposedPosition As Integer
    End Class
End Namespace
