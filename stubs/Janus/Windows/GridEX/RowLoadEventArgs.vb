' Stand-in for Janus.Windows.GridEX.RowLoadEventArgs: the row being formatted.
Namespace Janus.Windows.GridEX
    Public Class RowLoadEventArgs
        Inherits EventArgs

        Public Sub New(ByVal row As GridEXRow)
            Me.Row = row
        End Sub

        Public ReadOnly Property Row As GridEXRow
    End Class
End Namespace
