' Stand-in for DevComponents.DotNetBar.Controls.ProgressBarX: a progress bar whose Value, as
' DotNetBar's, takes a value past its range as the nearest end (a Windows Forms bar throws).
Namespace DevComponents.DotNetBar.Controls
    Public Class ProgressBarX
        Inherits System.Windows.Forms.ProgressBar
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public Property ChunkGradientAngle As Single
        Public Shadows Property Value As Integer
            Get
                Return MyBase.Value
            End Get
            Set(ByVal v As Integer)
                MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, v))
            End Set
        End Property
    End Class
End Namespace
