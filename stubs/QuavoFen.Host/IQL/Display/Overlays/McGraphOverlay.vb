' Stand-in for the display's graphic overlay of an image: a named list of graphic objects that
' the display draws over the image.
Namespace QuavoFen.IQL.Display.Overlays

    Public Class McGraphOverlay
        Implements IEnumerable(Of McGraphObj)

        Public Event ObjectAboutToBeDeleted(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj)

        Private ReadOnly _items As New List(Of McGraphObj)

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Views As New McOverlayViews()

        ''' <summary>Adds an object of the given class name ("McGraphObjText", else a plain object).</summary>
        Public Function Add(ByVal typeName As String, Optional ByVal flags As Integer = 0, Optional ByVal visible As Boolean = True) As McGraphObj
            Dim o As McGraphObj = If(typeName = "McGraphObjText", New McGraphObjText(), New McGraphObj())
            If typeName = "McGraphObjRect" Then o = New McGraphObjRect()
            o.Overlay = Me
            o.Style(mcGraphObjStyle.mcGraphObjStyleVisible) = If(visible, mcGraphObjStyle.mcGraphObjStyleVisible, 0)
            _items.Add(o)
            Return o
        End Function

        Public Sub Remove(ByVal o As McGraphObj)
            RaiseEvent ObjectAboutToBeDeleted(Me, o)
            _items.Remove(o)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of McGraphObj) Implements IEnumerable(Of McGraphObj).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Public Event ObjectMoved(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj)
        Public Event ObjectHandleMoved(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj, ByVal Handle As Integer)
        Public Event ToolDeselected(ByVal Overlay As McGraphOverlay, ByVal Tool As Object, ByVal GraphObjClassName As String, ByVal TemplateID As Integer)

        Public Property Visible As Boolean = True
        ''' <summary>The tool in use (McGraphToolSelect selects and moves objects).</summary>
        Public Property Tool As String = ""

        ''' <summary>The object at a position counted from 1.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As McGraphObj
            Get
                Return If(index >= 1 AndAlso index <= _items.Count, _items(index - 1), Nothing)
            End Get
        End Property

        ''' <summary>Moves an object (as a user drags it) and tells of it.</summary>
        Public Sub MoveObject(ByVal o As McGraphObj, ByVal x As Single, ByVal y As Single)
            o.SetPosition(x, y, True, False)
            RaiseEvent ObjectMoved(Me, o)
        End Sub

        ''' <summary>Moves a handle of an object (as a user drags it) and tells of it.</summary>
        Public Sub MoveHandle(ByVal o As McGraphObj, ByVal handle As Integer, ByVal x As Single, ByVal y As Single)
            o.SetHandle(CType(handle, mcHandleNumber), x, y, True, False)
            RaiseEvent ObjectHandleMoved(Me, o, handle)
        End Sub

        ' ---- Templates, drawing tool and the events of drawing (members the capture region selection calls). ----

        Public Sub New()
            Me.New("")
        End Sub

        Public Event ObjectDragged(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj)
        Public Event ObjectHandleDragged(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj, ByVal Handle As Integer)

        Private ReadOnly _templates As New Dictionary(Of String, McGraphObj)
        Private _toolObjectClass As String
        Private _toolTemplate As Integer

        Public Property NotifyContext As Integer

        ''' <summary>The template that new objects of the class take their look from.</summary>
        Public Function Template(ByVal className As String, ByVal index As Integer) As McGraphObj
            Dim key As String = className & "/" & index
            If Not _templates.ContainsKey(key) Then
                _templates(key) = If(className = "McGraphObjRect", New McGraphObjRect(), If(className = "McGraphObjText", New McGraphObjText(), New McGraphObj()))
            End If
            Return _templates(key)
        End Function

        Public Sub RemoveAll(ByVal notify As Boolean)
            For Each o As McGraphObj In _items.ToList()
                Remove(o)
            Next
        End Sub

        ''' <summary>The drawing tool in use (Nothing when none).</summary>
        Public ReadOnly Property ActiveTool As IMcGraphToolServer
            Get
                If String.IsNullOrEmpty(Tool) AndAlso String.IsNullOrEmpty(_toolObjectClass) Then Return Nothing
                Return New ToolServer(Me, If(String.IsNullOrEmpty(Tool), _toolObjectClass.Replace("McGraphObj", "McGraphTool"), Tool))
            End Get
        End Property

        ''' <summary>Selects a tool and the object class and template it draws ("" and "" for none).</summary>
        Public Function SelectTool(ByVal toolName As String, ByVal className As Object, ByVal templateId As Integer) As Boolean
            Tool = toolName
            _toolObjectClass = CStr(className)
            _toolTemplate = templateId
            Return True
        End Function

        ''' <summary>What the drawing tool does when the user drags from one corner to the other: adds the object and raises ObjectCreated.</summary>
        Public Function DrawWithTool(ByVal x0 As Single, ByVal y0 As Single, ByVal x1 As Single, ByVal y1 As Single) As McGraphObj
            If String.IsNullOrEmpty(_toolObjectClass) Then Return Nothing
            Dim o As McGraphObj = Add(_toolObjectClass)
            o.CopyLookFrom(Template(_toolObjectClass, _toolTemplate))
            o.SetHandle(mcHandleNumber.mcHandleNearCorner, Math.Min(x0, x1), Math.Min(y0, y1), False, False)
            o.SetHandle(mcHandleNumber.mcHandleFarCorner, Math.Max(x0, x1), Math.Max(y0, y1), False, False)
            RaiseEvent ObjectCreated(Me, o)
            Return o
        End Function

        Public Event ObjectCreated(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj)
        Public Event ObjectSelected(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj)
        Public Event ObjectPropertyChanged(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj, ByVal propertyId As Integer)
        Public Event MoveSelected(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj, ByVal AboutToMove As Integer)
        Public Event ToolSelected(ByVal Overlay As McGraphOverlay, ByVal Tool As Object, ByVal GraphObjClassName As String, ByVal TemplateID As Integer)

        ''' <summary>A user finished drawing an object with the active tool: it is added and told of.</summary>
        Public Function CompleteDrawing(ByVal typeName As String, ByVal near As Drawing.PointF, ByVal far As Drawing.PointF) As McGraphObj
            Dim o As McGraphObj = Add(typeName)
            o.Near = near
            o.Far = far
            o.NotifyCreationComplete()
            RaiseEvent ObjectCreated(Me, o)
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
        End Class

        ''' <summary>A user selected an object (a click with the selection tool).</summary>
        Public Sub SelectObject(ByVal o As McGraphObj)
            o.Selected = True
            RaiseEvent ObjectSelected(Me, o)
        End Sub
    End Class

    ''' <summary>Which viewer groups draw the overlay.</summary>
    Public Class McOverlayViews
        Public Property ViewerGroupsToTrack As Integer

        Private ReadOnly _views As New List(Of Object)

        Public Sub RemoveAll()
            _views.Clear()
        End Sub

        Public Sub Add(ByVal view As Object)
            _views.Add(view)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _views.Count
            End Get
        End Property

        Public Sub Remove(ByVal view As Object)
            _views.Remove(view)
        End Sub
    End Class

End Namespace
