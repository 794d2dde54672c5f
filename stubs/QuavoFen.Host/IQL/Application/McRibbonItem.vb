' Stand-in for a tab of the host's ribbon.
Namespace QuavoFen.IQL.Application
    Public Class McRibbonItem
        Public Property Name As String
        Public Property Visible As Boolean
    End Class
End Namespace
