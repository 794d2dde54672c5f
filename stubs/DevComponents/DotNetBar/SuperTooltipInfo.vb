' Stand-in for DevComponents.DotNetBar.SuperTooltipInfo: the texts and image of a tooltip.
Namespace DevComponents.DotNetBar
    Public Class SuperTooltipInfo
        Public Sub New()
        End Sub

        ''' <summary>
        ''' footerImage and color are dropped in this stub, so FooterImage and Color stay Nothing,
        ''' whereas DotNetBar stores them.
        ''' </summary>
        Public Sub New(ByVal headerText As String, ByVal footerText As String, ByVal bodyText As String, ByVal bodyImage As System.Drawing.Image, ByVal footerImage As System.Drawing.Image, ByVal color As Object)
            Me.HeaderText = headerText
            Me.FooterText = footerText
            Me.BodyText = bodyText
            Me.BodyImage = bodyImage
        End Sub

        Public Property HeaderText As String = ""
        Public Property BodyText As String = ""
        Public Property FooterText As String = ""
        Public Property BodyImage As System.Drawing.Image

        Public Sub New(ByVal headerText As String, ByVal footerText As String, ByVal bodyText As String, ByVal bodyImage As System.Drawing.Image, ByVal footerImage As System.Drawing.Image, ByVal color As Object, ByVal bodyImageVisible As Boolean, ByVal footerVisible As Boolean, ByVal customSize As System.Drawing.Size)
            Me.New(headerText, footerText, bodyText, bodyImage, footerImage, color)
        End Sub
        Public Property FooterImage As System.Drawing.Image
        Public Property Color As Object
        Public Property HeaderVisible As Boolean = True
        Public Property FooterVisible As Boolean = True
    End Class
End Namespace
