' Stand-in for one frame of a capture manager stream.
Namespace QuavoFen.IQL.Capture
    Public Class McCaptFrame
        Friend Sub New(ByVal index As Integer, ByVal image As QuavoFen.IQL.Engine.McImage)
            Me.Index = index
            Me.Image = image
            TimeStamp = DateTime.Now
        End Sub

        Public ReadOnly Property Index As Integer
        Public ReadOnly Property Image As QuavoFen.IQL.Engine.McImage
        Public ReadOnly Property TimeStamp As DateTime
    End Class
End Namespace
