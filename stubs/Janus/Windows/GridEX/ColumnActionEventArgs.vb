' Stand-in for Janus.Windows.GridEX.ColumnActionEventArgs: the column of a cell event.
Namespace Janus.Windows.GridEX
    Public Class ColumnActionEventArgs
        Inherits EventArgs

        Public Sub New(ByVal column As GridEXColumn)
            Me.Column = column
        End Sub

        Public ReadOnly Property Column As GridEXColumn
    End Class
End Namespace
