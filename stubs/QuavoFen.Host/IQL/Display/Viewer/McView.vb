' Stand-in for the display's viewer object (the logic behind AxMcView, which derives from it): the
' image and frame it shows, zoom, pan and the playing of a sequence's frames; it tells of each
' change by PropertyChanged. As a control it shows the frame; AxMcView adds the overlays and the
' viewer's mouse and key events.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Display.Viewer

    Public Class McView
        Inherits System.Windows.Forms.UserControl
        Implements IMcView, IMcBasicView

        Public Shadows Event PropertyChanged(ByVal lPropertyDispID As mcViewPropertyDispID)

        Private WithEvents _image As McImage
        Private _frame As Integer = -1

        Public Sub New()
            Display = New McDisplay(Me)
            DoubleBuffered = True
            Controls.Add(_hBar)
            Controls.Add(_vBar)
        End Sub

        ''' <summary>The image shown; one that fills the view (AutoZoomMode) is zoomed to fit it.</summary>
        Public Property ImageToDisplay As McImage
            Get
                Return _image
            End Get
            Set(ByVal value As McImage)
                _image = value
                Display.Image = value
                If value IsNot Nothing AndAlso (AutoZoomMode And (mcAutoZoomMode.mcAutoZoomFill Or mcAutoZoomMode.mcAutoZoomEnabled)) <> 0 Then ZoomToFit()
                Invalidate()
                OnPropertyChanged(mcViewPropertyDispID.mcViewPropImageToDisplay)
            End Set
        End Property

        ''' <summary>A change of the image's pixels redraws the view (when told on the view's thread).</summary>
        Private Sub _image_ImageChanged(ByVal image As McImage, ByVal frame As McFrame) Handles _image.ImageChanged
            If Not InvokeRequired Then Invalidate()
        End Sub

        Private Sub _image_OverlayChanged(ByVal image As McImage) Handles _image.OverlayChanged
            If Not InvokeRequired Then Invalidate()
        End Sub

        ''' <summary>The frame shown; set to -1, it shows the image's active frame (and reads as that frame).</summary>
        Public Property FrameToDisplay As Integer
            Get
                If _frame < 0 AndAlso _image IsNot Nothing Then Return _image.ActiveFrameIndex
                Return _frame
            End Get
            Set(ByVal value As Integer)
                _frame = value
                If _image IsNot Nothing AndAlso value >= 0 AndAlso value < _image.FrameCount Then _image.ActiveFrameIndex = value
                Invalidate()
                OnPropertyChanged(mcViewPropertyDispID.mcViewPropFrameToDisplay)
                OnPropertyChanged(mcViewPropertyDispID.VIEW_PROP_SEQUENCE_ACTIVE_FRAME_TIME)
            End Set
        End Property

        ''' <summary>Tells of a change of a property.</summary>
        Protected Overridable Sub OnPropertyChanged(ByVal id As mcViewPropertyDispID)
            RaiseEvent PropertyChanged(id)
        End Sub

        ''' <summary>Shows that frame of the image (a gallery's thumbnail), leaving the image's active frame as it is.</summary>
        Public Sub SetImageToDisplay(ByVal image As McImage, Optional ByVal frame As Integer = -1)
            ImageToDisplay = image
            _frame = frame
            Invalidate()
            OnPropertyChanged(mcViewPropertyDispID.mcViewPropFrameToDisplay)
        End Sub

        ''' <summary>The display behind the view (what it shows).</summary>
        Public ReadOnly Property Display As McDisplay Implements IMcView.Display
        Public Property ViewerGroup As mcViewGroupEnum

        ' The display's mouse events: button, shift state, position in image pixels; a handler sets bHandled.
        Public Shadows Event Deactivate(ByRef bHandled As Boolean)
        Public Shadows Event MouseDown(ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean)
        Public Shadows Event MouseMove(ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean)
        Public Shadows Event MouseUp(ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean)
        Public Event DblClick(ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean)

        ''' <summary>The zoom factor of the view.</summary>
        Public Property Magnification As Double Implements IMcView.Magnification
            Get
                Return Display.Magnification
            End Get
            Set(ByVal value As Double)
                If value <= 0 OrElse value = Display.Magnification Then Return
                Display.Magnification = value
                ShowScrollBars()
                Invalidate()
                OnPropertyChanged(mcViewPropertyDispID.mcViewDispIDMagnification)
            End Set
        End Property

        Private _zoomMode As mcAutoZoomMode

        ''' <summary>Zoom mode flags of the view (fit to the window when set).</summary>
        Public Property AutoZoomMode As mcAutoZoomMode
            Get
                Return _zoomMode
            End Get
            Set(ByVal value As mcAutoZoomMode)
                If value = _zoomMode Then Return
                _zoomMode = value
                If (value And (mcAutoZoomMode.mcAutoZoomFill Or mcAutoZoomMode.mcAutoZoomEnabled)) <> 0 Then ZoomToFit()
                OnPropertyChanged(mcViewPropertyDispID.mcViewDispIDAutoZoomMode)
            End Set
        End Property

        ''' <summary>Zooms so that the whole image fits the view, from its top left corner.</summary>
        Protected Sub ZoomToFit()
            If _image Is Nothing OrElse _image.Width <= 0 OrElse _image.Height <= 0 OrElse Width <= 0 OrElse Height <= 0 Then Return
            _pan = 0 : _scroll = 0 : OnPanScrollChanged()
            Magnification = Math.Min(Width / _image.Width, Height / _image.Height)
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            ShowScrollBars()
            If (_zoomMode And (mcAutoZoomMode.mcAutoZoomFill Or mcAutoZoomMode.mcAutoZoomEnabled)) <> 0 Then ZoomToFit()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            If _image Is Nothing Then
                e.Graphics.Clear(BackColor)
                Return
            End If
            Using b As System.Drawing.Bitmap = Display.Render()
                e.Graphics.DrawImage(b, 0, 0)
            End Using
        End Sub

        ''' <summary>The mouse moving over the view is told by MouseMove (view coordinates; button 1 left, 2 right).</summary>
        Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim handled As Boolean = False
            RaiseViewMouse(1, If(e.Button = System.Windows.Forms.MouseButtons.Left, 1, If(e.Button = System.Windows.Forms.MouseButtons.Right, 2, 0)), 0, e.X, e.Y, handled)
        End Sub

        Protected Sub RaiseViewMouse(ByVal kind As Integer, ByVal button As Integer, ByVal shift As Integer, ByVal x As Integer, ByVal y As Integer, ByRef handled As Boolean)
            Select Case kind
                Case 0
                    RaiseEvent MouseDown(button, shift, x, y, handled)
                Case 1
                    RaiseEvent MouseMove(button, shift, x, y, handled)
                Case 2
                    RaiseEvent MouseUp(button, shift, x, y, handled)
            End Select
        End Sub

        Private _pan As Integer, _scroll As Integer

        ''' <summary>The image column at the left of the view.</summary>
        Public Property Pan As Integer Implements IMcView.Pan
            Get
                Return _pan
            End Get
            Set(ByVal value As Integer)
                _pan = value
                OnPanScrollChanged()
                OnPropertyChanged(mcViewPropertyDispID.mcViewDispIDPan)
            End Set
        End Property

        ''' <summary>The image row at the top of the view.</summary>
        Public Shadows Property Scroll As Integer Implements IMcView.Scroll
            Get
                Return _scroll
            End Get
            Set(ByVal value As Integer)
                _scroll = value
                OnPanScrollChanged()
                OnPropertyChanged(mcViewPropertyDispID.mcViewDispIDScroll)
            End Set
        End Property

        Protected Overridable Sub OnPanScrollChanged()
            ShowScrollBars()
            Invalidate()
        End Sub

        ' The scroll bars that reach the rest of an image zoomed past the view (unless EnableScrollBars is False).
        Private WithEvents _hBar As New System.Windows.Forms.HScrollBar With {.Dock = System.Windows.Forms.DockStyle.Bottom, .Visible = False}
        Private WithEvents _vBar As New System.Windows.Forms.VScrollBar With {.Dock = System.Windows.Forms.DockStyle.Right, .Visible = False}

        ''' <summary>Shows a scroll bar where the zoomed image passes the view, at the pan or scroll, the part shown a page.</summary>
        Private Sub ShowScrollBars()
            _hBar.Visible = EnableScrollBars AndAlso ZoomedImageWidth > Width
            _vBar.Visible = EnableScrollBars AndAlso ZoomedImageHeight > Height
            If _hBar.Visible Then SetScrollBar(_hBar, _image.Width, Width - If(_vBar.Visible, _vBar.Width, 0), _pan)
            If _vBar.Visible Then SetScrollBar(_vBar, _image.Height, Height - If(_hBar.Visible, _hBar.Height, 0), _scroll)
        End Sub

        Private Sub SetScrollBar(ByVal bar As System.Windows.Forms.ScrollBar, ByVal size As Integer, ByVal shown As Integer, ByVal at As Integer)
            bar.Maximum = size - 1
            bar.LargeChange = Math.Max(1, CInt(shown / Magnification))
            bar.Value = Math.Max(0, Math.Min(at, size - 1))
        End Sub

        Private Sub _hBar_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles _hBar.Scroll
            Pan = e.NewValue
        End Sub

        Private Sub _vBar_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles _vBar.Scroll
            Scroll = e.NewValue
        End Sub

        ''' <summary>Zooms to a magnification, keeping the image point at the centre of the image's part that the view shows there.</summary>
        Public Sub SetCenteredMagnification(ByVal magnification As Double, Optional ByVal center As mcImagePtToCenter = mcImagePtToCenter.mcImagePtToCenterCurrent)
            If magnification <= 0 Then Return
            Dim old As Double = Me.Magnification
            Dim cx As Double = _pan + Math.Min(Width, ZoomedImageWidth - _pan * old) / 2 / old, cy As Double = _scroll + Math.Min(Height, ZoomedImageHeight - _scroll * old) / 2 / old
            AutoZoomMode = mcAutoZoomMode.mcAutoZoomDisabled
            Me.Magnification = magnification
            _pan = CInt(Math.Max(0, cx - Width / 2 / magnification))
            _scroll = CInt(Math.Max(0, cy - Height / 2 / magnification))
            OnPanScrollChanged()
        End Sub

        ''' <summary>The size of the image as it is shown (zoomed).</summary>
        Public ReadOnly Property ZoomedImageWidth As Integer
            Get
                Return If(_image Is Nothing, 0, CInt(_image.Width * Magnification))
            End Get
        End Property

        Public ReadOnly Property ZoomedImageHeight As Integer
            Get
                Return If(_image Is Nothing, 0, CInt(_image.Height * Magnification))
            End Get
        End Property

        Public Property EnableScrollBars As Boolean = True
        ''' <summary>Whether the view follows the image's active frame.</summary>
        Public Property TrackActiveFrame As Boolean = True
        ''' <summary>What playing does at the end of the frames (0 loops).</summary>
        Public Property SequenceEndBehavior As Integer

        Private WithEvents _playTimer As System.Windows.Forms.Timer
        Private _direction As McSequenceDirection = McSequenceDirection.displaySequenceStop
        Private _frameRate As Double = 10
        Private _frameRange As Object = -1

        ''' <summary>Frames a second while playing.</summary>
        Public Property SequenceFrameRate As Double
            Get
                Return _frameRate
            End Get
            Set(ByVal value As Double)
                If value <= 0 Then Return
                _frameRate = value
                If _playTimer IsNot Nothing Then _playTimer.Interval = Math.Max(1, CInt(1000 / value))
            End Set
        End Property

        ''' <summary>The frames played: -1 for all, a range (LONGRANGE), or the frame indices or ranges (an array) to play through.</summary>
        Public Property SequenceFrameRange As Object
            Get
                Return _frameRange
            End Get
            Set(ByVal value As Object)
                _frameRange = value
                OnPropertyChanged(mcViewPropertyDispID.VIEW_PROP_SEQUENCE_FRAME_RANGE)
            End Set
        End Property

        ''' <summary>The direction the view plays in (stopped when not playing).</summary>
        Public ReadOnly Property SequenceDirection As McSequenceDirection
            Get
                Return _direction
            End Get
        End Property

        Private Function PlayedFrames() As List(Of Integer)
            Dim n As Integer = If(_image Is Nothing, 0, _image.FrameCount)
            Dim frames As New List(Of Integer)
            Dim range As Object = If(TypeOf _frameRange Is QuavoFen.IQL.ObjectManager.LONGRANGE, {_frameRange}, _frameRange)
            If TypeOf range Is Array Then
                For Each f As Object In CType(range, Array)
                    If TypeOf f Is QuavoFen.IQL.ObjectManager.LONGRANGE Then
                        Dim r As QuavoFen.IQL.ObjectManager.LONGRANGE = CType(f, QuavoFen.IQL.ObjectManager.LONGRANGE)
                        For i As Integer = CInt(r.start) To CInt(r.end)
                            If i >= 0 AndAlso i < n Then frames.Add(i)
                        Next
                    ElseIf IsNumeric(f) AndAlso CInt(f) >= 0 AndAlso CInt(f) < n Then
                        frames.Add(CInt(f))
                    End If
                Next
            End If
            If frames.Count = 0 Then frames.AddRange(Enumerable.Range(0, n))
            Return frames
        End Function

        ''' <summary>Shows the frame steps away among the played frames (wrapping round).</summary>
        Private Sub StepBy(ByVal steps As Integer)
            If _image Is Nothing OrElse _image.FrameCount = 0 Then Return
            Dim frames As List(Of Integer) = PlayedFrames()
            Dim pos As Integer = frames.IndexOf(_image.ActiveFrameIndex)
            If pos < 0 Then pos = 0 Else pos = ((pos + steps) Mod frames.Count + frames.Count) Mod frames.Count
            FrameToDisplay = frames(pos)
        End Sub

        Private Sub Play(ByVal direction As McSequenceDirection)
            _direction = direction
            If _playTimer Is Nothing Then _playTimer = New System.Windows.Forms.Timer()
            _playTimer.Interval = Math.Max(1, CInt(1000 / _frameRate))
            _playTimer.Start()
            OnPropertyChanged(mcViewPropertyDispID.mcViewPropertyDispIDSequenceFrameTo)
        End Sub

        Private Sub _playTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _playTimer.Tick
            StepBy(If(_direction = McSequenceDirection.displaySequenceBackwardIter, -1, 1))
        End Sub

        Public Sub SequencePlayForward()
            Play(McSequenceDirection.displaySequenceForwardIter)
        End Sub

        Public Sub SequencePlayBackward()
            Play(McSequenceDirection.displaySequenceBackwardIter)
        End Sub

        ''' <summary>Plays forward at twice the rate.</summary>
        Public Sub SequenceFastForward()
            Play(McSequenceDirection.displaySequenceForwardIter)
            _playTimer.Interval = Math.Max(1, CInt(500 / _frameRate))
        End Sub

        ''' <summary>Plays backward at twice the rate.</summary>
        Public Sub SequenceFastBackward()
            Play(McSequenceDirection.displaySequenceBackwardIter)
            _playTimer.Interval = Math.Max(1, CInt(500 / _frameRate))
        End Sub

        Public Sub SequencePause()
            If _playTimer IsNot Nothing Then _playTimer.Stop()
            _direction = McSequenceDirection.displaySequenceStop
            OnPropertyChanged(mcViewPropertyDispID.mcViewPropertyDispIDSequenceFrameTo)
        End Sub

        Public Sub SequenceStepForward(Optional ByVal frames As Integer = 0)
            StepBy(1)
        End Sub

        Public Sub SequenceStepBackward(Optional ByVal frames As Integer = 0)
            StepBy(-1)
        End Sub

        ''' <summary>A point of the view in image coordinates.</summary>
        Public Overridable Sub MapZoomedToImage(ByVal zoomed As QuavoFen.IQL.ObjectManager.LONGPOINT, ByRef image As QuavoFen.IQL.ObjectManager.SINGLEPOINT)
            image.x = CSng(_pan + zoomed.x / Magnification)
            image.y = CSng(_scroll + zoomed.y / Magnification)
        End Sub
        ''' <summary>A point of the view in image coordinates (rounded as the viewer does when asked).</summary>
        Public Sub MapZoomedToImage(ByVal zoomed As QuavoFen.IQL.ObjectManager.LONGPOINT, ByRef image As QuavoFen.IQL.ObjectManager.SINGLEPOINT, ByVal clip As Boolean)
            MapZoomedToImage(zoomed, image)
        End Sub

        ''' <summary>Points of the view in image coordinates.</summary>
        Public Sub MapZoomedToImage(ByVal zoomed As QuavoFen.IQL.ObjectManager.LONGPOINT(), ByRef image As QuavoFen.IQL.ObjectManager.SINGLEPOINT())
            ReDim image(zoomed.Length - 1)
            For i As Integer = 0 To zoomed.Length - 1
                MapZoomedToImage(zoomed(i), image(i))
            Next
        End Sub
        ''' <summary>The window that shows the view (the view itself unless set); its handle and client size.</summary>
        Private _clientWindow As System.Windows.Forms.Control

        Public Property ClientWindow As System.Windows.Forms.Control
            Get
                Return If(_clientWindow, Me)
            End Get
            Set(ByVal value As System.Windows.Forms.Control)
                _clientWindow = value
            End Set
        End Property

        Private _clientWidth As Integer?, _clientHeight As Integer?, _clientHandle As IntPtr?

        ''' <summary>The size of the view's client area in screen pixels (the client window's unless set).</summary>
        Public Property ClientWindowWidth As Integer
            Get
                Return If(_clientWidth, ClientWindow.ClientSize.Width)
            End Get
            Set(ByVal value As Integer)
                _clientWidth = value
            End Set
        End Property

        Public Property ClientWindowHeight As Integer
            Get
                Return If(_clientHeight, ClientWindow.ClientSize.Height)
            End Get
            Set(ByVal value As Integer)
                _clientHeight = value
            End Set
        End Property

        ''' <summary>The window handle of the view's client area (the client window's unless set).</summary>
        Public Property ClientWindowHandle As IntPtr
            Get
                Return If(_clientHandle, ClientWindow.Handle)
            End Get
            Set(ByVal value As IntPtr)
                _clientHandle = value
            End Set
        End Property

        ''' <summary>The pan position: the image point at the view's top left corner (Pan and Scroll).</summary>
        ''' <summary>The pan position: the image point at the view's top left corner.</summary>
        Public Property PanX As Single
            Get
                Return _pan
            End Get
            Set(ByVal value As Single)
                Pan = CInt(value)
            End Set
        End Property

        Public Property PanY As Single
            Get
                Return _scroll
            End Get
            Set(ByVal value As Single)
                Scroll = CInt(value)
            End Set
        End Property


        Public ReadOnly Property ScrollBarsAreVisible As Boolean
            Get
                Dim im As McImage = ImageToDisplay
                Return im IsNot Nothing AndAlso (im.Width * Magnification > ClientWindowWidth OrElse im.Height * Magnification > ClientWindowHeight)
            End Get
        End Property

        Public Sub SetPanScroll(ByVal x As Single, ByVal y As Single)
            PanX = x : PanY = y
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
