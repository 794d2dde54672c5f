' Stand-in for Nevron's size of two lengths.
Namespace Nevron.GraphicsCore
    Public Class NSizeL
        Public ReadOnly Property Width As NLength
        Public ReadOnly Property Height As NLength
        Public Sub New(ByVal width As NLength, ByVal height As NLength)
            Me.Width = width
            Me.Height = height
        End Sub
    End Class
End Namespace
