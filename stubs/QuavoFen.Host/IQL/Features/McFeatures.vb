' Stand-in for the engine's feature container: numbered features (a point, a polyline or a
' polygon each, in image coordinates) with their identifiers, options and measurements.
Imports System.Drawing
Imports QuavoFen.IQL.ObjectManager

Namespace QuavoFen.IQL.Features
    Public Class McFeatures
        Implements IMcFeatures

        Protected ReadOnly Items As New List(Of List(Of PointF))
        Private ReadOnly _ids As New List(Of Integer)
        Private _nextId As Integer = 1
        Private _options As mcOptionFlags
        Private _measures As McMeasures

        Public Property Name As String = ""
        Public Property Type As mcFeaturesType

        ''' <summary>The number of features.</summary>
        Public ReadOnly Property Count As Integer Implements IMcFeatures.Count
            Get
                Return Items.Count
            End Get
        End Property

        Public Event FeatureRemoved(ByVal FeaturesObject As IMcFeatures, ByVal Index As Integer)
        Public Event Restructured(ByVal FeaturesObject As IMcFeatures, ByVal FeatureCount As Integer)

        Public Overridable Sub Reset()
            Items.Clear()
            _ids.Clear()
            RaiseEvent Restructured(Me, 0)
        End Sub

        ''' <summary>Fills points with the feature's points (SINGLEPOINT()); returns their number.</summary>
        Public Function GetFeaturePoints(ByVal index As Integer, ByRef points As Object) As Integer
            Dim pts As List(Of PointF) = Items(index)
            Dim arr(pts.Count - 1) As SINGLEPOINT
            For i As Integer = 0 To pts.Count - 1
                arr(i) = New SINGLEPOINT(pts(i).X, pts(i).Y)
            Next
            points = arr
            Return arr.Length
        End Function

        ''' <summary>
        ''' Sets the points of a feature; an index at Count (or past it) adds one. Points may be
        ''' SINGLEPOINT values, PointF values or a Single array of x, y pairs.
        ''' </summary>
        Public Sub SetFeaturePoints(ByVal index As Integer, ByVal points As Object)
            Dim pts As List(Of PointF) = ToPoints(points)
            If index >= Items.Count Then
                Items.Add(pts)
                _ids.Add(_nextId)
                _nextId += 1
            Else
                Items(index) = pts
            End If
        End Sub

        Protected Shared Function ToPoints(ByVal points As Object) As List(Of PointF)
            Dim res As New List(Of PointF)
            If points Is Nothing Then Return res
            If TypeOf points Is SINGLEPOINT Then
                Dim p As SINGLEPOINT = CType(points, SINGLEPOINT)
                res.Add(New PointF(p.x, p.y))
            ElseIf TypeOf points Is PointF Then
                res.Add(CType(points, PointF))
            ElseIf TypeOf points Is Array AndAlso CType(points, Array).Rank = 2 Then
                Dim a As Array = CType(points, Array)
                If a.GetLength(0) = 2 Then
                    For i As Integer = 0 To a.GetLength(1) - 1
                        res.Add(New PointF(CSng(a.GetValue(0, i)), CSng(a.GetValue(1, i))))
                    Next
                Else
                    For i As Integer = 0 To a.GetLength(0) - 1
                        res.Add(New PointF(CSng(a.GetValue(i, 0)), CSng(a.GetValue(i, 1))))
                    Next
                End If
            ElseIf TypeOf points Is IEnumerable Then
                Dim nums As New List(Of Single)
                For Each o As Object In CType(points, IEnumerable)
                    If TypeOf o Is SINGLEPOINT Then
                        Dim p As SINGLEPOINT = CType(o, SINGLEPOINT)
                        res.Add(New PointF(p.x, p.y))
                    ElseIf TypeOf o Is PointF Then
                        res.Add(CType(o, PointF))
                    Else
                        nums.Add(CSng(o))
                    End If
                Next
                For i As Integer = 0 To nums.Count - 2 Step 2
                    res.Add(New PointF(nums(i), nums(i + 1)))
                Next
            End If
            Return res
        End Function

        ''' <summary>Removes a feature; with no index, all.</summary>
        Public Sub RemoveFeature(Optional ByVal index As Integer = -1)
            If index < 0 Then
                Reset()
            ElseIf index < Items.Count Then
                Items.RemoveAt(index)
                _ids.RemoveAt(index)
                RaiseEvent FeatureRemoved(Me, index)
            End If
        End Sub

        ''' <summary>The lasting identifier of the feature at an index.</summary>
        Public ReadOnly Property Identifier(ByVal index As Integer) As Integer
            Get
                Return _ids(index)
            End Get
        End Property

        ''' <summary>The index of the feature with an identifier, or -1.</summary>
        Public Function SelectorFromID(ByVal id As Integer) As Integer
            Return _ids.IndexOf(id)
        End Function

        ''' <summary>Takes the features of another container (replacing these).</summary>
        Public Sub CopyFrom(ByVal source As Object) Implements IMcFeatures.CopyFrom
            Dim src As McFeatures = CType(source, McFeatures)
            Reset()
            Merge(src)
        End Sub

        ''' <summary>Adds the features of another container after these.</summary>
        Public Sub Merge(ByVal source As McFeatures)
            For Each f As List(Of PointF) In source.Items.ToList()
                SetFeaturePoints(Items.Count, f)
            Next
            RaiseEvent Restructured(Me, Items.Count)
        End Sub

        ''' <summary>A new container of the same kind with the same features.</summary>
        Public Function Duplicate() As McFeatures
            Dim d As McFeatures = CType(Activator.CreateInstance(Me.GetType()), McFeatures)
            d.Name = Name
            d.Type = Type
            d.Merge(Me)
            Return d
        End Function

        ''' <summary>A new container of the same kind with the features at one index or at several.</summary>
        Public Function GetFeatures(ByVal indexes As Object) As McFeatures
            Dim d As McFeatures = CType(Activator.CreateInstance(Me.GetType()), McFeatures)
            Dim list As IEnumerable = If(TypeOf indexes Is IEnumerable, CType(indexes, IEnumerable), New Object() {indexes})
            For Each i As Object In list
                d.SetFeaturePoints(d.Count, Items(CInt(i)))
            Next
            Return d
        End Function

        Public Sub GetFeatureBoundingBox(ByVal index As Integer, ByRef left As Single, ByRef top As Single, ByRef right As Single, ByRef bottom As Single)
            Dim pts As List(Of PointF) = Items(index)
            left = pts.Min(Function(p) p.X)
            top = pts.Min(Function(p) p.Y)
            right = pts.Max(Function(p) p.X)
            bottom = pts.Max(Function(p) p.Y)
        End Sub

        ''' <summary>The index of the feature nearest to a point within a radius, or -1.</summary>
        Public Overridable Function FeatureFromPoint(ByVal x As Single, ByVal y As Single, Optional ByVal radius As Single = 3) As Integer
            Dim best As Integer = -1
            Dim bestD As Double = radius
            For i As Integer = 0 To Items.Count - 1
                Dim d As Double = Geometry.DistanceToFeature(Items(i), New PointF(x, y), Me.ClosedShape)
                If d <= bestD Then
                    best = i
                    bestD = d
                End If
            Next
            Return best
        End Function

        ''' <summary>True for regions: the points close into a polygon.</summary>
        Protected Overridable ReadOnly Property ClosedShape As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>The option bits of a mask; setting writes those bits.</summary>
        Public Property OptionFlags(ByVal mask As mcOptionFlags) As mcOptionFlags
            Get
                Return _options And mask
            End Get
            Set(ByVal value As mcOptionFlags)
                _options = (_options And Not mask) Or (value And mask)
            End Set
        End Property

        ''' <summary>The measurements of the features.</summary>
        Public ReadOnly Property Measures As McMeasures
            Get
                If _measures Is Nothing Then _measures = New McMeasures(Me)
                Return _measures
            End Get
        End Property

        ''' <summary>The measurements this kind of container offers, by name, with their value a feature.</summary>
        Protected Friend Overridable Function MeasureDefinitions() As List(Of McMeasure.Definition)
            Return New List(Of McMeasure.Definition)
        End Function

        Protected Friend Function FeaturePoints(ByVal index As Integer) As List(Of PointF)
            Return Items(index)
        End Function

        Public Property AutoDisplay As Boolean

        ''' <summary>The image the features belong to.</summary>
        Public Property Image As QuavoFen.IQL.Engine.McImage

        Private _threshold As McThreshold

        ''' <summary>The threshold that segments the image into these features.</summary>
        Public ReadOnly Property Threshold As McThreshold
            Get
                If _threshold Is Nothing Then _threshold = New McThreshold(Me)
                Return _threshold
            End Get
        End Property

        ''' <summary>The overlays the features show on.</summary>
        Public ReadOnly Property DisplayOverlays As New McFeatureOverlays()

        Private ReadOnly _shown As New Dictionary(Of Tuple(Of QuavoFen.IQL.Display.Overlays.McGraphOverlay, Integer), QuavoFen.IQL.Display.Overlays.McGraphObj)

        ''' <summary>
        ''' The graphic objects that show the features (one index, or all) on an overlay (or on
        ''' every display overlay); each is made on the overlay the first time, spanning the
        ''' feature's bounding box.
        ''' </summary>
        Public Function DisplayedObjects(Optional ByVal index As Integer = -1, Optional ByVal overlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay = Nothing,
                                         Optional ByVal reserved As Object = Nothing, Optional ByVal flags As Integer = 0) As McDisplayedObjects
            Dim overlays As IEnumerable(Of QuavoFen.IQL.Display.Overlays.McGraphOverlay) = If(overlay Is Nothing, DisplayOverlays, New QuavoFen.IQL.Display.Overlays.McGraphOverlay() {overlay})
            Dim indexes As IEnumerable(Of Integer) = If(index < 0, Enumerable.Range(0, Items.Count), New Integer() {index})
            Dim objs As New List(Of QuavoFen.IQL.Display.Overlays.McGraphObj)
            For Each ov As QuavoFen.IQL.Display.Overlays.McGraphOverlay In overlays
                For Each i As Integer In indexes
                    Dim key = Tuple.Create(ov, _ids(i))
                    Dim o As QuavoFen.IQL.Display.Overlays.McGraphObj = Nothing
                    If Not _shown.TryGetValue(key, o) Then
                        o = ov.Add("McGraphObjRect")
                        _shown(key) = o
                    End If
                    Dim l, t, r, b As Single
                    GetFeatureBoundingBox(i, l, t, r, b)
                    o.Near = New PointF(l, t)
                    o.Far = New PointF(r, b)
                    o.UserData = Me
                    objs.Add(o)
                Next
            Next
            Return New McDisplayedObjects(objs)
        End Function
    End Class

End Namespace
