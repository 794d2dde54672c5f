' Stand-in for Nevron's solid fill.
Imports System.Drawing

Namespace Nevron.GraphicsCore
    Public Class NColorFillStyle
        Inherits NFillStyle
        Public Property Color As Color
        Public Sub New(ByVal color As Color)
            Me.Color = color
        End Sub
        Public Overrides ReadOnly Property MainColor As Color
            Get
                Return Color
            End Get
        End Property
    End Class
End Namespace
