' Stand-in for Nevron.GraphicsCore.NMarginsL: margins in pixels (left, top, right, bottom).
Namespace Nevron.GraphicsCore
    Public Class NMarginsL
        Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
            Me.Left = left
            Me.Top = top
            Me.Right = right
            Me.Bottom = bottom
        End Sub

        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Right As Integer
        Public Property Bottom As Integer
    End Class
End Namespace
