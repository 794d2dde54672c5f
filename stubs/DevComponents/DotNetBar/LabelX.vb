' Stand-in for DevComponents.DotNetBar.LabelX: a label with an image.
Namespace DevComponents.DotNetBar
    Public Class LabelX
        Inherits System.Windows.Forms.Label

        Public Property BackgroundStyle As New ElementStyle()
        Public Property WordWrap As Boolean
    End Class
End Namespace
