' Stand-in for DevComponents.DotNetBar.Controls.ProgressBarX: a progress bar.
Namespace DevComponents.DotNetBar.Controls
    Public Class ProgressBarX
        Inherits System.Windows.Forms.ProgressBar
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public Property ChunkGradientAngle As Single
    End Class
End Namespace
