' Stand-in for Nevron.GraphicsCore.NFontStyle: the font of a text.
Namespace Nevron.GraphicsCore
    Public Class NFontStyle
        Public Property Name As String = "Arial"
        Public Property EmSize As New NLength(8)
    End Class
End Namespace
