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

        ''' <summary>What the grid keeps of a column beyond the DataGridView column.</summary>
        Private Class Extras
            Public AllowSort As Boolean = True
            Public HeaderImage As System.Drawing.Image
            Public ButtonImage As System.Drawing.Image
            ''' <summary>
            ''' This stub only stores AggregateFunction, TotalFormatString, HeaderImage and
            ''' ButtonImage. Nothing here computes a total or draws a header or button image, as the
            ''' Janus grid does.
            ''' </summary>
            Public AggregateFunction As AggregateFunction
            Public TotalFormatString As String = ""
            Public Tag As Object
        End Class

        Private Shared ReadOnly _extras As New System.Runtime.CompilerServices.ConditionalWeakTable(Of System.Windows.Forms.DataGridViewColumn, Extras)

        Private ReadOnly Property X As Extras
            Get
                Return _extras.GetOrCreateValue(Column)
            End Get
        End Property

        Public Property Caption As String
            Get
                Return Column.HeaderText
            End Get
            Set(ByVal value As String)
                Column.HeaderText = value
            End Set
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return Column.Index
            End Get
        End Property

        ''' <summary>The column's place as shown (its display index).</summary>
        Public Property Position As Integer
            Get
                Return Column.DisplayIndex
            End Get
            Set(ByVal value As Integer)
                Column.DisplayIndex = value
            End Set
        End Property

        Public Property AllowSort As Boolean
            Get
                Return X.AllowSort
            End Get
            Set(ByVal value As Boolean)
                X.AllowSort = value
                Column.SortMode = If(value, System.Windows.Forms.DataGridViewColumnSortMode.Automatic, System.Windows.Forms.DataGridViewColumnSortMode.NotSortable)
            End Set
        End Property

        Public Property HeaderToolTip As String
            Get
                Return Column.ToolTipText
            End Get
            Set(ByVal value As String)
                Column.ToolTipText = value
            End Set
        End Property

        Public Property HeaderImage As System.Drawing.Image
            Get
                Return X.HeaderImage
            End Get
            Set(ByVal value As System.Drawing.Image)
                X.HeaderImage = value
            End Set
        End Property

        Public Property ButtonImage As System.Drawing.Image
            Get
                Return X.ButtonImage
            End Get
            Set(ByVal value As System.Drawing.Image)
                X.ButtonImage = value
            End Set
        End Property

        ''' <summary>The function of the column's total (the grid's totals row).</summary>
        Public Property AggregateFunction As AggregateFunction
            Get
                Return X.AggregateFunction
            End Get
            Set(ByVal value As AggregateFunction)
                X.AggregateFunction = value
            End Set
        End Property

        Public Property TotalFormatString As String
            Get
                Return X.TotalFormatString
            End Get
            Set(ByVal value As String)
                X.TotalFormatString = value
            End Set
        End Property

        Public Property Tag As Object
            Get
                Return X.Tag
            End Get
            Set(ByVal value As Object)
                X.Tag = value
            End Set
        End Property

        Public Property FormatString As String
            Get
                Return Column.DefaultCellStyle.Format
            End Get
            Set(ByVal value As String)
                Column.DefaultCellStyle.Format = value
            End Set
        End Property

        Public Property TextAlignment As TextAlignment
            Get
                Select Case Column.DefaultCellStyle.Alignment
                    Case System.Windows.Forms.DataGridViewContentAlignment.MiddleRight : Return TextAlignment.Far
                    Case System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter : Return TextAlignment.Center
                    Case Else : Return TextAlignment.Near
                End Select
            End Get
            Set(ByVal value As TextAlignment)
                Column.DefaultCellStyle.Alignment = If(value = TextAlignment.Far, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight,
                    If(value = TextAlignment.Center, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft))
            End Set
        End Property

        ''' <summary>How the cells show: the column's cells are of its type (text, check box, image).</summary>
        Public Property ColumnType As ColumnType
            Get
                ' The setter below ignores its value in this stub, so the type always follows the
                ' DataGridView column's class. In the Janus grid, setting ColumnType changes how
                ' the column's cells show.
                If TypeOf Column Is System.Windows.Forms.DataGridViewCheckBoxColumn Then Return ColumnType.CheckBox
                If TypeOf Column Is System.Windows.Forms.DataGridViewImageColumn Then Return ColumnType.Image
                Return ColumnType.Text
            End Get
            Set(ByVal value As ColumnType)
            End Set
        End Property

        ''' <summary>The type of the column's values.</summary>
        Public Property Type As System.Type
            Get
                Return If(Column.ValueType, GetType(String))
            End Get
            Set(ByVal value As System.Type)
                Column.ValueType = value
            End Set
        End Property
    End Class
End Namespace
