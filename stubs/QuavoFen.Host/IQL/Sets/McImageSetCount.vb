' Stand-in for the host's per-dimension lists of a set (channels, sites, time points): their
' count and the name of each entry.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetCount
        Public Property Count As Integer
        Public Property NumberOfPlanes As Integer
        Public Property NumberX As Integer
        Public Property NumberY As Integer = 1
        Public ReadOnly Property Names As New List(Of String)
        Public Property Name As String = ""

        ''' <summary>An entry by index, with its name.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As McImageSetCount
            Get
                Return New McImageSetCount With {.Count = 1, .Name = If(index >= 0 AndAlso index < Names.Count, Names(index), CStr(index + 1))}
            End Get
        End Property
    End Class
End Namespace
