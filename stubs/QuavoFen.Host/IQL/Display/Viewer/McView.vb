' Stand-in for the display's viewer object (the logic behind AxMcView): the image and frame it
' shows, zoom and pan; it tells of each change by PropertyChanged.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Display.Viewer

    Public Class McView
        Public Event PropertyChanged(ByVal lPropertyDispID As mcViewPropertyDispID)

        Private _image As McImage
        Private _frame As Integer = -1

        Public Property ImageToDisplay As McImage
            Get
                Return _image
            End Get
            Set(ByVal value As McImage)
                _image = value
                RaiseEvent PropertyChanged(mcViewPropertyDispID.mcViewPropImageToDisplay)
            End Set
        End Property

        ''' <summary>The frame shown; -1 shows the image's active frame.</summary>
        Public Property FrameToDisplay As Integer
            Get
                Return _frame
            End Get
            Set(ByVal value As Integer)
                _frame = value
                RaiseEvent PropertyChanged(mcViewPropertyDispID.mcViewPropFrameToDisplay)
            End Set
        End Property

        Protected Sub OnPropertyChanged(ByVal id As mcViewPropertyDispID)
            RaiseEvent PropertyChanged(id)
        End Sub

        Public Sub SetImageToDisplay(ByVal image As McImage, Optional ByVal frame As Integer = -1)
            ImageToDisplay = image
            FrameToDisplay = frame
        End Sub

        ''' <summary>The display behind the view (what it shows).</summary>
        Public ReadOnly Property Display As New McDisplay()
        Public Property ViewerGroup As mcViewGroupEnum

        ' The display's mouse events: button, shift state, position in image pixels; a handler sets bHandled.
        Public Event Deactivate(ByRef bHandled As Boolean)
        Public Event MouseDown(ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean)
        Public Event MouseMove(ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean)
        Public Event MouseUp(ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean)
        Public Event DblClick(ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean)

        Private _magnification As Double = 1.0

        ''' <summary>The zoom factor of the view.</summary>
        Public Property Magnification As Double
            Get
                Return _magnification
            End Get
            Set(ByVal value As Double)
                _magnification = value
                RaiseEvent PropertyChanged(mcViewPropertyDispID.mcViewPropZoom)
            End Set
        End Property

        ''' <summary>Zoom mode flags of the view (bits 0-1: 1 = fit to the window).</summary>
        Public Property AutoZoomMode As Integer
    End Class

End Namespace
