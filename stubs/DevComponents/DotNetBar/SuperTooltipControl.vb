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
            AutoSizeMode = AutoSizeMode.GrowAndShrink
            StartPosition = FormStartPosition.Manual
        End Sub

        Public Property MinimumTooltipSize As Size
        Public Property Info As SuperTooltipInfo

        Public Sub ShowTooltip(ByVal info As SuperTooltipInfo, ByVal x As Integer, ByVal y As Integer, ByVal activate As Boolean)
            Me.Info = info
            Controls.Clear()
            ' The image at the left, the header and body beside it; the window is as large as they are.
            Dim image As Image = info.BodyImage
            If image IsNot Nothing Then Controls.Add(New PictureBox With {.Image = image, .Size = image.Size})
            Controls.Add(New Label With {.AutoSize = True, .Text = info.HeaderText & vbCrLf & info.BodyText, .Left = If(image Is Nothing, 0, image.Width + 4)})
            MinimumSize = MinimumTooltipSize
            ' Below the pointer's arrow, so that the pointer stays over what it rests on.
            Location = New Point(x, y + SystemInformation.CursorSize.Height)
            ' Shown without the focus, which Mono gives every enabled form it shows: the window that had it keeps it.
            Enabled = False
            Show()
            Enabled = True
        End Sub
    End Class
End Namespace
