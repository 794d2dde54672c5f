' Stand-in for DevComponents.DotNetBar.ColorScheme: the colours of a look.
Namespace DevComponents.DotNetBar
    Public Class ColorScheme
        Public Property ItemCheckedBackground As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 213, 140)
        Public Property ItemCheckedBackground2 As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 173, 85)
    End Class
End Namespace
