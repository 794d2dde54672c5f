' Stand-in for DevComponents.DotNetBar.SuperTooltipControl: a tooltip window with header, body and image.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class SuperTooltipControl
        Inherits Form

        Public Sub New()
            FormBorderStyle = FormBorderStyle.None
            ShowInTaskbar = False
            TopMost = True
            AutoSize = True
        End Sub

        Public Property MinimumTooltipSize As Size
        Public Property Info As SuperTooltipInfo

        Public Sub ShowTooltip(ByVal info As SuperTooltipInfo, ByVal x As Integer, ByVal y As Integer, ByVal activate As Boolean)
            Me.Info = info
            Controls.Clear()
            ' Unlike DotNetBar's tooltip, this one never shows the footer text or image.
            Controls.Add(New Label With {.AutoSize = True, .Text = info.HeaderText & vbCrLf & info.BodyText, .Image = info.BodyImage, .ImageAlign = ContentAlignment.TopLeft})
            MinimumSize = MinimumTooltipSize
            Location = New Point(x, y)
            Show()
        End Sub
    End Class
End Namespace
