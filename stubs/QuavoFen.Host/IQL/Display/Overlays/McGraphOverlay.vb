' Stand-in for the display's graphic overlay of an image: a named list of the graphic objects
' drawn over the image in its views, with the select tool (click selects, drag moves, handle drag resizes, a box dragged
' from a free spot selects the objects inside it, Delete removes)
' and drawing tools (drag draws a new object; the polygon tool adds a corner a click, along the edges with auto-trace, and ends with a double click;
' the pick-points tool takes the clicks); each step raises the overlay's events.
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphOverlay
        Implements IMcGraphOverlay2, IMcGraphOverlayEx, IEnumerable(Of McGraphObj)

        Public Event ObjectAboutToBeDeleted(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj)
        Public Event ObjectCreated(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj)
        Public Event ObjectDeselected(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj, ByVal SelectedIndex As Integer)
        Public Event ObjectDragged(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj)
        Public Event ObjectHandleDragged(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj, ByVal Handle As Integer)
        Public Event ObjectHandleMoved(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj, ByVal Handle As Integer)
        Public Event ObjectMoved(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj)
        Public Event ObjectSelected(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj)

        Friend ReadOnly Objects As New List(Of McGraphObj)
        Private ReadOnly _templates As New Dictionary(Of String, McGraphObj)
        Private _filter As McGraphOverlayEnumWhat = McGraphOverlayEnumWhat.mcGraphOverlayEnumWhatGraphObjs
        Private _options As McGraphOverlayOptionFlags

        Public Sub New(ByVal name As String, Optional ByVal image As McImage = Nothing)
            Me.Name = name
            Me.Image = image
            Views = New McOverlayViews(Me)
            If image IsNot Nothing Then image.GraphOverlays.Add(Me)
        End Sub

        Public Property Name As String
        Private _visible As Boolean = True
        ''' <summary>Whether the views draw the overlay; a change redraws them.</summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                Changed()
            End Set
        End Property
        Public ReadOnly Property Image As McImage
        ''' <summary>The views (viewer controls) that show the overlay.</summary>
        Public ReadOnly Property Views As McOverlayViews
        Public Property SnapToGrid As Integer
        ''' <summary>The tool in use (McGraphToolSelect selects and moves objects).</summary>
        Public Property Tool As String = "McGraphToolSelect"
        Public Property ToolClass As String = ""

        Public Property OptionFlags(ByVal mask As McGraphOverlayOptionFlags) As McGraphOverlayOptionFlags Implements IMcGraphOverlayEx.OptionFlags
            Get
                Return _options And mask
            End Get
            Set(ByVal value As McGraphOverlayOptionFlags)
                _options = (_options And Not mask) Or (value And mask)
            End Set
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Objects.Count
            End Get
        End Property

        Public ReadOnly Property SelectedCount As Integer
            Get
                Return Objects.Where(Function(o) o.Selected).Count()
            End Get
        End Property

        ''' <summary>The template whose settings new objects of the class take.</summary>
        Public ReadOnly Property Template(ByVal className As String) As McGraphObj
            Get
                If Not _templates.ContainsKey(className) Then _templates(className) = Create(className)
                Return _templates(className)
            End Get
        End Property

        Private Shared Function Create(ByVal className As String) As McGraphObj
            Select Case className
                Case "McGraphObjRect" : Return New McGraphObjRect()
                Case "McGraphObjBitmap" : Return New McGraphObjBitmap()
                Case "McGraphObjGroup" : Return New McGraphObjGroup()
                Case "McGraphObjPoly" : Return New McGraphObjPoly()
                Case "McGraphObjText" : Return New McGraphObjText()
                Case "McGraphObjPoint" : Return New McGraphObjPoint()
                Case "McGraphObjEllipse" : Return New McGraphObjEllipse()
                Case "McGraphObjCircle" : Return New McGraphObjCircle()
                Case "McGraphObjLine" : Return New McGraphObjPoly()
                Case "McGraphObjRRect" : Return New McGraphObjRect()
                Case "McGraphObj" : Return New McGraphObj()
            End Select
            Throw New ArgumentException("No graphic object class " & className)
        End Function

        ''' <summary>Adds a new object of the class, on top, with the class template's look.</summary>
        Public Function Add(ByVal className As String, Optional ByVal layer As Integer = 0, Optional ByVal delayCreation As Object = False) As McGraphObj Implements IMcGraphOverlay2.Add
            Dim o As McGraphObj = Create(className)
            If _templates.ContainsKey(className) Then
                Dim t As McGraphObj = _templates(className)
                o.Style(CType(-1, mcGraphObjStyle)) = t.Style(CType(-1, mcGraphObjStyle))
                o.FillStyle = t.FillStyle
                o.BorderColor = t.BorderColor
            End If
            o.Layer = layer
            o._overlay = Me
            Objects.Add(o)
            Changed()
            Return o
        End Function

        Public Sub MoveToFront(ByVal obj As McGraphObj) Implements IMcGraphOverlay2.MoveToFront
            If Objects.Remove(obj) Then Objects.Add(obj)
            Changed()
        End Sub

        Public Sub RemoveAll(Optional ByVal notify As Boolean = True)
            For Each o As McGraphObj In Objects.ToList()
                o.Remove(notify)
            Next
        End Sub

        Public Sub Deselect()
            For Each o As McGraphObj In Objects.Where(Function(x) x.Selected).ToList()
                o.Selected = False
            Next
        End Sub

        ''' <summary>Chooses the tool: "McGraphToolSelect", or a drawing tool for a class of object.</summary>
        ''' <summary>The features whose auto-display overlay this is: a drawing tool chosen on it puts it on their image, and what is drawn on it becomes their features.</summary>
        Friend Property AutoDisplayOf As QuavoFen.IQL.Features.McFeatures

        Public Function SelectTool(ByVal toolName As String, Optional ByVal className As String = "", Optional ByVal templateId As Integer = 0) As Boolean
            If className <> "" AndAlso AutoDisplayOf IsNot Nothing AndAlso _Image Is Nothing AndAlso AutoDisplayOf.Image IsNot Nothing Then
                _Image = AutoDisplayOf.Image
                _Image.GraphOverlays.Add(Me)
                FeatureContainers.Add(AutoDisplayOf)
            End If
            Tool = toolName
            ToolClass = className
            _toolObjectClass = className
            _toolTemplate = templateId
            _pickTool = If(toolName = McPickPointsTool.ProgId, New McPickPointsTool(Me), Nothing)
            Return True
        End Function

        ''' <summary>Sets which objects the next enumeration gives (the selected ones, or all).</summary>
        Public Sub SetEnumFilter(ByVal what As McGraphOverlayEnumWhat, Optional ByVal className As String = "", Optional ByVal layer As Integer = -1)
            _filter = what
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of McGraphObj) Implements IEnumerable(Of McGraphObj).GetEnumerator
            Dim sel As Boolean = (_filter And McGraphOverlayEnumWhat.mcGOEnumFilterSelected) <> 0
            Return Objects.Where(Function(o) Not sel OrElse o.Selected).ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        ''' <summary>The object at a position counted from 1.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As McGraphObj
            Get
                Return If(index >= 1 AndAlso index <= Objects.Count, Objects(index - 1), Nothing)
            End Get
        End Property

        Public Sub Remove(ByVal o As McGraphObj)
            o.Remove(True)
        End Sub

        Public Event ToolDeselected(ByVal Overlay As McGraphOverlay, ByVal Tool As Object, ByVal GraphObjClassName As String, ByVal TemplateID As Integer)

        ''' <summary>Moves an object (as a user drags it) and tells of it.</summary>
        Public Sub MoveObject(ByVal o As McGraphObj, ByVal x As Single, ByVal y As Single)
            o.SetPosition(x, y, True, False)
            RaiseEvent ObjectMoved(Me, o)
        End Sub

        ''' <summary>Moves a handle of an object (as a user drags it) and tells of it.</summary>
        Public Sub MoveHandle(ByVal o As McGraphObj, ByVal handle As Integer, ByVal x As Single, ByVal y As Single)
            o.SetImageHandle(handle, x, y)
            RaiseEvent ObjectHandleMoved(Me, o, handle)
        End Sub

        ' ---- Templates, drawing tool and the events of drawing (members the capture region selection calls). ----

        Public Sub New()
            Me.New("")
        End Sub

        Private _toolObjectClass As String
        Private _toolTemplate As Integer

        Public Property NotifyContext As Integer

        ''' <summary>The template that new objects of the class take their look from.</summary>
        Public ReadOnly Property Template(ByVal className As String, ByVal index As Integer) As McGraphObj
            Get
                Return Template(className)
            End Get
        End Property

        ''' <summary>The drawing tool in use (Nothing when none).</summary>
        Public ReadOnly Property ActiveTool As IMcGraphToolServer
            Get
                If String.IsNullOrEmpty(Tool) AndAlso String.IsNullOrEmpty(_toolObjectClass) Then Return Nothing
                If _pickTool IsNot Nothing Then Return _pickTool
                Return New ToolServer(Me, If(String.IsNullOrEmpty(Tool), _toolObjectClass.Replace("McGraphObj", "McGraphTool"), Tool))
            End Get
        End Property

        ''' <summary>What the drawing tool does when the user drags from one corner to the other: adds the object and raises ObjectCreated.</summary>
        Public Function DrawWithTool(ByVal x0 As Single, ByVal y0 As Single, ByVal x1 As Single, ByVal y1 As Single) As McGraphObj
            If String.IsNullOrEmpty(_toolObjectClass) Then Return Nothing
            Dim o As McGraphObj = Add(_toolObjectClass)
            o.CopyLookFrom(Template(_toolObjectClass, _toolTemplate))
            o.SetImageHandle(mcHandleNumber.mcHandleNearCorner, Math.Min(x0, x1), Math.Min(y0, y1))
            o.SetImageHandle(mcHandleNumber.mcHandleFarCorner, Math.Max(x0, x1), Math.Max(y0, y1))
            RaiseCreated(o)
            Return o
        End Function

        Public Event ObjectPropertyChanged(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj, ByVal propertyId As Integer)
        Public Event MoveSelected(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj, ByVal AboutToMove As Integer)
        Public Event ToolSelected(ByVal Overlay As McGraphOverlay, ByVal Tool As Object, ByVal GraphObjClassName As String, ByVal TemplateID As Integer)

        ''' <summary>A user finished drawing an object with the active tool: it is added and told of.</summary>
        Public Function CompleteDrawing(ByVal typeName As String, ByVal near As Drawing.PointF, ByVal far As Drawing.PointF) As McGraphObj
            Dim o As McGraphObj = Add(typeName)
            o.Near = near
            o.Far = far
            o.NotifyCreationComplete()
            RaiseCreated(o)
            Return o
        End Function

        Private Class ToolServer
            Implements IMcGraphToolServer
            Private ReadOnly _overlay As McGraphOverlay

            Public Sub New(ByVal overlay As McGraphOverlay, ByVal toolClass As String)
                _overlay = overlay
                ToolClassName = toolClass
            End Sub

            Public ReadOnly Property ActiveOverlay As McGraphOverlay Implements IMcGraphToolServer.ActiveOverlay
                Get
                    Return _overlay
                End Get
            End Property

            Public ReadOnly Property ToolClassName As String Implements IMcGraphToolServer.ToolClassName

            Public ReadOnly Property ActiveClassName As String Implements IMcGraphToolServer.ActiveClassName
                Get
                    Return _overlay.ToolClass
                End Get
            End Property

            Private _flags As Integer
            Private ReadOnly _data As New Dictionary(Of Integer, Object)
            Private _asked As Integer
            Private Const AutoTraceWord As Integer = -1988531967

            ''' <summary>Setting -1 (or a mask) selects the command; reading a mask tells which of its bits are set.</summary>
            Public Property CommandFlags(ByVal mask As Integer) As Integer Implements IMcGraphToolServer.CommandFlags
                Get
                    Return _flags And mask
                End Get
                Set(ByVal value As Integer)
                    ' A word with no mask asks for a tool object: the polygon tool's auto-trace helper.
                    If mask = 0 Then _asked = value
                    _flags = (_flags And Not mask) Or (value And mask)
                End Set
            End Property

            ''' <summary>The data of the selected command (what was last given for it).</summary>
            Public Property CommandData As Object Implements IMcGraphToolServer.CommandData
                Get
                    Dim v As Object = Nothing
                    If _asked = AutoTraceWord AndAlso _overlay.ToolClass = "McGraphObjPoly" Then Return _overlay.AutoTrace
                    _data.TryGetValue(_flags, v)
                    Return v
                End Get
                Set(ByVal value As Object)
                    _data(_flags) = value
                End Set
            End Property
        End Class

        ''' <summary>A user selected an object (a click with the selection tool).</summary>
        Public Sub SelectObject(ByVal o As McGraphObj)
            o.Selected = True
        End Sub

        Friend Sub OnSelected(ByVal o As McGraphObj)
            RaiseEvent ObjectSelected(Me, o)
        End Sub

        Friend Sub OnDeselected(ByVal o As McGraphObj)
            RaiseEvent ObjectDeselected(Me, o, 0)
        End Sub

        Friend Sub OnAboutToBeDeleted(ByVal o As McGraphObj)
            RaiseEvent ObjectAboutToBeDeleted(Me, o)
        End Sub

        ''' <summary>Redraws the views, and those of the image it is made on.</summary>
        Friend Sub Changed()
            _Image?.OnOverlayChanged()
            For Each v As Object In Views
                TryCast(v, System.Windows.Forms.Control)?.Invalidate()
            Next
        End Sub

        ''' <summary>Draws the objects, bottom first (a selected one with its handles), then their labels.</summary>
        Public Sub Draw(ByVal g As Graphics)
            For Each o As McGraphObj In Objects.ToList()
                If o.Style(mcGraphObjStyle.mcObjVisible) <> 0 Then o.Draw(g)
                If o.Selected AndAlso o.Style(mcGraphObjStyle.mcObjVisible) <> 0 Then o.DrawHandles(g)
            Next
            For Each o As McGraphObj In Objects.ToList()
                o.DrawLabel(g)
            Next
            If _boxing Then g.DrawRectangle(Pens.White, Box.X, Box.Y, Box.Width, Box.Height)
        End Sub

#Region "User interaction (image coordinates)"
        Private _dragObj As McGraphObj
        Private _dragHandle As Integer
        Private _dragFrom As PointF
        Private _dragged As Boolean
        ''' <summary>The select tool's box: dragged from _dragFrom (a spot off every object) to _boxTo.</summary>
        Private _boxing As Boolean, _boxTo As PointF

        Private ReadOnly Property Box As RectangleF
            Get
                Return RectangleF.FromLTRB(Math.Min(_dragFrom.X, _boxTo.X), Math.Min(_dragFrom.Y, _boxTo.Y), Math.Max(_dragFrom.X, _boxTo.X), Math.Max(_dragFrom.Y, _boxTo.Y))
            End Get
        End Property

        ''' <summary>The top object at a point (its bounds within 3 pixels: a horizontal line or a point has no height).</summary>
        Public Function HitTest(ByVal x As Single, ByVal y As Single) As McGraphObj
            For i As Integer = Objects.Count - 1 To 0 Step -1
                Dim o As McGraphObj = Objects(i)
                If Not TypeOf o Is McGraphObjGroup AndAlso o.Style(mcGraphObjStyle.mcObjVisible) <> 0 AndAlso o.Intersects(x - 3, y - 3, x + 3, y + 3) Then Return o
            Next
            Return Nothing
        End Function

        Public Sub MouseDown(ByVal x As Single, ByVal y As Single)
            If _picker IsNot Nothing AndAlso Tool = GetType(McZoomedPickerTool).FullName Then
                _picker.Pick(CInt(x), CInt(y))
                Return
            End If
            If _pickTool IsNot Nothing Then
                _pickTool.Click(x, y)
                Return
            End If
            _dragged = False
            _dragFrom = New PointF(x, y)
            _boxTo = _dragFrom
            _boxing = False
            If Tool <> "McGraphToolSelect" AndAlso ToolClass = "McGraphObjPoly" Then
                ' The polygon tool: each press adds a corner (a double click ends the object).
                If _poly Is Nothing Then
                    _poly = CType(Add(ToolClass), McGraphObjPoly)
                    _poly.Closed = CType(Template(ToolClass), McGraphObjPoly).Closed
                End If
                If _poly.Points.Count > 0 AndAlso _poly.Points.Last() <> New PointF(x, y) AndAlso AutoTrace.Tracing AndAlso Image IsNot Nothing Then
                    _poly.Points.AddRange(AutoTrace.Trace(Image.Bitmaps(Image.ActiveFrameIndex), _poly.Points.Last(), New PointF(x, y)))
                ElseIf _poly.Points.Count = 0 OrElse _poly.Points.Last() <> New PointF(x, y) Then
                    _poly.Points.Add(New PointF(x, y))
                End If
                Changed()
                _dragObj = Nothing
                Return
            End If
            If Tool <> "McGraphToolSelect" AndAlso ToolClass <> "" Then
                _dragObj = Add(ToolClass)
                _dragObj.CopyLookFrom(Template(ToolClass))
                _dragObj.SetImageHandle(1, x, y)
                _dragObj.SetImageHandle(5, x, y)
                _dragHandle = -1
                Return
            End If
            ' A handle of a selected resizable object starts a resize.
            For Each o As McGraphObj In Objects.Where(Function(s) s.Selected AndAlso s.Style(mcGraphObjStyle.mcGOCanBeResized) <> 0)
                For h As Integer = 1 To 8
                    Dim hx, hy As Single
                    o.GetImageHandle(h, hx, hy)
                    If Math.Abs(hx - x) <= 3 AndAlso Math.Abs(hy - y) <= 3 Then
                        _dragObj = o
                        _dragHandle = h
                        Return
                    End If
                Next
            Next
            Dim hit As McGraphObj = HitTest(x, y)
            If hit Is Nothing OrElse Not hit.Selected Then
                For Each o As McGraphObj In Objects.Where(Function(s) s.Selected AndAlso s IsNot hit).ToList()
                    o.Selected = False
                Next
            End If
            If hit IsNot Nothing Then hit.Selected = True
            _dragObj = If(hit IsNot Nothing AndAlso hit.Style(mcGraphObjStyle.mcGOCanBeMoved) <> 0, hit, Nothing)
            _dragHandle = 0
            _boxing = hit Is Nothing
        End Sub

        Public Sub MouseMove(ByVal x As Single, ByVal y As Single)
            If _boxing Then _boxTo = New PointF(x, y) : Changed()
            If _dragObj Is Nothing Then Return
            If Not _dragged AndAlso _dragHandle = 0 Then RaiseEvent MoveSelected(Me, _dragObj, 1)
            _dragged = True
            Select Case _dragHandle
                Case -1
                    _dragObj.SetImageHandle(5, x, y)
                Case 0
                    Dim l, t, r, b As Single
                    _dragObj.GetBounds(l, t, r, b)
                    _dragObj.SetPosition(l + x - _dragFrom.X, t + y - _dragFrom.Y)
                    _dragFrom = New PointF(x, y)
                    RaiseEvent ObjectDragged(Me, _dragObj)
                Case Else
                    _dragObj.SetImageHandle(_dragHandle, x, y)
                    RaiseEvent ObjectHandleDragged(Me, _dragObj, _dragHandle)
            End Select
        End Sub

        Public Sub MouseUp(ByVal x As Single, ByVal y As Single)
            If _boxing AndAlso _boxTo <> _dragFrom Then
                For Each s As McGraphObj In Objects.Where(Function(b) Not TypeOf b Is McGraphObjGroup AndAlso b.Style(mcGraphObjStyle.mcObjVisible) <> 0 AndAlso b.Style(mcGraphObjStyle.mcGOCanBeSelected) <> 0 AndAlso Box.Contains(b.Bounds)).ToList()
                    s.Selected = True
                Next
                Changed()
            End If
            _boxing = False
            Dim o As McGraphObj = _dragObj
            _dragObj = Nothing
            If o Is Nothing Then Return
            Select Case _dragHandle
                Case -1
                    o.SetImageHandle(5, x, y)
                    o.NotifyCreationComplete()
                    RaiseCreated(o)
                Case 0
                    If _dragged Then RaiseEvent ObjectMoved(Me, o) : RaiseEvent MoveSelected(Me, o, 0)
                Case Else
                    If _dragged Then RaiseEvent ObjectHandleMoved(Me, o, _dragHandle)
            End Select
        End Sub

        ''' <summary>The Delete key: removes the selected objects.</summary>
        Public Sub DeleteSelected()
            For Each o As McGraphObj In Objects.Where(Function(s) s.Selected).ToList()
                o.Remove(True)
            Next
        End Sub
#End Region

        ''' <summary>The template of a class by id (the one template a class has here).</summary>
        Public ReadOnly Property Template(ByVal className As String, Optional ByVal id As Integer = 0, Optional ByVal selection As mcGraphOverlayTemplateSelection = 0) As McGraphObj
            Get
                Return Template(className)
            End Get
        End Property

        Public Sub SetEnumFilter(ByVal what As McGraphOverlayEnumWhat, ByVal className As String)
            SetEnumFilter(what, className, -1)
        End Sub

        ''' <summary>Moves the selected objects by dx, dy (telling of it with MoveSelected before and after, as a drag does).</summary>
        Public Sub MoveSelectedObjects(ByVal dx As Single, ByVal dy As Single, Optional ByVal snap As Boolean = False, Optional ByVal notify As Boolean = False)
            Dim first As McGraphObj = Objects.FirstOrDefault(Function(x) x.Selected)
            If first IsNot Nothing Then RaiseEvent MoveSelected(Me, first, 1)
            For Each o As McGraphObj In Objects.Where(Function(x) x.Selected).ToList()
                Dim x0 As Single, y0 As Single
                o.GetPosition(x0, y0)
                o.SetPosition(x0 + dx, y0 + dy, snap, notify)
            Next
            Changed()
            If first IsNot Nothing Then RaiseEvent MoveSelected(Me, first, 0)
        End Sub

        ''' <summary>The n-th selected object.</summary>
        Public ReadOnly Property SelectedGraphObj(ByVal index As Integer) As McGraphObj
            Get
                Return Objects.Where(Function(o) o.Selected).ElementAt(index)
            End Get
        End Property

        ''' <summary>The topmost object under a point (Nothing when none is).</summary>
        Default Public ReadOnly Property Item(ByVal point As QuavoFen.IQL.ObjectManager.SINGLEPOINT) As McGraphObj
            Get
                For i As Integer = Objects.Count - 1 To 0 Step -1
                    If Objects(i).Intersects(point.x - 2, point.y - 2, point.x + 2, point.y + 2) Then Return Objects(i)
                Next
                Return Nothing
            End Get
        End Property

        Private ReadOnly _labelHandling As New Dictionary(Of Integer, Integer)

        Public Property SelectedLabelHandling(ByVal mask As mcGraphOverlaySelectedLabelHandling) As mcGraphOverlaySelectedLabelHandling Implements IMcGraphOverlayEx.SelectedLabelHandling
            Get
                Dim v As Integer = 0
                _labelHandling.TryGetValue(CInt(mask), v)
                Return CType(v And CInt(mask), mcGraphOverlaySelectedLabelHandling)
            End Get
            Set(ByVal value As mcGraphOverlaySelectedLabelHandling)
                _labelHandling(CInt(mask)) = CInt(value)
            End Set
        End Property

        Private _picker As McZoomedPickerTool

        ''' <summary>Chooses a tool by its full name and gives the tool object (the area picker; Nothing for the
        ''' others, which the overlay runs itself; an empty name deselects).</summary>
        Private Function SelectToolObject(ByVal toolName As String, ByVal className As String, ByVal level As mcToolLevel) As Object Implements IMcGraphOverlay2.SelectTool
            SelectTool(toolName, className)
            _picker = If(toolName = GetType(McZoomedPickerTool).FullName, New McZoomedPickerTool(), Nothing)
            Return _picker
        End Function

        ''' <summary>The feature containers whose master overlay this is: they take the objects drawn on it.</summary>
        Friend ReadOnly FeatureContainers As New List(Of QuavoFen.IQL.Features.McFeatures)

        ''' <summary>A drawn object is complete: the feature containers take it, then ObjectCreated tells of it.</summary>
        Private Sub RaiseCreated(ByVal o As McGraphObj)
            For Each c As QuavoFen.IQL.Features.McFeatures In FeatureContainers.ToList()
                c.TakeDrawnObject(Me, o)
            Next
            RaiseEvent ObjectCreated(Me, o)
        End Sub

        Private _poly As McGraphObjPoly

        ''' <summary>A double click: ends the polygon (or polyline) being drawn, which is then created.</summary>
        Public Sub DoubleClick(ByVal x As Single, ByVal y As Single)
            If _pickTool IsNot Nothing Then _pickTool.DoubleClick(x, y)
            Dim o As McGraphObjPoly = _poly
            _poly = Nothing
            If o Is Nothing Then Return
            If o.Points.Count = 0 OrElse o.Points.Last() <> New PointF(x, y) Then o.Points.Add(New PointF(x, y))
            Dim b As RectangleF = RectangleF.FromLTRB(o.Points.Min(Function(p) p.X), o.Points.Min(Function(p) p.Y), o.Points.Max(Function(p) p.X), o.Points.Max(Function(p) p.Y))
            o.Near = b.Location
            o.Far = New PointF(b.Right, b.Bottom)
            o.NotifyCreationComplete()
            RaiseCreated(o)
        End Sub

        Private _pickTool As McPickPointsTool

        ''' <summary>The pick-points tool has its points: it is deselected (told while it is still the active tool), then no tool is selected.</summary>
        Friend Sub PickPointsDone(ByVal tool As McPickPointsTool)
            RaiseEvent ToolDeselected(Me, tool, "", 0)
            If _pickTool IsNot tool Then Return
            _pickTool = Nothing
            SelectTool("", "")
            RaiseEvent ToolSelected(Me, Nothing, "", 0)
        End Sub

        ''' <summary>The polygon tool's auto-trace helper.</summary>
        Friend ReadOnly AutoTrace As New McAutoTrace()
    End Class
End Namespace
