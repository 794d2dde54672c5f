' Stand-in for the host's ViewSettingsChangedEventArgs: a view's zoom (magnification in percent),
' the size of its image and of what it adds around the image.
Namespace QuavoFen.IQL.Application
    Public Class ViewSettingsChangedEventArgs
        Inherits EventArgs

        <Flags>
        Public Enum mcAutoZoomMode
            mcAutoZoomMin = 0
            mcAutoZoomModeFit = 1
            mcAutoZoomModeVeryFit = 2
            mcAutoZoomModeUser = 3
            mcAutoZoomNone = 0
            Disabled = 0
            mcAutoZoomFit = 1
            mcAutoZoomFill = 4
            mcAutoZoomWidth = 8
            mcAutoZoomHeight = 16
            mcAutoZoomShrink = 32
        End Enum

        <Flags>
        Public Enum mcCanAutoZoomMode
            mcCanAutoZoomDoNotClip = 1
            mcCanAutoZoomAll = 7
            Width = 8
            Both = 16
            Plane = 32
            Height = 64
            mcCanAutoZoomFill = 128
            mcCanAutoZoomNone = 0
            mcCanAutoZoomFit = 256
            mcCanAutoZoomWidth = 512
            mcCanAutoZoomHeight = 1024
            ZoomEstimate = 2048
        End Enum

        Public Sub New()
        End Sub

        Public Sub New(ByVal magnificationValue As Double)
            Me.MagnificationValue = magnificationValue
        End Sub

        ''' <summary>The magnification in percent.</summary>
        Public Property MagnificationValue As Double = 100
        ''' <summary>The size of what the view adds around the image (bars, panels).</summary>
        Public DecorationSize As System.Drawing.Size
        ''' <summary>The zoom mode (the viewer's auto-zoom mode; 0 is a fixed magnification).</summary>
        Public AutoZoomMode As Integer
        Public CanAutoZoomMode As Boolean = True
        ''' <summary>The size of the document (the image) in pixels.</summary>
        Public DocumentSize As System.Drawing.Size
        Public HandleMagnification As Boolean = True
        Public LogScale As Boolean = True
        ''' <summary>Magnification limits and step, in percent.</summary>
        Public MagnificationMaximum As Integer = 3200
        Public MagnificationMinimum As Integer = 1
        Public MagnificationStep As Integer = 10
        Public Property HandlePanScroll As Boolean
        Public Property Pan As System.Drawing.Point
        Public Property Scroll As System.Drawing.Point
        ''' <summary>A magnification (percent) as a zoom slider position: its log (when LogScale) times 100, else the value.</summary>
        Public Function MagnificationToZoom(ByVal magnification As Double) As Double
            If Not LogScale Then Return magnification
            Return Math.Log10(Math.Max(0.0001, magnification)) * 100
        End Function

        ''' <summary>A zoom slider position as a magnification (percent); a click on the slider's buttons steps one.</summary>
        Public Function ZoomToMagnification(ByVal zoom As Double, Optional ByVal part As Object = Nothing) As Double
            If Not LogScale Then Return zoom
            Return Math.Pow(10, zoom / 100)
        End Function
    End Class
End Namespace
