' Stand-in for the host's McLensesClass: the creatable class of McLenses.
Namespace QuavoFen.IQL.Microscopy.Info
    Public Class McLensesClass
        Inherits McLenses
    End Class
End Namespace
