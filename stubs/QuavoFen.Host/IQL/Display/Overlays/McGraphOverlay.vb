' Stand-in for the host's graphic overlay of a view: its objects, templates, active drawing tool and
' the events raised as objects are drawn, moved and resized.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphOverlay
        Public Event ObjectCreated(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj)
        Public Event ObjectMoved(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj)
        Public Event ObjectDragged(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj)
        Public Event ObjectHandleMoved(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj, ByVal Handle As Integer)
        Public Event ObjectHandleDragged(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj, ByVal Handle As Integer)

        Private ReadOnly _templates As New Dictionary(Of String, McGraphObj)
        Private _tool As Tool

        Public ReadOnly Property Objects As New List(Of McGraphObj)
        Public ReadOnly Property Views As New List(Of QuavoFen.IQL.Display.Viewer.McView)
        Public Property NotifyContext As Integer

        ''' <summary>The template that new objects of the class take their look from.</summary>
        Public Function Template(ByVal className As String, ByVal index As Integer) As McGraphObj
            Dim key As String = className & "/" & index
            If Not _templates.ContainsKey(key) Then _templates(key) = NewObject(className)
            Return _templates(key)
        End Function

        Private Shared Function NewObject(ByVal className As String) As McGraphObj
            If className = "McGraphObjRect" Then Return New McGraphObjRect()
            If className = "McGraphObjText" Then Return New McGraphObjText()
            Return New McGraphObj(className)
        End Function

        Public Sub RemoveAll(ByVal notify As Boolean)
            Objects.Clear()
        End Sub

        Public ReadOnly Property ActiveTool As IMcGraphToolServer
            Get
                Return _tool
            End Get
        End Property

        ''' <summary>Selects the drawing tool: a tool class, or an object class to draw with template n ("" and "" for none).</summary>
        Public Sub SelectTool(ByVal toolClass As String, ByVal objectClass As Object, ByVal template As Integer)
            If String.IsNullOrEmpty(toolClass) AndAlso String.IsNullOrEmpty(CStr(objectClass)) Then
                _tool = Nothing
            ElseIf Not String.IsNullOrEmpty(toolClass) Then
                _tool = New Tool(Me, toolClass, Nothing, template)
            Else
                _tool = New Tool(Me, CStr(objectClass).Replace("McGraphObj", "McGraphTool"), CStr(objectClass), template)
            End If
        End Sub

        ''' <summary>What the active tool does when the user drags from one corner to the other: makes the object and raises ObjectCreated.</summary>
        Public Function DrawWithTool(ByVal x0 As Single, ByVal y0 As Single, ByVal x1 As Single, ByVal y1 As Single) As McGraphObj
            If _tool Is Nothing OrElse _tool.ObjectClass Is Nothing Then Return Nothing
            Dim o As McGraphObj = NewObject(_tool.ObjectClass)
            o.CopyFrom(Template(_tool.ObjectClass, _tool.TemplateIndex))
            Dim r As McGraphObjRect = TryCast(o, McGraphObjRect)
            If r IsNot Nothing Then
                r.SetHandle(mcGraphObjPtType.mcPtHandle_HitCornerMin, Math.Min(x0, x1), Math.Min(y0, y1), False, False)
                r.SetHandle(mcGraphObjPtType.mcPtHandle_HitCornerMax, Math.Max(x0, x1), Math.Max(y0, y1), False, False)
            End If
            Objects.Add(o)
            RaiseEvent ObjectCreated(Me, o)
            Return o
        End Function

        ''' <summary>Moves an object's corner handle as the user drags it, raising ObjectHandleMoved.</summary>
        Public Sub MoveHandle(ByVal o As McGraphObjRect, ByVal handle As mcGraphObjPtType, ByVal x As Single, ByVal y As Single)
            o.SetHandle(handle, x, y, True, False)
            RaiseEvent ObjectHandleMoved(Me, o, CInt(handle))
        End Sub

        Friend Sub Draw(ByVal g As System.Drawing.Graphics, ByVal mag As Double)
            For Each o As McGraphObj In Objects
                o.Draw(g, mag)
            Next
        End Sub

        Private Class Tool
            Implements IMcGraphToolServer
            Private ReadOnly _overlay As McGraphOverlay
            Public ReadOnly ObjectClass As String
            Public ReadOnly TemplateIndex As Integer

            Public Sub New(ByVal overlay As McGraphOverlay, ByVal toolClass As String, ByVal objectClass As String, ByVal template As Integer)
                _overlay = overlay
                ToolClassName = toolClass
                Me.ObjectClass = objectClass
                TemplateIndex = template
            End Sub

            Public ReadOnly Property ActiveOverlay As McGraphOverlay Implements IMcGraphToolServer.ActiveOverlay
                Get
                    Return _overlay
                End Get
            End Property

            Public ReadOnly Property ToolClassName As String Implements IMcGraphToolServer.ToolClassName
        End Class
    End Class
End Namespace
