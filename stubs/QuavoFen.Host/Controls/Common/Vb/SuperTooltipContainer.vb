' Stand-in for QuavoFen.Controls.Common.Vb.SuperTooltipContainer: rich tooltips (title, image,
' text) for controls and items, kept in a DotNetBar SuperTooltip.
Namespace QuavoFen.Controls.Common.Vb
    Public Class SuperTooltipContainer
        Public ReadOnly Property SuperTooltip As New DevComponents.DotNetBar.SuperTooltip()

        Public Sub AddSuperTooltip(ByVal control As Object, ByVal title As String, ByVal image As System.Drawing.Image, ByVal text As String, ByVal [module] As String)
            SuperTooltip.SetSuperTooltip(control, New DevComponents.DotNetBar.SuperTooltipInfo(title, "", text, image, Nothing, Nothing))
        End Sub
    End Class
End Namespace
