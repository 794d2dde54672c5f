' Stand-in for NMath's matrix of doubles: made from the numeric columns of a data table (one row a row).
Imports System.Data

Namespace CenterSpace.NMath.Core
    Public Class DoubleMatrix
        Private ReadOnly _data As Double(,)

        Public Sub New(ByVal table As DataTable)
            ReDim _data(table.Rows.Count - 1, table.Columns.Count - 1)
            For r As Integer = 0 To table.Rows.Count - 1
                For c As Integer = 0 To table.Columns.Count - 1
                    Dim v As Object = table.Rows(r)(c)
                    _data(r, c) = If(IsDBNull(v), 0, Convert.ToDouble(v))
                Next
            Next
        End Sub

        Public ReadOnly Property Rows As Integer
            Get
                Return _data.GetLength(0)
            End Get
        End Property

        Public ReadOnly Property Cols As Integer
            Get
                Return _data.GetLength(1)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal col As Integer) As Double
            Get
                Return _data(row, col)
            End Get
        End Property

        Public Function Row(ByVal index As Integer) As Double()
            ' Copies the row into a new array, so writes to it leave the matrix unchanged; NMath's
            ' Row gives a DoubleVector view of the matrix's own data.
            Return Enumerable.Range(0, Cols).Select(Function(c) _data(index, c)).ToArray()
        End Function
    End Class
End Namespace
