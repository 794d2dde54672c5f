' Stand-in for the host's event data of a view's size or settings change.
Namespace QuavoFen.IQL.Application
    Public Class ViewSettingsChangedEventArgs
        Inherits EventArgs

        ''' <summary>The size of what the view adds around the image (bars, panels).</summary>
        Public DecorationSize As System.Drawing.Size
    End Class
End Namespace
