' Stand-in for the host's microscopy automation library (plain simulated hardware, no devices).
Imports System.Collections.Generic
Imports System.Linq
Namespace QuavoFen.IQL.Microscopy.Automation
    ''' <summary>The components of a controller, by position.</summary>
    Public Class McAutoComponents
        Inherits List(Of McAutoComponent)
    End Class
End Namespace
