' Stand-in for Janus.Windows.GridEX.GridEXColumn: a column of the grid (a DataGridView column).
Namespace Janus.Windows.GridEX
    Public Class GridEXColumn
        Public Sub New(ByVal column As System.Windows.Forms.DataGridViewColumn)
            Me.Column = column
        End Sub

        Public ReadOnly Property Column As System.Windows.Forms.DataGridViewColumn

        Public ReadOnly Property Key As String
            Get
                Return Column.Name
            End Get
        End Property

        Public Property Width As Integer
            Get
                Return Column.Width
            End Get
            Set(ByVal value As Integer)
                Column.Width = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return Column.Visible
            End Get
            Set(ByVal value As Boolean)
                Column.Visible = value
            End Set
        End Property

        Public Property EditType As EditType
            Get
                Return If(Column.ReadOnly, EditType.NoEdit, If(TypeOf Column Is System.Windows.Forms.DataGridViewCheckBoxColumn, EditType.CheckBox, EditType.TextBox))
            End Get
            Set(ByVal value As EditType)
                Column.ReadOnly = (value = EditType.NoEdit)
            End Set
        End Property
    End Class
End Namespace
