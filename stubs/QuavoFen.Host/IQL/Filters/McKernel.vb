' Stand-in for the engine's convolution kernel: its size, its hot spot and its coefficients (row by row).
Namespace QuavoFen.IQL.Filters
    Public Class McKernel
        Public Property SizeX As Integer = 3
        Public Property SizeY As Integer = 3
        Public Property OffsetX As Integer
        Public Property OffsetY As Integer

        Private _coefficients As Double() = {}

        Public Property Coefficients(Optional ByVal x As Object = Nothing, Optional ByVal y As Object = Nothing) As Object
            Get
                Return _coefficients
            End Get
            Set(ByVal value As Object)
                _coefficients = CType(value, IEnumerable).Cast(Of Object)().Select(Function(v) CDbl(v)).ToArray()
            End Set
        End Property
    End Class
End Namespace
