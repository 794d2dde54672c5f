' Stand-in for DevComponents.DotNetBar.Balloon: a borderless pop-up form with a caption, shown by a control.
Namespace DevComponents.DotNetBar
    Public Class Balloon
        Inherits System.Windows.Forms.Form

        Public Sub New()
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            ShowInTaskbar = False
            StartPosition = System.Windows.Forms.FormStartPosition.Manual
        End Sub

        Public Property CaptionText As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Public Property BackColor2 As System.Drawing.Color
        Public Property BackgroundImagePosition As eBackgroundImagePosition

        ''' <summary>Shows the balloon below the given control, owned by the control's form.</summary>
        Public Overloads Sub Show(ByVal referenceControl As System.Windows.Forms.Control)
            If referenceControl Is Nothing Then
                MyBase.Show()
                Return
            End If
            Location = referenceControl.PointToScreen(New System.Drawing.Point(0, referenceControl.Height))
            Dim owner As System.Windows.Forms.Form = referenceControl.FindForm()
            If owner IsNot Nothing AndAlso owner IsNot Me Then Me.Owner = owner
            MyBase.Show()
        End Sub
    End Class
End Namespace
