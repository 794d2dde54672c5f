' Stand-in for Nevron's fill style: the colour a shape is filled with.
Imports System.Drawing

Namespace Nevron.GraphicsCore
    Public MustInherit Class NFillStyle
        ''' <summary>The main colour of the fill.</summary>
        Public MustOverride ReadOnly Property MainColor As Color
    End Class
End Namespace
