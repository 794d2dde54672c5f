' Stand-in for DevComponents.DotNetBar.SuperTooltipInfo: the header, body and image of a tooltip.
Imports System.Drawing

Namespace DevComponents.DotNetBar
    Public Class SuperTooltipInfo
        Public Property HeaderText As String
        Public Property FooterText As String
        Public Property BodyText As String
        Public Property BodyImage As Image
        Public Property FooterImage As Image
        Public Property Color As eTooltipColor

        Public Sub New()
        End Sub

        Public Sub New(ByVal header As String, ByVal footer As String, ByVal body As String, ByVal bodyImage As Image, ByVal footerImage As Image, ByVal color As eTooltipColor)
            HeaderText = header
            FooterText = footer
            BodyText = body
            BodyImage = bodyImage
            FooterImage = footerImage
            Me.Color = color
        End Sub
    End Class

    Public Enum eTooltipColor
        [Default]
        Gray
    End Enum
End Namespace
