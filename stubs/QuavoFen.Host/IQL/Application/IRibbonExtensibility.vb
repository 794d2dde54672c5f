' Stand-in for the host's ribbon interface: an add-in returns its ribbon markup (see the README).
Namespace QuavoFen.IQL.Application
    Public Interface IRibbonExtensibility
        Function GetCustomUI(ByVal RibbonID As String) As String
    End Interface
End Namespace
