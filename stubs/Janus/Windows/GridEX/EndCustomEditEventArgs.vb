' Stand-in for Janus.Windows.GridEX.EndCustomEditEventArgs: the editing of a custom-edit cell ends.
Namespace Janus.Windows.GridEX
    Public Class EndCustomEditEventArgs
        Inherits EventArgs

        Public Sub New(ByVal column As GridEXColumn, ByVal editControl As System.Windows.Forms.Control)
            Me.Column = column
            Me.EditControl = editControl
        End Sub

        Public ReadOnly Property Column As GridEXColumn
        Public ReadOnly Property EditControl As System.Windows.Forms.Control
        Public Property Value As Object
    End Class
End Namespace
