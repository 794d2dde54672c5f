' Stand-in for the host's base of image views: a user control that shows a location of a set
' (ViewSetLocation), alone or as a colour composite, names the set dimensions it shows itself
' (ViewerDisplayDimensions) and can play through one of them.
Namespace QuavoFen.IQL.Application
    Public Class McDocumentViewTemplate
        Inherits System.Windows.Forms.UserControl

        ''' <summary>The dimensions of a set a view can show itself (same numbers as the set's dimensions).</summary>
        Public Enum mcViewDimension
            None = -1
            C = 0
            McChannels = 0
            Z = 1
            XY = 2
            Site = 3
            T = 4
            Frames = 7
            mcViewDimension2D = 8
            mcViewDimension0 = -1
        End Enum

        Public Event StartPlaying As EventHandler
        Public Event StopPlaying As EventHandler

        Private _colorCompositeView As Boolean
        Private _viewSetLocation As QuavoFen.IQL.Sets.McImageSetLocations

        ''' <summary>Whether the view shows the set's channels as a colour composite; a change is told by ColorCompositeViewChanged.</summary>
        Public Overridable Property ColorCompositeView As Boolean
            Get
                Return _colorCompositeView
            End Get
            Set(ByVal value As Boolean)
                If value = _colorCompositeView Then Return
                _colorCompositeView = value
                RaiseEvent ColorCompositeViewChanged(value)
            End Set
        End Property

        ''' <summary>The location of the set the view shows (until set, the set's current location); a change is told by ViewSetLocationChanged.</summary>
        Public Overridable Property ViewSetLocation As QuavoFen.IQL.Sets.McImageSetLocations
            Get
                If _viewSetLocation Is Nothing Then
                    Dim imgSet As QuavoFen.IQL.Sets.McImageSet = TryCast(TryCast(Me, IMcDocumentViewBase)?.Document?.Data, QuavoFen.IQL.Sets.McImageSet)
                    If imgSet IsNot Nothing Then _viewSetLocation = imgSet.GetCurrentLocation()
                End If
                Return _viewSetLocation
            End Get
            Set(ByVal value As QuavoFen.IQL.Sets.McImageSetLocations)
                Dim old As QuavoFen.IQL.Sets.McImageSetLocations = _viewSetLocation
                _viewSetLocation = value
                ' The set is at the view's location when the view is told (its channels' composite is made there).
                If value IsNot Nothing Then ActivateViewLocation()
                RaiseEvent ViewSetLocationChanged(value, old)
            End Set
        End Property
        Public ReadOnly Property ViewerDisplayDimensions As New McViewSetDimensions()
        Public ReadOnly Property ViewerAvailablePlayDimensions As New McViewSetDimensions()
        Public Property ViewerPlayDimension As mcViewDimension = mcViewDimension.None
        Public ReadOnly Property IsPlaying As Boolean

        Public Overridable ReadOnly Property DocumentViewFlags As mcDocumentViewFlags
            Get
                Return mcDocumentViewFlags.mcDocumentViewFlagHasImage
            End Get
        End Property

        Public Overridable Sub OnStartPlaying(ByVal sender As Object, ByVal e As EventArgs)
            _IsPlaying = True
            RaiseEvent StartPlaying(sender, e)
        End Sub

        Public Overridable Sub OnStopPlaying(ByVal sender As Object, ByVal e As EventArgs)
            _IsPlaying = False
            RaiseEvent StopPlaying(sender, e)
        End Sub

        Public Event ColorCompositeViewChanged(ByVal value As Boolean)
        Public Event ViewSetLocationChanged(ByVal newLocation As QuavoFen.IQL.Sets.McImageSetLocations, ByVal oldLocation As QuavoFen.IQL.Sets.McImageSetLocations)

        ''' <summary>A 3D mouse (SpaceNavigator) key went down or up; its motion is told by SpaceNavigatorSensorChanged.</summary>
        Public Event SpaceNavigatorKeyPressed(ByVal keyCode As Integer, ByVal bUpElseDown As Boolean)
        Public Event SpaceNavigatorSensorChanged(ByVal Translation As Point3D, ByVal Rotation As Rotation3D)

        ''' <summary>Passes a 3D mouse's key and motion on to the view.</summary>
        Public Sub OnSpaceNavigatorKey(ByVal keyCode As Integer, ByVal bUpElseDown As Boolean)
            RaiseEvent SpaceNavigatorKeyPressed(keyCode, bUpElseDown)
        End Sub

        Public Sub OnSpaceNavigatorSensor(ByVal translation As Point3D, ByVal rotation As Rotation3D)
            RaiseEvent SpaceNavigatorSensorChanged(translation, rotation)
        End Sub

        ''' <summary>A 3D mouse's translation.</summary>
        Public Class Point3D
            Public X As Double
            Public Y As Double
            Public Z As Double
        End Class

        ''' <summary>A 3D mouse's rotation: its axis and angle.</summary>
        Public Structure Rotation3D
            Public X As Double
            Public Y As Double
            Public Z As Double
            Public Angle As Double
        End Structure
        ''' <summary>The frame the view shows along its play dimension (the image's active frame for a single image).</summary>
        Public Overridable Property ViewFrameIndex As Integer

        ''' <summary>
        ''' Makes the view's location the current location of its set. A view of a set without a
        ''' location takes the set's current one and is told of it (ViewSetLocationChanged); a view
        ''' whose location stays is not told again (views answer that event by activating it).
        ''' </summary>
        Public Overridable Sub ActivateViewLocation()
            Dim doc As IMcDocument = TryCast(Me, IMcDocumentViewBase)?.Document
            Dim imgSet As QuavoFen.IQL.Sets.McImageSet = TryCast(doc?.Data, QuavoFen.IQL.Sets.McImageSet)
            If imgSet Is Nothing Then Return
            If _viewSetLocation Is Nothing Then
                ViewSetLocation = imgSet.GetCurrentLocation()
            Else
                imgSet.SetCurrentLocation(_viewSetLocation)
            End If
        End Sub

        ''' <summary>The image of the view's document (the set's image at the view's location for a set).</summary>
        Protected Function GetDocumentImage() As QuavoFen.IQL.Engine.McImage
            Dim doc As IMcDocument = TryCast(Me, IMcDocumentViewBase)?.Document
            If doc Is Nothing Then Return Nothing
            If TypeOf doc.Data Is QuavoFen.IQL.Engine.McImage Then Return CType(doc.Data, QuavoFen.IQL.Engine.McImage)
            Dim imgSet As QuavoFen.IQL.Sets.McImageSet = TryCast(doc.Data, QuavoFen.IQL.Sets.McImageSet)
            If imgSet Is Nothing Then Return Nothing
            Dim src As QuavoFen.IQL.Sets.McImageSetSource = imgSet.GetSourceAtLocation(If(ViewSetLocation, imgSet.GetCurrentLocation()))
            Return If(src Is Nothing, Nothing, src.Image)
        End Function

        ''' <summary>The length of a dimension: the frames of the document's image, or the set's length at the view's location.</summary>
        Protected Function GetDimensionLength(ByVal dimension As Object) As Integer
            Dim doc As IMcDocument = TryCast(Me, IMcDocumentViewBase)?.Document
            Dim imgSet As QuavoFen.IQL.Sets.McImageSet = TryCast(doc?.Data, QuavoFen.IQL.Sets.McImageSet)
            If imgSet IsNot Nothing Then Return imgSet.GetDimensionLength(CType(CInt(dimension), QuavoFen.IQL.Sets.mcImageSetDimensions), If(ViewSetLocation, imgSet.GetCurrentLocation()))
            Dim img As QuavoFen.IQL.Engine.McImage = GetDocumentImage()
            Return If(img Is Nothing, 0, img.FrameCount)
        End Function

        ''' <summary>A picture of a control as it shows now.</summary>
        Protected Shared Function CaptureWindowToBitmap(ByVal control As System.Windows.Forms.Control, ByVal clientOnly As Boolean) As System.Drawing.Bitmap
            Dim b As New System.Drawing.Bitmap(Math.Max(1, control.Width), Math.Max(1, control.Height))
            control.DrawToBitmap(b, New System.Drawing.Rectangle(0, 0, b.Width, b.Height))
            Return b
        End Function
    End Class
End Namespace
