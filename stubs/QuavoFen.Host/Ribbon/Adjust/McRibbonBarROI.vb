' Stand-in for the host's ribbon bar of the region-of-interest tools (the context bar when an ROI tool is active).
Namespace QuavoFen.Ribbon.Adjust
    Public Class McRibbonBarROI
        Inherits QuavoFen.Controls.Common.Vb.McRibbonBar

        Public Sub New()
            Text = "ROI"
            Name = "McRibbonBarROI"
        End Sub
    End Class
End Namespace
