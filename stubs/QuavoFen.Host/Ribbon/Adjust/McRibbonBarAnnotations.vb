' Stand-in for the host's ribbon bar of the annotation tools (the context bar when an annotation tool is active).
Namespace QuavoFen.Ribbon.Adjust
    Public Class McRibbonBarAnnotations
        Inherits QuavoFen.Controls.Common.Vb.McRibbonBar

        Public Sub New()
            Text = "Annotations"
            Name = "McRibbonBarAnnotations"
        End Sub
    End Class
End Namespace
