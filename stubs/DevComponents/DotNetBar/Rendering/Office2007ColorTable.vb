' Stand-in for DevComponents.DotNetBar.Rendering: the colour table of the ribbon renderer.
Namespace DevComponents.DotNetBar.Rendering
    Public Class Office2007ColorTable
    End Class
End Namespace
