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
        Private _type As mcFeaturesType

        ''' <summary>The kind of the features (an index asks for one feature's kind; all are of one kind here): unless set, the container's kind.</summary>
        Public Property Type(Optional ByVal index As Integer = -1) As mcFeaturesType
            Get
                If _type = 0 AndAlso TypeOf Me Is McPoints Then Return mcFeaturesType.mcPointType
                If _type = 0 AndAlso TypeOf Me Is McLines Then Return mcFeaturesType.mcLineType
                If _type = 0 AndAlso TypeOf Me Is McRegions Then Return mcFeaturesType.mcRegionType
                Return _type
            End Get
            Set(ByVal value As mcFeaturesType)
                _type = value
            End Set
        End Property

        ''' <summary>The number of features.</summary>
        Public ReadOnly Property Count As Integer Implements IMcFeatures.Count
            Get
                Return Items.Count
            End Get
        End Property

        Public Event FeatureRemoved(ByVal FeaturesObject As IMcFeatures, ByVal Index As Integer)
        Public Event Restructured(ByVal FeaturesObject As IMcFeatures, ByVal FeatureCount As Integer)

        Public Overridable Sub Reset()
            _ids.ForEach(AddressOf Unshow)
            Items.Clear()
            _ids.Clear()
            RaiseEvent Restructured(Me, 0)
        End Sub

        ''' <summary>Fills points with the feature's points (SINGLEPOINT(); index -1: every feature's, in order); returns their number.</summary>
        Public Function GetFeaturePoints(ByVal index As Integer, ByRef points As Object) As Integer
            Dim pts As List(Of PointF) = If(index < 0, Items.SelectMany(Function(f) f).ToList(), Items(index))
            Dim arr(pts.Count - 1) As SINGLEPOINT
            For i As Integer = 0 To pts.Count - 1
                arr(i) = New SINGLEPOINT(pts(i).X, pts(i).Y)
            Next
            points = arr
            Return arr.Length
        End Function

        ''' <summary>
        ''' Sets the points of a feature; an index at Count (or past it), or -1, adds one. Points may be
        ''' SINGLEPOINT values, PointF values or a Single array of x, y pairs.
        ''' </summary>
        Public Sub SetFeaturePoints(ByVal index As Integer, ByVal points As Object)
            Dim pts As List(Of PointF) = ToPoints(points)
            If index < 0 OrElse index >= Items.Count Then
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
            If index < 0 AndAlso FilterRan Then
                ' After a filter, the features it left out are removed (none when it left out none).
                FilterRan = False
                For Each i As Integer In Filtered.OrderByDescending(Function(x) x).ToList()
                    If i < Items.Count Then Unshow(_ids(i)) : Items.RemoveAt(i) : _ids.RemoveAt(i) : RaiseEvent FeatureRemoved(Me, i)
                Next
                Filtered.Clear()
            ElseIf index < 0 Then
                Reset()
            ElseIf index < Items.Count Then
                Unshow(_ids(index))
                Items.RemoveAt(index)
                _ids.RemoveAt(index)
                RaiseEvent FeatureRemoved(Me, index)
            End If
        End Sub

        ''' <summary>Takes the graphic objects that show a removed feature off their overlays, with no event (no user deleted them).</summary>
        Private Sub Unshow(ByVal id As Integer)
            For Each key In _shown.Keys.Where(Function(k) k.Item2 = id).ToList()
                key.Item1.Objects.Remove(_shown(key))
                _shown(key)._overlay = Nothing
                _shown.Remove(key)
                key.Item1.Changed()
            Next
        End Sub

        ''' <summary>Removes the features at the indexes of an array.</summary>
        Public Sub RemoveFeature(ByVal indexes As Array)
            For Each i As Integer In indexes.Cast(Of Object)().Select(Function(x) CInt(x)).OrderByDescending(Function(x) x).ToList()
                RemoveFeature(i)
            Next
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
            d.Image = Image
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
        Public Property OptionFlags(Optional ByVal mask As mcOptionFlags = CType(-1, mcOptionFlags)) As mcOptionFlags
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
        Public ReadOnly Property DisplayOverlays As New McFeatureOverlays() With {.Owner = Me}

        Private ReadOnly _shown As New Dictionary(Of Tuple(Of QuavoFen.IQL.Display.Overlays.McGraphOverlay, Integer), QuavoFen.IQL.Display.Overlays.McGraphObj)

        ''' <summary>
        ''' The graphic objects that show the features (one index, or all) on an overlay (or on
        ''' every display overlay); each is made on the overlay the first time, spanning the
        ''' feature's bounding box and tagged (UserData) with the container until a caller tags it.
        ''' </summary>
        Public Function DisplayedObjects(Optional ByVal index As Integer = -1, Optional ByVal overlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay = Nothing,
                                         Optional ByVal reserved As Object = Nothing, Optional ByVal flags As Integer = 0) As McDisplayedObjects Implements IMcFeatures.DisplayedObjects
            Dim overlays As IEnumerable(Of QuavoFen.IQL.Display.Overlays.McGraphOverlay) = If(overlay Is Nothing, DisplayOverlays, New QuavoFen.IQL.Display.Overlays.McGraphOverlay() {overlay})
            Dim indexes As IEnumerable(Of Integer) = If(index < 0, Enumerable.Range(0, Items.Count), New Integer() {index})
            Dim objs As New List(Of QuavoFen.IQL.Display.Overlays.McGraphObj)
            For Each ov As QuavoFen.IQL.Display.Overlays.McGraphOverlay In overlays
                For Each i As Integer In indexes
                    Dim key = Tuple.Create(ov, _ids(i))
                    Dim o As QuavoFen.IQL.Display.Overlays.McGraphObj = Nothing
                    If Not _shown.TryGetValue(key, o) Then
                        o = ov.Add("McGraphObjRect")
                        o.UserData = Me
                        Dim id As Integer = _ids(i)
                        o.Follower = Sub(dx, dy) If SelectorFromID(id) >= 0 Then Items(SelectorFromID(id)) = Items(SelectorFromID(id)).Select(Function(p) New PointF(p.X + dx, p.Y + dy)).ToList()
                        _shown(key) = o
                    End If
                    Dim l, t, r, b As Single
                    GetFeatureBoundingBox(i, l, t, r, b)
                    o.Near = New PointF(l, t)
                    o.Far = New PointF(r, b)
                    objs.Add(o)
                Next
            Next
            Return New McDisplayedObjects(objs)
        End Function

        ''' <summary>The overlay that shows the features on the views added to it.</summary>
        Public ReadOnly Property AutoDisplayOverlay As New QuavoFen.IQL.Display.Overlays.McGraphOverlay("AutoDisplay") With {.AutoDisplayOf = Me}

        ''' <summary>Access to the pixels of the features' image (its active frame, the whole image).</summary>
        Public Function AccessMaskedImageData() As QuavoFen.IQL.Engine.McRegionAccess Implements IMcFeatures.AccessMaskedImageData
            If Image Is Nothing OrElse Image.FrameCount = 0 Then Return Nothing
            Return New QuavoFen.IQL.Engine.McRegionAccess(Image.Frame(Image.ActiveFrameIndex), New Rectangle(0, 0, Image.Width, Image.Height))
        End Function

        ''' <summary>Moves every feature by dx, dy.</summary>
        Public Sub Move(ByVal dx As Single, ByVal dy As Single) Implements IMcFeatures.Move
            For Each f As List(Of PointF) In Items
                For i As Integer = 0 To f.Count - 1
                    f(i) = New PointF(f(i).X + dx, f(i).Y + dy)
                Next
            Next
        End Sub

        ''' <summary>Removes the features that touch the given borders of the image (or of an area of interest).</summary>
        Public Sub CleanUpBordersAndNoise(Optional ByVal aoi As McRegions = Nothing, Optional ByVal borders As mcRegionBorders = mcRegionBorders.mcBorderAll)
            If borders = mcRegionBorders.mcBorderNone OrElse Image Is Nothing Then Return
            Dim l As Single = 0, t As Single = 0, r As Single = Image.Width - 1, b As Single = Image.Height - 1
            If aoi IsNot Nothing AndAlso aoi.Count > 0 Then aoi.GetFeatureBoundingBox(0, l, t, r, b)
            For i As Integer = Items.Count - 1 To 0 Step -1
                If Items(i).Any(Function(p) (borders.HasFlag(mcRegionBorders.mcBorderLeft) AndAlso p.X <= l) OrElse (borders.HasFlag(mcRegionBorders.mcBorderTop) AndAlso p.Y <= t) OrElse
                                    (borders.HasFlag(mcRegionBorders.mcBorderRight) AndAlso p.X >= r) OrElse (borders.HasFlag(mcRegionBorders.mcBorderBottom) AndAlso p.Y >= b)) Then RemoveFeature(i)
            Next
        End Sub

        ''' <summary>
        ''' A mask of the features (some indexes, or all): an image of the features' image size, white
        ''' (255) inside regions and along lines and points, black elsewhere.
        ''' </summary>
        Public Function CreateFeatureMask(Optional ByVal flags As Object = Nothing, Optional ByVal selector As Object = Nothing, Optional ByVal reserved1 As Object = Nothing, Optional ByVal reserved2 As Object = Nothing) As Object
            Dim w As Integer = If(Image Is Nothing, 1, Image.Width), h As Integer = If(Image Is Nothing, 1, Image.Height)
            If Image Is Nothing AndAlso Items.Count > 0 Then
                w = CInt(Items.SelectMany(Function(f) f).Max(Function(p) p.X)) + 2
                h = CInt(Items.SelectMany(Function(f) f).Max(Function(p) p.Y)) + 2
            End If
            Dim indexes As IEnumerable(Of Integer) = Enumerable.Range(0, Items.Count)
            ' A selector -1 takes all features.
            If selector IsNot Nothing AndAlso Not TypeOf selector Is Reflection.Missing AndAlso Not (IsNumeric(selector) AndAlso CInt(selector) = -1) Then
                indexes = If(TypeOf selector Is IEnumerable, CType(selector, IEnumerable).Cast(Of Object)().Select(Function(x) CInt(x)), New Integer() {CInt(selector)})
            End If
            ' Bounds (a LONGRECT) give a mask of that area only, its left top corner at (0, 0).
            Dim ox As Integer = 0, oy As Integer = 0
            If TypeOf reserved1 Is QuavoFen.IQL.ObjectManager.LONGRECT Then
                Dim r As QuavoFen.IQL.ObjectManager.LONGRECT = CType(reserved1, QuavoFen.IQL.ObjectManager.LONGRECT)
                ox = r.left : oy = r.top : w = r.right - r.left + 1 : h = r.bottom - r.top + 1
            End If
            Dim bmp As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.Black)
                g.TranslateTransform(-ox, -oy)
                For Each i As Integer In indexes
                    If i < 0 OrElse i >= Items.Count Then Continue For
                    Dim pts As PointF() = Items(i).ToArray()
                    If pts.Length = 1 Then
                        g.FillRectangle(Brushes.White, pts(0).X, pts(0).Y, 1, 1)
                    ElseIf ClosedShape AndAlso pts.Length > 2 Then
                        g.FillPolygon(Brushes.White, pts)
                    ElseIf pts.Length > 1 Then
                        g.DrawLines(Pens.White, pts)
                    End If
                Next
            End Using
            Return New McBitMask("Mask", bmp)
        End Function

        ''' <summary>The centre, axes and angle (degrees) of the ellipse of the same second moments as the feature.</summary>
        Public Sub GetEllipse(ByVal index As Integer, ByRef cx As Object, ByRef cy As Object, ByRef major As Object, ByRef minor As Object, ByRef angle As Object)
            Dim pts As List(Of PointF) = Items(index)
            Dim mx As Double = pts.Average(Function(p) CDbl(p.X)), my As Double = pts.Average(Function(p) CDbl(p.Y))
            Dim sxx As Double = pts.Average(Function(p) (p.X - mx) ^ 2), syy As Double = pts.Average(Function(p) (p.Y - my) ^ 2), sxy As Double = pts.Average(Function(p) (p.X - mx) * (p.Y - my))
            Dim common As Double = Math.Sqrt(((sxx - syy) / 2) ^ 2 + sxy ^ 2)
            cx = CSng(mx) : cy = CSng(my)
            major = CSng(2 * Math.Sqrt(2 * ((sxx + syy) / 2 + common)))
            minor = CSng(2 * Math.Sqrt(Math.Max(0, 2 * ((sxx + syy) / 2 - common))))
            angle = CSng(0.5 * Math.Atan2(2 * sxy, sxx - syy) * 180 / Math.PI)
        End Sub

        Private _holes As McRegions

        ''' <summary>The holes of the features (the stand-in's features have none).</summary>
        Public ReadOnly Property Holes As McRegions
            Get
                If _holes Is Nothing Then _holes = New McRegions With {.Image = Image}
                Return _holes
            End Get
        End Property

        Private _reference As McRefFeatures

        ''' <summary>The measurements of these features against a reference feature.</summary>
        Public ReadOnly Property Reference As McRefFeatures
            Get
                If _reference Is Nothing Then _reference = New McRefFeatures(Me)
                Return _reference
            End Get
        End Property

        ''' <summary>How features are made from a mask.</summary>
        Public Property SetFromMaskMethod As mcSetFromMaskMethod

        Private ReadOnly _sourceData As New Dictionary(Of Integer, String)

        ''' <summary>A text kept with a feature (its source).</summary>
        Public Property SourceData(ByVal index As Integer) As String
            Get
                Dim v As String = Nothing
                Return If(_sourceData.TryGetValue(index, v), v, "")
            End Get
            Set(ByVal value As String)
                _sourceData(index) = value
            End Set
        End Property

        ''' <summary>The features' source flags; the current value of the property is the feature count above which a feature set is large.</summary>
        Public ReadOnly Property SourceFlags(Optional ByVal mask As Object = Nothing, Optional ByVal which As Object = Nothing) As Integer
            Get
                Return 5000
            End Get
        End Property

        ''' <summary>Derived features of each line's start, end or position, or of each region's centroid, as points.</summary>
        Public ReadOnly Property mpLnStartAsPoint As McFeatureResult
            Get
                Return New McFeatureResult(Function() PointsOf(Function(f) f(0)))
            End Get
        End Property

        Public ReadOnly Property mpLnEndAsPoint As McFeatureResult
            Get
                Return New McFeatureResult(Function() PointsOf(Function(f) f(f.Count - 1)))
            End Get
        End Property

        Public ReadOnly Property mpLnPositionAsPoint As McFeatureResult
            Get
                Return New McFeatureResult(Function() PointsOf(Function(f) New PointF(f.Average(Function(p) p.X), f.Average(Function(p) p.Y))))
            End Get
        End Property

        Public ReadOnly Property mpRgnCentroidAsPoint As McFeatureResult
            Get
                Return New McFeatureResult(Function() PointsOf(Function(f) Geometry.Centroid(f)))
            End Get
        End Property

        ''' <summary>Derived regions: each region's convex hull, equivalent ellipse, or holes.</summary>
        Public ReadOnly Property mrRgnConvexHullAsRegions As McFeatureResult
            Get
                Return New McFeatureResult(Function() RegionsOf(Function(f) Geometry.ConvexHull(f)))
            End Get
        End Property

        Public ReadOnly Property mrRgnEquivEllipseAsRegions As McFeatureResult
            Get
                Return New McFeatureResult(Function()
                                               Dim r As New McRegions With {.Image = Image}
                                               For i As Integer = 0 To Items.Count - 1
                                                   Dim cx, cy, ma, mi, an As Object
                                                   GetEllipse(i, cx, cy, ma, mi, an)
                                                   r.SetEllipse(r.Count, CSng(cx), CSng(cy), CSng(ma) / 2, CSng(mi) / 2, CSng(an))
                                               Next
                                               Return r
                                           End Function)
            End Get
        End Property

        Public ReadOnly Property mrRgnHolesAsRegions As McFeatureResult
            Get
                Return New McFeatureResult(Function() If(Holes, New McRegions With {.Image = Image}))
            End Get
        End Property

        Private Function PointsOf(ByVal pick As Func(Of List(Of PointF), PointF)) As McFeatures
            Dim res As New McPoints With {.Image = Image}
            For Each f As List(Of PointF) In Items
                res.SetFeaturePoints(res.Count, pick(f))
            Next
            Return res
        End Function

        Private Function RegionsOf(ByVal make As Func(Of List(Of PointF), List(Of PointF))) As McFeatures
            Dim res As New McRegions With {.Image = Image}
            For Each f As List(Of PointF) In Items
                res.SetFeaturePoints(res.Count, make(f))
            Next
            Return res
        End Function

        ''' <summary>The indexes of the features the last filter left out (RemoveFeature() removes them).</summary>
        Friend ReadOnly Filtered As New List(Of Integer)
        ''' <summary>Whether a filter ran since the last RemoveFeature().</summary>
        Friend FilterRan As Boolean

        ''' <summary>The points of a feature that an object drawn on the master overlay makes (Nothing: not a feature of this kind).</summary>
        Protected Friend Overridable Function DrawnPoints(ByVal o As QuavoFen.IQL.Display.Overlays.McGraphObj) As List(Of PointF)
            Return Nothing
        End Function

        ''' <summary>An object a drawing tool made on the master overlay: a feature of this kind is added from it, shown by it.</summary>
        Friend Sub TakeDrawnObject(ByVal ov As QuavoFen.IQL.Display.Overlays.McGraphOverlay, ByVal o As QuavoFen.IQL.Display.Overlays.McGraphObj)
            Dim pts As List(Of PointF) = DrawnPoints(o)
            If pts Is Nothing Then Return
            SetFeaturePoints(Count, pts)
            _shown(Tuple.Create(ov, _ids(Count - 1))) = o
        End Sub
    End Class

End Namespace
