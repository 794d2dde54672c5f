' Stand-in for the host's McImageSetImageChannel: a channel of an image set and its dye.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetImageChannel
        Public Property Name As String = ""
        Public Property Dye As QuavoFen.IQL.Microscopy.Info.McDye
    End Class
End Namespace
