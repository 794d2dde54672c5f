' Stand-in for the display's viewer object (the logic behind AxMcView): the image and frame it
' shows, zoom and pan; it tells of each change by PropertyChanged.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Display.Viewer

    Public Class McView
        Implements IMcBasicView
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

        ''' <summary>The pan position: the image point at the view's top left corner.</summary>
        Public Property PanX As Single
        Public Property PanY As Single

        ''' <summary>The size of the view's client area in screen pixels.</summary>
        Public Property ClientWindowWidth As Integer = 640
        Public Property ClientWindowHeight As Integer = 480

        ''' <summary>The window handle of the view's client area (0 when it has no window).</summary>
        Public Property ClientWindowHandle As IntPtr

        Public ReadOnly Property ScrollBarsAreVisible As Boolean
            Get
                Dim im As McImage = ImageToDisplay
                Return im IsNot Nothing AndAlso (im.Width * Magnification > ClientWindowWidth OrElse im.Height * Magnification > ClientWindowHeight)
            End Get
        End Property

        Public Sub SetPanScroll(ByVal x As Single, ByVal y As Single)
            PanX = x : PanY = y
            RaiseEvent PropertyChanged(mcViewPropertyDispID.mcViewPropZoom)
        End Sub

        ''' <summary>
        ''' Maps view points (a LONGPOINT or an array of them) to image points: an array of points fills
        ''' the given SINGLEPOINT array; one point gives a 2 x 1 array of x, y.
        ''' </summary>
        Public Sub MapZoomedToImage(ByVal zoomed As Object, ByRef image As Object)
            Dim m As Double = If(Magnification = 0, 1, Magnification)
            If TypeOf zoomed Is Array Then
                Dim src As Array = CType(zoomed, Array)
                Dim res(src.Length - 1) As QuavoFen.IQL.ObjectManager.SINGLEPOINT
                If TypeOf image Is QuavoFen.IQL.ObjectManager.SINGLEPOINT() AndAlso CType(image, Array).Length >= src.Length Then res = CType(image, QuavoFen.IQL.ObjectManager.SINGLEPOINT())
                For i As Integer = 0 To src.Length - 1
                    Dim p As Object = src.GetValue(i)
                    res(i).x = CSng(p.x / m + PanX) : res(i).y = CSng(p.y / m + PanY)
                Next
                image = res
            Else
                Dim xy(1, 0) As Single
                xy(0, 0) = CSng(zoomed.x / m + PanX) : xy(1, 0) = CSng(zoomed.y / m + PanY)
                image = xy
            End If
        End Sub

        ''' <summary>Maps an image point (a 2 x 1 array, a SINGLEPOINT or an array of them) to view points the same way back.</summary>
        Public Sub MapImageToZoomed(ByVal image As Object, ByRef zoomed As Object, Optional ByVal round As Boolean = True, Optional ByVal mode As mcViewZoomMappingMode = 0)
            Dim m As Double = If(Magnification = 0, 1, Magnification)
            If TypeOf image Is Array AndAlso CType(image, Array).Rank = 2 Then
                Dim a As Array = CType(image, Array)
                Dim xy(1, 0) As Single
                xy(0, 0) = CSng((CSng(a.GetValue(0, 0)) - PanX) * m) : xy(1, 0) = CSng((CSng(a.GetValue(1, 0)) - PanY) * m)
                zoomed = xy
            ElseIf TypeOf image Is Array Then
                Dim src As Array = CType(image, Array)
                Dim res(src.Length - 1) As QuavoFen.IQL.ObjectManager.LONGPOINT
                For i As Integer = 0 To src.Length - 1
                    Dim p As Object = src.GetValue(i)
                    res(i).x = CInt((p.x - PanX) * m) : res(i).y = CInt((p.y - PanY) * m)
                Next
                zoomed = res
            Else
                Dim xy(1, 0) As Single
                xy(0, 0) = CSng((image.x - PanX) * m) : xy(1, 0) = CSng((image.y - PanY) * m)
                zoomed = xy
            End If
        End Sub

        Private Sub MapZoomedToImage3(ByVal flags As Integer, ByVal zoomed As Object, ByRef image As Object) Implements IMcBasicView.MapZoomedToImage
            MapZoomedToImage(zoomed, image)
        End Sub
    End Class


End Namespace
