' Stand-in for Janus.Windows.GridEX.InitCustomEditEventArgs: the editing of a custom-edit cell begins; the handler
' gives the control that edits it.
Namespace Janus.Windows.GridEX
    Public Class InitCustomEditEventArgs
        Inherits EventArgs

        Public Sub New(ByVal column As GridEXColumn, ByVal value As Object)
            Me.Column = column
            Me.Value = value
        End Sub

        Public ReadOnly Property Column As GridEXColumn
        Public Property Value As Object
        Public Property EditControl As System.Windows.Forms.Control
    End Class
End Namespace
