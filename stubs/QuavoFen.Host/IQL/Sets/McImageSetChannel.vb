' Stand-in for a channel of an image set (the image channel is one).
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetChannel
    End Class
End Namespace
