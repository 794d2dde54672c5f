' Stand-in for the host's ViewSettingsChangedEventArgs: the view's magnification in percent.
Namespace QuavoFen.IQL.Application
    Public Class ViewSettingsChangedEventArgs
        Inherits EventArgs

        Public Sub New(ByVal magnificationValue As Double)
            Me.MagnificationValue = magnificationValue
        End Sub

        Public ReadOnly Property MagnificationValue As Double

        ''' <summary>The size of what the view adds around the image (bars, panels).</summary>
        Public DecorationSize As System.Drawing.Size
    End Class
End Namespace
