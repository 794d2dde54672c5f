' Stand-in for DevComponents.DotNetBar.SuperTooltipInfo: the texts and image of a tooltip.
Namespace DevComponents.DotNetBar
    Public Class SuperTooltipInfo
        Public Property HeaderText As String = ""
        Public Property BodyText As String = ""
        Public Property FooterText As String = ""
        Public Property BodyImage As System.Drawing.Image
    End Class
End Namespace
