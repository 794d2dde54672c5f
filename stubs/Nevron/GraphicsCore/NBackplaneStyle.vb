' Stand-in for Nevron.GraphicsCore.NBackplaneStyle: the plate behind a text.
Namespace Nevron.GraphicsCore
    Public Class NBackplaneStyle
        Public Property Visible As Boolean = True
        Public Property FillStyle As NFillStyle
    End Class
End Namespace
