' Stand-in for DevComponents.DotNetBar.LabelX: a label.
Namespace DevComponents.DotNetBar
    ''' <summary>
    ''' WordWrap, the alignments, PaddingLeft and the styles are only stored, so the base Label
    ''' draws unchanged.
    ''' </summary>
    Public Class LabelX
        Inherits System.Windows.Forms.Label
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public Property Style As eDotNetBarStyle
        Public Property TextAlignment As System.Drawing.StringAlignment
        Public Property WordWrap As Boolean
        Public Property TextLineAlignment As System.Drawing.StringAlignment

        Public ReadOnly Property ColorScheme As New ColorScheme()

        Public Sub BeginUpdate()
            SuspendLayout()
        End Sub

        Public Sub EndUpdate()
            ResumeLayout()
            Invalidate()
        End Sub
        Public Property PaddingLeft As Integer
        Public Property SingleLineColor As System.Drawing.Color
    End Class
End Namespace
