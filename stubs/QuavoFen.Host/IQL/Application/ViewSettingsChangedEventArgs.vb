' Stand-in for the host's ViewSettingsChangedEventArgs: zoom (magnification in percent) and pan of a document view.
Namespace QuavoFen.IQL.Application
    Public Class ViewSettingsChangedEventArgs
        Inherits EventArgs

        <Flags>
        Public Enum mcAutoZoomMode
            mcAutoZoomMin = 0
            mcAutoZoomModeFit = 1
            mcAutoZoomModeVeryFit = 2
            mcAutoZoomModeUser = 3
        End Enum

        <Flags>
        Public Enum mcCanAutoZoomMode
            mcCanAutoZoomDoNotClip = 1
            mcCanAutoZoomAll = 7
        End Enum

        Public Sub New()
        End Sub

        Public Sub New(ByVal magnificationValue As Double)
            Me.MagnificationValue = magnificationValue
        End Sub

        Public Property HandleMagnification As Boolean
        Public Property AutoZoomMode As mcAutoZoomMode
        Public Property CanAutoZoomMode As mcCanAutoZoomMode = mcCanAutoZoomMode.mcCanAutoZoomAll
        Public Property MagnificationValue As Double = 100
        Public Property MagnificationMinimum As Double
        Public Property HandlePanScroll As Boolean
        Public Property Pan As System.Drawing.Point
        Public Property Scroll As System.Drawing.Point
    End Class
End Namespace
