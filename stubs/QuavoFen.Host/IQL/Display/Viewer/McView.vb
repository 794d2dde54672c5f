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

        ''' <summary>The window that shows the view (the viewer control); its handle and client size.</summary>
        Public Property ClientWindow As System.Windows.Forms.Control

        Public ReadOnly Property ClientWindowHandle As Integer
            Get
                Return If(ClientWindow Is Nothing, 0, ClientWindow.Handle.ToInt32())
            End Get
        End Property

        Public ReadOnly Property ClientWindowWidth As Integer
            Get
                Return If(ClientWindow Is Nothing, 0, ClientWindow.ClientSize.Width)
            End Get
        End Property

        Public ReadOnly Property ClientWindowHeight As Integer
            Get
                Return If(ClientWindow Is Nothing, 0, ClientWindow.ClientSize.Height)
            End Get
        End Property

        ''' <summary>A point of the image (x, y) in window coordinates: zoomed(0, 0) is x, zoomed(1, 0) is y.</summary>
        Public Sub MapImageToZoomed(ByVal image As Object, ByRef zoomed As Object, Optional ByVal round As Boolean = True, Optional ByVal mode As mcViewZoomMappingMode = 0)
            Dim z(1, 0) As Double
            z(0, 0) = image.x * _magnification
            z(1, 0) = image.y * _magnification
            If round Then
                z(0, 0) = Math.Round(z(0, 0))
                z(1, 0) = Math.Round(z(1, 0))
            End If
            zoomed = z
        End Sub

        ''' <summary>A point of the window (x, y) in image coordinates: image(0, 0) is x, image(1, 0) is y.</summary>
        Public Sub MapZoomedToImage(ByVal zoomed As Object, ByRef image As Object)
            Dim p(1, 0) As Double
            p(0, 0) = zoomed.x / _magnification
            p(1, 0) = zoomed.y / _magnification
            image = p
        End Sub
    End Class


End Namespace
