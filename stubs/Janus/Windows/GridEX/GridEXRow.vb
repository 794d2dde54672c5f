' Stand-in for Janus.Windows.GridEX.GridEXRow: a row of the grid.
Namespace Janus.Windows.GridEX
    Public Class GridEXRow
        Public Sub New(ByVal row As System.Windows.Forms.DataGridViewRow)
            Cells = New GridEXCellCollection(row)
        End Sub

        Public ReadOnly Property Cells As GridEXCellCollection
    End Class
End Namespace
