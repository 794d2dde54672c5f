' Stand-in for Janus.Windows.GridEX.GridEXCell: a cell's value, and the image drawn before its text.
Namespace Janus.Windows.GridEX
    Public Class GridEXCell
        Private ReadOnly _cell As System.Windows.Forms.DataGridViewCell

        Public Sub New(ByVal cell As System.Windows.Forms.DataGridViewCell)
            _cell = cell
        End Sub

        Public ReadOnly Property Value As Object
            Get
                Return _cell.Value
            End Get
        End Property

        Public Property Image As System.Drawing.Image
            Get
                Return TryCast(_cell.Tag, System.Drawing.Image)
            End Get
            Set(ByVal value As System.Drawing.Image)
                _cell.Tag = value
            End Set
        End Property
    End Class
End Namespace
