' Stand-in for the engine's region access: a rectangle of one frame's pixels.
Imports System.Drawing

Namespace QuavoFen.IQL.Engine
    Public Class McRegionAccess
        Public ReadOnly Property Frame As McFrame
        Public ReadOnly Property Bounds As Rectangle

        Friend Sub New(ByVal frame As McFrame, ByVal bounds As Rectangle)
            Me.Frame = frame
            Me.Bounds = bounds
        End Sub

        Public Function Gray(ByVal x As Integer, ByVal y As Integer) As Single
            Return Frame.Gray(Bounds.Left + x, Bounds.Top + y)
        End Function

        ''' <summary>A new one-frame image holding a copy of the region.</summary>
        Public Function CreateImage() As McImage
            Dim px(Bounds.Width * Bounds.Height - 1) As Integer
            For y As Integer = 0 To Bounds.Height - 1
                Array.Copy(Frame.Pixels, (Bounds.Top + y) * Frame.ParentImage.Width + Bounds.Left, px, y * Bounds.Width, Bounds.Width)
            Next
            Return New McImage(Frame.ParentImage.Name & " region", Bounds.Width, Bounds.Height, New List(Of Integer()) From {px})
        End Function
    End Class
End Namespace
