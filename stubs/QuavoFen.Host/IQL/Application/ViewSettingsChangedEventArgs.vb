' Stand-in for the host's event data of a view's size or settings change.
Namespace QuavoFen.IQL.Application
    Public Class ViewSettingsChangedEventArgs
        Inherits EventArgs

        ''' <summary>The size of what the view adds around the image (bars, panels).</summary>
        Public DecorationSize As System.Drawing.Size
        ''' <summary>The zoom mode (the viewer's auto-zoom mode; 0 is a fixed magnification).</summary>
        Public AutoZoomMode As Integer
        Public CanAutoZoomMode As Boolean = True
        ''' <summary>The size of the document (the image) in pixels.</summary>
        Public DocumentSize As System.Drawing.Size
        Public HandleMagnification As Boolean = True
        Public LogScale As Boolean = True
        ''' <summary>Magnification in percent: its limits, step and value.</summary>
        Public MagnificationMaximum As Integer = 3200
        Public MagnificationMinimum As Integer = 1
        Public MagnificationStep As Integer = 10
        Public MagnificationValue As Integer = 100
    End Class
End Namespace
