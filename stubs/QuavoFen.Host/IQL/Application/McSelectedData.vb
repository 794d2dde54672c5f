' Stand-in for the host's selected data: the image set of the active window.
Namespace QuavoFen.IQL.Application
    Public Class McSelectedData
        Public Property ImageSet As QuavoFen.IQL.Sets.McImageSet
    End Class
End Namespace
