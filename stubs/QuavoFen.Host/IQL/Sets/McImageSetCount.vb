' Stand-in for the host's per-dimension lists of a set (channels, sites, time points): their
' count, and each entry's name and date (for time points, the time since the first one).
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetCount
        Public Property Count As Integer
        Public Property NumberOfPlanes As Integer
        Public Property NumberX As Integer
        Public Property NumberY As Integer = 1
        Public ReadOnly Property Names As New List(Of String)
        Public ReadOnly Property Dates As New List(Of Date)
        Public Property Name As String = ""
        Public Property [Date] As Date

        ''' <summary>An entry by index, with its name and date.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As McImageSetCount
            Get
                Dim ok As Boolean = index >= 0 AndAlso index < Names.Count
                Return New McImageSetCount With {.Count = 1, .Name = If(ok, Names(index), CStr(index + 1)), .Date = If(ok, Dates(index), Date.FromOADate(0))}
            End Get
        End Property
    End Class
End Namespace
