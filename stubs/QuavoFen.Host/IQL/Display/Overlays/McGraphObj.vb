' Stand-in for the display's graphic object: a rectangle of geometry on an overlay (its near
' and far corner handles), with style flags, selection, colours, text and font, user data and a
' text label.
Imports System.Drawing
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager

Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObj
        Implements IMcGraphObjRect2, IMcGraphObj

        Friend _overlay As McGraphOverlay
        Private _style As mcGraphObjStyle = mcGraphObjStyle.mcGOCanBeSelected Or mcGraphObjStyle.mcGOCanBeMoved Or mcGraphObjStyle.mcGOCanBeResized Or mcGraphObjStyle.mcObjVisible
        Protected L, T, R, B As Single

        ''' <summary>The overlay the object belongs to.</summary>
        Public Property Overlay As McGraphOverlay Implements IMcGraphObj2.Overlay
            Get
                Return _overlay
            End Get
            Friend Set(ByVal value As McGraphOverlay)
                _overlay = value
            End Set
        End Property

        Public Property UserData As Object Implements IMcGraphObj2.UserData, IMcGraphObj.UserData
        Public Property Layer As Integer Implements IMcGraphObj2.Layer
        Public Property Square As Boolean
        Public Property FillStyle As mcGraphObjFillStyle Implements IMcGraphObjRect2.FillStyle
        Public Property BorderColor As Integer = &HFFFF Implements IMcGraphObjRect2.BorderColor
        Public Property FillColor As Integer Implements IMcGraphObjRect2.FillColor
        Public Property Opacity As Integer = 100 Implements IMcGraphObjRect2.Opacity, IMcGraphObj.Opacity
        Public Property BorderWidth As Integer = 1

        ''' <summary>The bounding box: left, top, right, bottom.</summary>
        Public Sub GetBounds(ByRef left As Object, ByRef top As Object, ByRef right As Object, ByRef bottom As Object)
            left = Math.Min(Near.X, Far.X)
            top = Math.Min(Near.Y, Far.Y)
            right = Math.Max(Near.X, Far.X)
            bottom = Math.Max(Near.Y, Far.Y)
        End Sub


        Private ReadOnly _lineEndings As New Dictionary(Of mcGraphObjWhichEnd, mcGraphObjLineEnding)

        ''' <summary>The line ending drawn at an end of the object (setting both ends sets each).</summary>
        Public Property LineEnding(ByVal which As mcGraphObjWhichEnd) As mcGraphObjLineEnding Implements IMcGraphObj.LineEnding
            Get
                Dim e As mcGraphObjLineEnding
                Return If(_lineEndings.TryGetValue(which, e), e, mcGraphObjLineEnding.mcGraphObjLineEnding_None)
            End Get
            Set(ByVal value As mcGraphObjLineEnding)
                _lineEndings(which) = value
                If which = mcGraphObjWhichEnd.mcGraphObjWhichEnd_Both OrElse which = mcGraphObjWhichEnd.mcGraphObjWhichEndBoth Then
                    _lineEndings(mcGraphObjWhichEnd.mcgoweStartEnd) = value
                    _lineEndings(mcGraphObjWhichEnd.mcgoweEndEnd) = value
                End If
            End Set
        End Property

        ' ---- Class, handles, border and label (members the capture region selection calls). ----
        Public Property ZoomWithImage As Boolean = True
        Public Property ZoomWithImageLimit As Double

        Public ReadOnly Property ClassName As String Implements IMcGraphObj.ClassName
            Get
                Return Me.GetType().Name
            End Get
        End Property

        Public Property Style(ByVal mask As mcGraphObjStyle) As mcGraphObjStyle Implements IMcGraphObj2.Style, IMcGraphObj.Style
            Get
                Return _style And mask
            End Get
            Set(ByVal value As mcGraphObjStyle)
                _style = (_style And Not mask) Or (value And mask)
                _overlay?.Changed()
            End Set
        End Property

        Private _selected As Boolean
        ''' <summary>Selecting or deselecting raises the overlay's ObjectSelected or ObjectDeselected.</summary>
        Public Property Selected As Boolean Implements IMcGraphObj.Selected
            Get
                Return _selected
            End Get
            Set(ByVal value As Boolean)
                If _selected = value Then Return
                _selected = value
                If _overlay Is Nothing Then Return
                If value Then _overlay.OnSelected(Me) Else _overlay.OnDeselected(Me)
                _overlay.Changed()
            End Set
        End Property

        Public ReadOnly Property DrawingOrder As Integer
            Get
                Return If(_overlay Is Nothing, -1, _overlay.Objects.IndexOf(Me))
            End Get
        End Property


        Public ReadOnly Property Bounds As RectangleF
            Get
                Return RectangleF.FromLTRB(Math.Min(L, R), Math.Min(T, B), Math.Max(L, R), Math.Max(T, B))
            End Get
        End Property

        ''' <summary>
        ''' Handle 1 is the top-left corner, then clockwise: 3 top-right, 5 bottom-right, 7 bottom-left; even handles are edges.
        ''' An object that does not zoom with the image (ZoomWithImage False) gives and takes its handles at their distance
        ''' from its top-left corner in view pixels, that is times the magnification of its overlay's view.
        ''' </summary>
        Public Sub GetHandle(ByVal handle As Integer, ByRef x As Single, ByRef y As Single)
            GetImageHandle(handle, x, y)
            Dim m As Double = ExtentScale()
            x = CSng(L + (x - L) * m) : y = CSng(T + (y - T) * m)
        End Sub

        ''' <summary>A handle in image pixels (as the overlay's own tools work).</summary>
        Friend Sub GetImageHandle(ByVal handle As Integer, ByRef x As Single, ByRef y As Single)
            Select Case handle
                Case 1 : x = L : y = T
                Case 2 : x = (L + R) / 2 : y = T
                Case 3 : x = R : y = T
                Case 4 : x = R : y = (T + B) / 2
                Case 5 : x = R : y = B
                Case 6 : x = (L + R) / 2 : y = B
                Case 7 : x = L : y = B
                Case Else : x = L : y = (T + B) / 2
            End Select
        End Sub

        Public Sub SetHandle(ByVal handle As Integer, ByVal x As Single, ByVal y As Single, Optional ByVal snap As Boolean = False, Optional ByVal notify As Boolean = False) Implements IMcGraphObj2.SetHandle
            PlaceHandle(handle, x, y, ExtentScale())
        End Sub

        Friend Sub SetImageHandle(ByVal handle As Integer, ByVal x As Single, ByVal y As Single)
            PlaceHandle(handle, x, y, 1)
        End Sub

        ''' <summary>Sets a handle given at m times its distance from the top-left corner.</summary>
        Private Sub PlaceHandle(ByVal handle As Integer, ByVal x As Single, ByVal y As Single, ByVal m As Double)
            R = CSng(L + (R - L) * m) : B = CSng(T + (B - T) * m)
            Select Case handle
                Case 1 : L = x : T = y
                Case 2 : T = y
                Case 3 : R = x : T = y
                Case 4 : R = x
                Case 5 : R = x : B = y
                Case 6 : B = y
                Case 7 : L = x : B = y
                Case Else : L = x
            End Select
            R = CSng(L + (R - L) / m) : B = CSng(T + (B - T) / m)
            _overlay?.Changed()
        End Sub

        ''' <summary>The view pixels a pixel of the object's extent takes as its handles give it: 1 for an object that zooms with the image.</summary>
        Private Function ExtentScale() As Double
            Dim view As QuavoFen.IQL.Display.Viewer.McView = If(ZoomWithImage OrElse _overlay Is Nothing, Nothing, _overlay.Views.OfType(Of QuavoFen.IQL.Display.Viewer.McView)().FirstOrDefault())
            Return If(view Is Nothing OrElse view.Magnification <= 0, 1, view.Magnification)
        End Function

        ''' <summary>What a move of the object also moves (by dx, dy): the feature it shows, as the engine's displayed features follow their objects.</summary>
        Friend Property Follower As Action(Of Single, Single)

        ''' <summary>Moves the object so that its top-left corner is at x, y.</summary>
        Public Sub SetPosition(ByVal x As Single, ByVal y As Single, Optional ByVal snap As Boolean = False, Optional ByVal notify As Boolean = False)
            Dim w As Single = R - L, h As Single = B - T
            If Follower IsNot Nothing Then Follower.Invoke(x - L, y - T)
            L = x : T = y : R = x + w : B = y + h
            _overlay?.Changed()
        End Sub

        Public Sub GetBounds(ByRef left As Single, ByRef top As Single, ByRef right As Single, ByRef bottom As Single) Implements IMcGraphObj2.GetBounds
            Dim r As RectangleF = Bounds
            left = r.Left : top = r.Top : right = r.Right : bottom = r.Bottom
        End Sub

        Public Sub GetCenter(ByRef x As Single, ByRef y As Single) Implements IMcGraphObj2.GetCenter
            x = (L + R) / 2 : y = (T + B) / 2
        End Sub

        ''' <summary>The four corners: 0 top-left, 1 top-right, 2 bottom-right, 3 bottom-left.</summary>
        Public Sub GetPoints(ByVal which As Integer, ByRef points() As LONGPOINT) Implements IMcGraphObj2.GetPoints
            Dim r As RectangleF = Bounds
            ReDim points(3)
            points(0) = New LONGPOINT With {.x = CInt(r.Left), .y = CInt(r.Top)}
            points(1) = New LONGPOINT With {.x = CInt(r.Right), .y = CInt(r.Top)}
            points(2) = New LONGPOINT With {.x = CInt(r.Right), .y = CInt(r.Bottom)}
            points(3) = New LONGPOINT With {.x = CInt(r.Left), .y = CInt(r.Bottom)}
        End Sub

        ''' <summary>The group that holds the object, or Nothing.</summary>
        Public Function MemberOfGroup(ByVal type As McGraphObjGroupType) As McGraphObjGroup
            If _overlay Is Nothing Then Return Nothing
            Return _overlay.Objects.OfType(Of McGraphObjGroup)().FirstOrDefault(Function(g) g.Members.Contains(Me))
        End Function

        Public Sub NotifyCreationComplete() Implements IMcGraphObjRect2.NotifyCreationComplete
            _complete = True
            _overlay?.Changed()
        End Sub

        ''' <summary>Takes the object off its overlay; ObjectAboutToBeDeleted is raised first.</summary>
        Public Sub Remove(Optional ByVal notify As Boolean = True) Implements IMcGraphObjRect2.Remove
            If _overlay Is Nothing Then Return
            Style(mcGraphObjStyle.mcGraphObjStyleBeingDestroyed) = mcGraphObjStyle.mcGraphObjStyleBeingDestroyed
            Dim ov As McGraphOverlay = _overlay
            ov.OnAboutToBeDeleted(Me)
            For Each g As McGraphObjGroup In ov.Objects.OfType(Of McGraphObjGroup)()
                g.Members.Remove(Me)
            Next
            ov.Objects.Remove(Me)
            _overlay = Nothing
            ov.Changed()
        End Sub

        Friend Overridable Sub Draw(ByVal g As Graphics)
            Dim r As RectangleF = Bounds
            If FillStyle = mcGraphObjFillStyle.mcGraphObjFillStyleSolidColor Then
                Using br As New SolidBrush(Color.FromArgb(CInt(255 * Opacity / 100), ColorTranslator.FromOle(FillColor)))
                    g.FillRectangle(br, r)
                End Using
            ElseIf FillStyle = mcGraphObjFillStyle.mcGraphObjFillPatStripes Then
                Using br As New Drawing2D.HatchBrush(Drawing2D.HatchStyle.WideUpwardDiagonal, Color.FromArgb(CInt(255 * Opacity / 100), ColorTranslator.FromOle(FillColor)), Color.Transparent)
                    g.FillRectangle(br, r)
                End Using
            End If
            Using p As New Pen(ColorTranslator.FromOle(BorderColor), BorderWidth)
                g.DrawRectangle(p, r.X, r.Y, r.Width, r.Height)
            End Using
        End Sub

        ''' <summary>Draws a selected object's eight handles: white squares of 6 view pixels edged in black.</summary>
        Friend Sub DrawHandles(ByVal g As Graphics)
            Dim s As Single = 6 / g.Transform.Elements(0)
            Using p As New Pen(Color.Black, s / 6)
                For h As Integer = 1 To 8
                    Dim x, y As Single
                    GetImageHandle(h, x, y)
                    g.FillRectangle(Brushes.White, x - s / 2, y - s / 2, s, s)
                    g.DrawRectangle(p, x - s / 2, y - s / 2, s, s)
                Next
            End Using
        End Sub

        Friend Sub DrawLabel(ByVal g As Graphics)
            If _label Is Nothing OrElse String.IsNullOrEmpty(_label.Text) OrElse Style(mcGraphObjStyle.mcObjInvisible) <> 0 Then Return
            Using f As Font = If(QuavoFen.Utilities.Interop.McCOMFontSupport.GetFont(TryCast(_label.Font, stdole.IFontDisp)), New Font("Arial", 10)), br As New SolidBrush(ColorTranslator.FromOle(_label.TextColor))
                g.DrawString(_label.Text, f, br, Bounds.Location)
            End Using
        End Sub

        Public Property TextColor As Integer
        Public Property AutoSize As Boolean
        Public Property WordBreak As Boolean
        Public Overridable Property Text As String = ""
        Public Property Font As Object = New McStdFont()
        ''' <summary>True once the object is complete (NotifyCreationComplete).</summary>
        Public ReadOnly Property IsComplete As Boolean
            Get
                Return _complete
            End Get
        End Property
        Private _complete As Boolean

        ''' <summary>The near corner (handle 1).</summary>
        Public Property Near As PointF
            Get
                Return New PointF(L, T)
            End Get
            Set(ByVal value As PointF)
                L = value.X : T = value.Y
            End Set
        End Property

        ''' <summary>The far corner (handle 5).</summary>
        Public Property Far As PointF
            Get
                Return New PointF(R, B)
            End Get
            Set(ByVal value As PointF)
                R = value.X : B = value.Y
            End Set
        End Property

        ''' <summary>The size: of the text in its font for an auto-sized text, else between the handles.</summary>
        Public Overridable Sub GetSize(ByRef width As Single, ByRef height As Single)
            width = Math.Abs(R - L)
            height = Math.Abs(B - T)
        End Sub

        ' ---- Class, handles, border and label (members the capture region selection calls). ----

        Public Property BorderStyle As mcGraphObjBorderStyle = mcGraphObjBorderStyle.mcGraphObjBorderSolid


        Private _label As McGraphObjText

        ''' <summary>The label, made when it is first asked for.</summary>
        Public ReadOnly Property LabelObject As McGraphObjText Implements IMcGraphObj.LabelObject
            Get
                If _label Is Nothing Then _label = New McGraphObjText()
                Return _label
            End Get
        End Property

        ''' <summary>Copies the look of another object (a template).</summary>
        Friend Sub CopyLookFrom(ByVal t As McGraphObj)
            ZoomWithImage = t.ZoomWithImage
            ZoomWithImageLimit = t.ZoomWithImageLimit
            FillColor = t.FillColor
            FillStyle = t.FillStyle
            Opacity = t.Opacity
            BorderStyle = t.BorderStyle
            BorderColor = t.BorderColor
            BorderWidth = t.BorderWidth
            Style(mcGraphObjStyle.mcGraphObjStyleAll) = t.Style(mcGraphObjStyle.mcGraphObjStyleAll)
        End Sub

        ''' <summary>The position (the near corner) of the object.</summary>
        Public Sub GetPosition(ByRef x As Single, ByRef y As Single)
            x = L : y = T
        End Sub

        ''' <summary>Whether the object's bounds meet the rectangle.</summary>
        Public Function Intersects(ByVal left As Single, ByVal top As Single, ByVal right As Single, ByVal bottom As Single) As Boolean Implements IMcGraphObj.Intersects
            Return Bounds.IntersectsWith(RectangleF.FromLTRB(Math.Min(left, right), Math.Min(top, bottom), Math.Max(left, right), Math.Max(top, bottom)))
        End Function
    End Class
End Namespace
