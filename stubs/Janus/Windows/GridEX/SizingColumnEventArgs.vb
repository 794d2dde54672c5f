' Stand-in for Janus.Windows.GridEX.SizingColumnEventArgs: a column and the width it is given.
Namespace Janus.Windows.GridEX
    Public Class SizingColumnEventArgs
        Inherits EventArgs

        Public Sub New(ByVal column As GridEXColumn, ByVal proposedWidth As Integer)
            Me.Column = column
            Me.ProposedWidth = proposedWidth
        End Sub

        Public ReadOnly Property Column As GridEXColumn
        Public ReadOnly Property ProposedWidth As Integer
    End Class
End Namespace
