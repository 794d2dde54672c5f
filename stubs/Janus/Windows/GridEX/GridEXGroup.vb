' Stand-in for Janus.Windows.GridEX.GridEXGroup: a grouping of the grid's records by a column's value.
Namespace Janus.Windows.GridEX
    Public Class GridEXGroup
        Public Sub New(ByVal column As GridEXColumn, Optional ByVal sortOrder As SortOrder = SortOrder.Ascending)
            Me.Column = column
            Me.SortOrder = sortOrder
        End Sub

        Public ReadOnly Property Column As GridEXColumn
        Public Property SortOrder As SortOrder

        ''' <summary>The text before the group value in a group row.</summary>
        Public Property GroupPrefix As String = ""
    End Class
End Namespace
