' Stand-in for the host's ribbon bar of image adjustments (the context bar of an image view).
Namespace QuavoFen.Ribbon.Adjust
    Public Class McRibbonBarImage
        Inherits QuavoFen.Controls.Common.Vb.McRibbonBar

        Public Sub New()
            Text = "Image"
            Name = "McRibbonBarImage"
        End Sub
    End Class
End Namespace
