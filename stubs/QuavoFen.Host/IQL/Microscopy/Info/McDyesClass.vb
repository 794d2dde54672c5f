' Stand-in for the host's McDyesClass: the creatable class of McDyes.
Namespace QuavoFen.IQL.Microscopy.Info
    Public Class McDyesClass
        Inherits McDyes
    End Class
End Namespace
