' Stand-in for the host's per-dimension lists of a set (channels, sites, time points): their count.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetCount
        Public Property Count As Integer
        Public Property NumberOfPlanes As Integer
        Public Property NumberX As Integer
        Public Property NumberY As Integer = 1
    End Class
End Namespace
