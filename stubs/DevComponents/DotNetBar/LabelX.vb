' Stand-in for DevComponents.DotNetBar.LabelX: a label with a background style and word wrap.
Namespace DevComponents.DotNetBar
    Public Class LabelX
        Inherits System.Windows.Forms.Label

        Public ReadOnly Property BackgroundStyle As New ElementStyle()

        Public Property WordWrap As Boolean

        ''' <summary>The horizontal alignment of the text.</summary>
        Public Property TextAlignment As System.Drawing.StringAlignment
            Get
                Select Case TextAlign
                    Case System.Drawing.ContentAlignment.MiddleCenter : Return System.Drawing.StringAlignment.Center
                    Case System.Drawing.ContentAlignment.MiddleRight : Return System.Drawing.StringAlignment.Far
                    Case Else : Return System.Drawing.StringAlignment.Near
                End Select
            End Get
            Set(ByVal value As System.Drawing.StringAlignment)
                Select Case value
                    Case System.Drawing.StringAlignment.Center : TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                    Case System.Drawing.StringAlignment.Far : TextAlign = System.Drawing.ContentAlignment.MiddleRight
                    Case Else : TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                End Select
            End Set
        End Property
    End Class
End Namespace
