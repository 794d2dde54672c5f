' Stand-in for the host's microscopy automation library (plain simulated hardware, no devices).
Imports System.Collections.Generic
Imports System.Linq
Namespace QuavoFen.IQL.Microscopy.Automation
    ''' <summary>Controllers, by position.</summary>
    Public Class McAutoControllers
        Inherits List(Of McAutoController)
    End Class
End Namespace
