' Stand-in for the host's image-set control: the ribbon bar of an image-set view's context bar.
Namespace QuavoFen.Ribbon.Adjust
    Public Class McImageSetControl
        Public ReadOnly Property RibbonBar As New QuavoFen.Controls.Common.Vb.McRibbonBar() With {.Text = "Image Set", .Name = "McImageSetControl"}
    End Class
End Namespace
