' Stand-in for the host's selected data (what the data explorer reads from the active document).
Namespace QuavoFen.IQL.Application
    Public Class McSelectedData
    End Class
End Namespace
