' Stand-in for the display's viewer control (AxMcView): draws the active frame of the image to
' display and the graphic overlays attached to it, zoomed and scrolled over the display's
' background, and passes the left mouse button and the Delete key to the overlays' tools in image coordinates (the
' right button is the view's own: its context bar).
Imports System.Drawing
Imports System.Windows.Forms
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager

Namespace QuavoFen.IQL.Display.AxViewer
    Public Class AxMcView
        Inherits McView
        Implements System.ComponentModel.ISupportInitialize

        Public Event MouseMoveEvent(ByVal sender As Object, ByVal e As _IMcViewEvents_MouseMoveEvent)
        Public Event MouseDownEvent(ByVal sender As Object, ByVal e As _IMcViewEvents_MouseDownEvent)
        Public Shadows Event PropertyChanged(ByVal sender As Object, ByVal e As _IMcViewEvents_PropertyChangedEvent)
        Public Shadows Event Deactivate(ByVal sender As Object, ByVal e As _IMcViewEvents_DeactivateEvent)
        Public Event MouseUpEvent(ByVal sender As Object, ByVal e As _IMcViewEvents_MouseUpEvent)
        Public Event KeyDownEvent(ByVal sender As Object, ByVal e As _IMcViewEvents_KeyDownEvent)

        ''' <summary>The overlays that show in this view (an overlay adds itself when the view joins its Views).</summary>
        Public ReadOnly Property Overlays As New List(Of McGraphOverlay)
        Public Property AutoScrollMethod As mcAutoScrollMethods
        Private _pan As Point, _scroll As Point

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>The viewer object that overlays attach to: this control.</summary>
        Public Function GetOcx() As Object
            Return Me
        End Function

        Public Property OcxState As AxHost.State

        Private ReadOnly Property _mag As Double
            Get
                Return Display.Magnification
            End Get
        End Property

        Public Sub SetPanScroll(ByVal pan As Point, ByVal scroll As Point)
            _pan = pan
            _scroll = scroll
            Invalidate()
            Changed(McViewPropertyDispID.mcViewDispIDScroll)
        End Sub

        Public Sub GetPanScroll(ByRef pan As Point, ByRef scroll As Point)
            pan = _pan
            scroll = _scroll
        End Sub

        ''' <summary>The view's pan and scroll (image pixels) as the control's offset.</summary>
        Protected Overrides Sub OnPanScrollChanged()
            _scroll = New Point(CInt(Pan * _mag), CInt(Scroll * _mag))
            MyBase.OnPanScrollChanged()
        End Sub

        Private Sub Changed(ByVal id As McViewPropertyDispID)
            OnPropertyChanged(id)
        End Sub

        ''' <summary>Tells of a change as the control (first: its view's frame follows there), then as the viewer object (McView).</summary>
        Protected Overrides Sub OnPropertyChanged(ByVal id As mcViewPropertyDispID)
            RaiseEvent PropertyChanged(Me, New _IMcViewEvents_PropertyChangedEvent With {.lPropertyDispID = id})
            MyBase.OnPropertyChanged(id)
        End Sub

        ''' <summary>A point of the control in image coordinates.</summary>
        Public Overrides Sub MapZoomedToImage(ByVal zoomed As LONGPOINT, ByRef image As SINGLEPOINT)
            image.x = CSng((zoomed.x + _scroll.X) / _mag)
            image.y = CSng((zoomed.y + _scroll.Y) / _mag)
        End Sub

        ''' <summary>Image coordinates (x, y pairs) in control coordinates.</summary>
        Public Sub MapImageToZoomed(ByVal image As Integer(), ByRef zoomed As Object, ByVal round As Boolean, ByVal mode As mcViewZoomMappingMode)
            Dim z(image.Length - 1) As Integer
            For i As Integer = 0 To image.Length - 1
                z(i) = CInt(image(i) * _mag - If(i Mod 2 = 0, _scroll.X, _scroll.Y))
            Next
            zoomed = z
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(ColorTranslator.FromOle(Display.FillColors(mcWhichFillColors.mcFillColorBackground)))
            e.Graphics.TranslateTransform(-_scroll.X, -_scroll.Y)
            If Display.Image IsNot Nothing Then
                Using b As Bitmap = Display.Render()
                    e.Graphics.DrawImage(b, 0, 0)
                End Using
            End If
            e.Graphics.ScaleTransform(CSng(_mag), CSng(_mag))
            For Each ov As McGraphOverlay In ShownOverlays()
                ov.Draw(e.Graphics)
            Next
        End Sub

        ''' <summary>The viewer's code of a mouse button (mcMouseButtonConstants): left 1, right 2, middle 16.</summary>
        Private Shared Function ButtonCode(ByVal b As MouseButtons) As Integer
            Return If((b And MouseButtons.Left) <> 0, 1, 0) Or If((b And MouseButtons.Right) <> 0, 2, 0) Or If((b And MouseButtons.Middle) <> 0, 16, 0)
        End Function

        Private Function ToImage(ByVal e As MouseEventArgs) As SINGLEPOINT
            Dim p As SINGLEPOINT
            MapZoomedToImage(New LONGPOINT With {.x = e.X, .y = e.Y}, p)
            Return p
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            RaiseEvent MouseDownEvent(Me, New _IMcViewEvents_MouseDownEvent With {.lMouseButton = ButtonCode(e.Button), .lMouseX = e.X, .lMouseY = e.Y})
            RaiseViewMouse(0, ButtonCode(e.Button), 0, e.X, e.Y, False)
            If e.Button <> MouseButtons.Left Then Return
            Dim p As SINGLEPOINT = ToImage(e)
            For Each ov As McGraphOverlay In ShownOverlays()
                ov.MouseDown(p.x, p.y)
            Next
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            RaiseEvent MouseMoveEvent(Me, New _IMcViewEvents_MouseMoveEvent With {.lMouseButton = ButtonCode(e.Button), .lMouseX = e.X, .lMouseY = e.Y})
            RaiseViewMouse(1, ButtonCode(e.Button), 0, e.X, e.Y, False)
            If e.Button <> MouseButtons.Left Then Return
            Dim p As SINGLEPOINT = ToImage(e)
            For Each ov As McGraphOverlay In ShownOverlays()
                ov.MouseMove(p.x, p.y)
            Next
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            RaiseEvent MouseUpEvent(Me, New _IMcViewEvents_MouseUpEvent(ButtonCode(e.Button), 0, e.X, e.Y, False))
            Dim p As SINGLEPOINT = ToImage(e)
            For Each ov As McGraphOverlay In ShownOverlays()
                If e.Button = MouseButtons.Left Then ov.MouseUp(p.x, p.y)
            Next
            RaiseViewMouse(2, ButtonCode(e.Button), 0, e.X, e.Y, False)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            RaiseEvent KeyDownEvent(Me, New _IMcViewEvents_KeyDownEvent With {.lKeyCode = e.KeyCode, .lShift = CInt(e.Modifiers) >> 16})
            If e.KeyCode = Keys.Delete Then
                For Each ov As McGraphOverlay In ShownOverlays()
                    ov.DeleteSelected()
                Next
            End If
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            MyBase.OnLeave(e)
            RaiseEvent Deactivate(Me, New _IMcViewEvents_DeactivateEvent())
        End Sub

        ''' <summary>True shows the image's active frame as it changes.</summary>
        Public Property TrackActiveFrame As Boolean

        ''' <summary>Scrolls so that the image point (x, y) is at the view's top left.</summary>
        Public Sub SetPanScroll(ByVal x As Single, ByVal y As Single)
            SetPanScroll(Point.Empty, New Point(CInt(x * _mag), CInt(y * _mag)))
        End Sub

        ''' <summary>The overlays the view shows: its own and those made on the image it displays.</summary>
        Public Function ShownOverlays() As List(Of McGraphOverlay)
            Dim all As New List(Of McGraphOverlay)(Overlays)
            If Display.Image IsNot Nothing Then all.AddRange(Display.Image.GraphOverlays.Where(Function(o) o.Visible AndAlso Not all.Contains(o)))
            Return all
        End Function

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            If e.Button <> MouseButtons.Left Then Return
            Dim p As SINGLEPOINT = ToImage(e)
            For Each ov As McGraphOverlay In ShownOverlays()
                ov.DoubleClick(p.x, p.y)
            Next
        End Sub
    End Class
End Namespace
