' Stand-in for Janus.Windows.GridEX.GridEXSelectedItem: a selected row.
Namespace Janus.Windows.GridEX
    Public Class GridEXSelectedItem
        Private ReadOnly _row As System.Windows.Forms.DataGridViewRow

        Public Sub New(ByVal row As System.Windows.Forms.DataGridViewRow)
            _row = row
        End Sub

        ''' <summary>
        ''' Always a record row in this stub, since only DataGridView rows are held; Janus can also
        ''' select group rows.
        ''' </summary>
        Public Function GetRow() As GridEXRow
            Return New GridEXRow(_row)
        End Function

        Public ReadOnly Property Position As Integer
            Get
                Return _row.Index
            End Get
        End Property
    End Class
End Namespace
