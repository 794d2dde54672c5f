#Region "Imports"
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.ObjectManager
#End Region

' Sorted Features
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class SortedSf
    Implements IComparable(Of SortedSf)

    Public Angle As Double

    Private sf As McMMSubFeature

    ' Location and Rect, Width and Height of Region
    Private _location As Point
    Public Width As Integer
    Public Height As Integer
    Private _rect As Rectangle
    ' Rectangles for src image and dest image
    Private _DestRect As Rectangle
    Private _DestRectLR As LONGRECT


    ' Value for sorting
    Private _value As Double

    ' Source Image
    Private _image As McImage

    ' Temp Image
    Private bTempImage As Boolean

    Private _fPoints As Object ' Array

    ' Outline points and Outline, used if you want to connect outline points
    Private _fOutlinePoints As SINGLEPOINT()
    Private _outline As McGraphObjPoly
    ' put a label on it
    Private bConnected As Boolean

    ''' <summary>
    ''' The subfeature and outline points stay. After this, UpdateOutline does nothing and
    ''' UpdateLabel returns True.
    ''' </summary>
    Sub Cleanup()
        _fPoints = Nothing
        _image = Nothing
        _outline = Nothing
    End Sub

    ' Add Outline to overlay
    Public Sub AddGraphicObjects(ByVal ovl As McGraphOverlay)

        ' The polygon is closed and filled before creation completes, so the overlay gets a
        ' finished shape.
        _outline = CType(ovl.Add("McGraphObjPoly", 0, True), McGraphObjPoly)
        With _outline
            .Closed = True
            .AddPoints(_fOutlinePoints)
            .NotifyCreationComplete()
        End With

        ' This must be set before UpdateLabel, which returns at once while it is False.
        bConnected = True
        ' this is used to add the label, 
        ' there is a possibility that the overlay passed is not visibly yet
        ' and has no defined borderwidth yet: postpone label!
        ' if the overlay wouldn't be visible yet we call anyway the draw method
        ' which will init the overlay and raise a display property changed
        ' so we can set a label at that point.
        ' notify creation complete triggers this
        UpdateLabel()

    End Sub
    ' Update Outline Points
    Public Sub UpdateOutline()

        If _outline Is Nothing Then Return

        Dim count As Integer = _outline.PointCount

        ' The point count is read once before the loop because it drops with each removal.
        ' Index 0 is removed every time because the remaining points shift down.
        For i As Integer = 0 To count - 1
            _outline.RemovePoint(0)
        Next

        _outline.AddPoints(_fOutlinePoints)

        UpdateLabel()

    End Sub
    ' Update Label
    Public Function UpdateLabel() As Boolean

        ' When not connected this returns False.
        If Not bConnected Then Return bConnected

        ' An outline that was never added or was cleaned up is not an error, so this returns
        ' True.
        If _outline Is Nothing Then Return True

        ' try to get style and label text from subfeature
        Dim ddo As McGraphObj = Nothing

        Try
            Dim f As McFeatures = sf.GetFeatures
            Dim Id As Integer = CType(f.Identifier(sf.FeatureIndex), Integer)
            Dim sel As Integer = CType(f.SelectorFromID(Id), Integer)
            Dim ddos As McDisplayedObjects = CType(f.DisplayedObjects(sel, , , 0), McDisplayedObjects)
            ' Only the first displayed object supplies the colours, style and label.
            ddo = ddos.Item(0)
        Catch ex As Exception
            ' Any lookup failure disconnects the label. Later calls return False until
            ' AddGraphicObjects runs again.
            bConnected = False
            Return False
        End Try

        With ddo
            _outline.BorderColor = .BorderColor
            _outline.BorderWidth = .BorderWidth
            _outline.BorderStyle = .BorderStyle
            _outline.Opacity = 0
            _outline.Style(mcGraphObjStyle.MC_ALL) = .Style(mcGraphObjStyle.MC_ALL)
            ' special clear text background property, usually the overlay
            ' is transparent, labels are less visible when placed over
            ' geometry lines, posr are heavy collored images; default
            ' is filled blakc smallest border simulates an text outline effect
            ' clear property would leave the text only (not an outline) but
            ' transparent
            _outline.Style(mcGraphObjStyle.MC_STYLE_INTERNAL_FILL_FOR_TEXT_OR_ARROWHEADS) = 0
        End With

        Dim txo As McGraphObjText = ddo.LabelObject
        ' Exit Function returns False here, but the border and style have already been copied.
        If txo Is Nothing Then Exit Function

        With _outline.LabelObject
            .Text = txo.Text
            .Font = txo.Font
            .TextColor = txo.TextColor
        End With

        Return True

    End Function


    ' Bounding rectangle for this shape
    Public ReadOnly Property DestRect() As System.Drawing.Rectangle
        Get
            Return _DestRect
        End Get
    End Property
    Public ReadOnly Property BoundingBoxLR() As LONGRECT
        Get
            ' Built from _rect on each call. Right and Bottom are exclusive, so Left 10 with
            ' Width 5 gives right 15.
            Dim rect As LONGRECT
            rect.top = _rect.Top
            rect.left = _rect.Left
            rect.right = _rect.Right
            rect.bottom = _rect.Bottom
            Return rect
        End Get
    End Property
    ' Bounding rectangle for this shape
    Public ReadOnly Property DestRectLR() As LONGRECT
        Get
            Return _DestRectLR
        End Get
    End Property

    ' Position
    Public Property Location() As Point
        Get
            Return _location
        End Get
        Set(ByVal value As Point)
            ' The destination rectangle and the outline move with the object.
            Dim dx As Integer = value.X - _location.X, dy As Integer = value.Y - _location.Y
            _location = value
            _DestRect = New Rectangle(value.X, value.Y, Width, Height)
            _DestRectLR.left = _DestRect.Left : _DestRectLR.top = _DestRect.Top
            _DestRectLR.right = _DestRect.Right - 1 : _DestRectLR.bottom = _DestRect.Bottom - 1
            If _fOutlinePoints IsNot Nothing Then
                For i As Integer = 0 To _fOutlinePoints.Length - 1
                    _fOutlinePoints(i).x += dx
                    _fOutlinePoints(i).y += dy
                Next
            End If
        End Set
    End Property

    ' Value
    Public Property Value() As Double
        Get
            Return _value
        End Get
        Set(ByVal value As Double)
            _value = value
        End Set
    End Property

    ' Source Image
    Public ReadOnly Property SourceImage() As McImage
        Get
            Return _image
        End Get
    End Property
    ' Set SrcROI Region used in other commands like GetImgVol
    Public Sub SetSourceROI(ByVal srcAoi As McRegions)

        ' Does nothing for a temp image, so srcAoi keeps its current points.
        If bTempImage Then Return

        ' Replaces the points of region 0 with the stored feature points.
        srcAoi.SetFeaturePoints(0, GetFeaturePoints)

    End Sub


    ' Feature
    Public ReadOnly Property SubFeature() As McMMSubFeature
        Get
            Return sf
        End Get
    End Property
    ' get Outline points
    Public Function GetOutlinePoints() As Object
        Return _fOutlinePoints
    End Function
    ' get feature points, expect conversion!
    Public Function GetFeaturePoints() As Object
        Return _fPoints
    End Function
    ' get feature points, not expect conversion!
    Public Function GetOriginalFeaturePoints() As Object
        Dim fp As Object = Nothing
        ' Reads the points from the features on every call, unlike GetFeaturePoints, which
        ' returns the stored array.
        Call sf.GetFeatures().GetFeaturePoints(sf.FeatureIndex, fp)
        Return fp
    End Function

    ' IComparable Method for generic List.Sort()
    ' Compares by Value.
    Public Function CompareTo(ByVal other As SortedSf) As Integer Implements IComparable(Of SortedSf).CompareTo
        Dim value1 As Double = Value
        Dim value2 As Double = other.Value

        ' Missing values count as 0 and sort with real zeros, below any positive value.
        If OMGlobal.McIsMissingValue(value1) Then value1 = 0
        If OMGlobal.McIsMissingValue(value2) Then value2 = 0

        If value1 = value2 Then Return 0

        ' Returns 1 when this value is lower, so List.Sort puts the highest values first. For
        ' values 5 and 3, 5 compared with 3 gives -1, so 5 comes first.
        Return CInt(IIf(value1 < value2, 1, -1))

    End Function

    ''' <summary>
    ''' An object of a subfeature: its points in the source image, its bounding box, and its outline
    ''' (turned by the angle, in degrees, about the box's centre) placed at (0, 0) until Location is set.
    ''' </summary>
    Public Sub New(ByVal subFeature As McMMSubFeature, ByVal angle As Double, ByVal image As McImage)
        sf = subFeature
        Me.Angle = angle
        _image = image
        Dim pts As Object = Nothing
        sf.GetFeatures().GetFeaturePoints(sf.FeatureIndex, pts)
        _fPoints = pts
        Dim p As SINGLEPOINT() = CType(pts, SINGLEPOINT())
        Dim l As Single = p.Min(Function(q) q.x), t As Single = p.Min(Function(q) q.y)
        Dim r As Single = p.Max(Function(q) q.x), b As Single = p.Max(Function(q) q.y)
        _rect = Rectangle.FromLTRB(CInt(Math.Floor(l)), CInt(Math.Floor(t)), CInt(Math.Ceiling(r)) + 1, CInt(Math.Ceiling(b)) + 1)
        Dim cx As Double = (l + r) / 2, cy As Double = (t + b) / 2
        Dim a As Double = angle * Math.PI / 180
        Dim rot(p.Length - 1) As SINGLEPOINT
        For i As Integer = 0 To p.Length - 1
            Dim x As Double = p(i).x - cx, y As Double = p(i).y - cy
            rot(i).x = CSng(x * Math.Cos(a) - y * Math.Sin(a))
            rot(i).y = CSng(x * Math.Sin(a) + y * Math.Cos(a))
        Next
        Dim rl As Single = rot.Min(Function(q) q.x), rt As Single = rot.Min(Function(q) q.y)
        For i As Integer = 0 To rot.Length - 1
            rot(i).x -= rl
            rot(i).y -= rt
        Next
        _fOutlinePoints = rot
        Width = CInt(Math.Ceiling(rot.Max(Function(q) q.x))) + 1
        Height = CInt(Math.Ceiling(rot.Max(Function(q) q.y))) + 1
        Location = New Point(0, 0)
    End Sub

    ''' <summary>
    ''' Reorients the object's outline in its destination rectangle: turned by 180 degrees, mirrored
    ''' left to right, or transposed (x and y swapped about the rectangle's centre).
    ''' </summary>
    Public Sub OrientObject(ByVal orientOp As mcOrientType)
        If _fOutlinePoints Is Nothing Then Return
        Dim cx As Single = _DestRect.Left + _DestRect.Width / 2.0F
        Dim cy As Single = _DestRect.Top + _DestRect.Height / 2.0F
        For i As Integer = 0 To _fOutlinePoints.Length - 1
            Dim x As Single = _fOutlinePoints(i).x, y As Single = _fOutlinePoints(i).y
            Select Case orientOp
                Case mcOrientType.mcOrientRot180 : x = 2 * cx - x : y = 2 * cy - y
                Case mcOrientType.mcOrientXFlip : x = 2 * cx - x
                Case mcOrientType.mcOrientTranspose : Dim t As Single = x : x = cx + (y - cy) : y = cy + (t - cx)
            End Select
            _fOutlinePoints(i).x = x
            _fOutlinePoints(i).y = y
        Next
    End Sub
End Class

<System.Runtime.InteropServices.ComVisible(False)> _
Public Class CollectionSortedSf : Inherits List(Of SortedSf)

    ''' <summary>
    ''' Each element releases its references before the list is emptied.
    ''' </summary>
    Public Sub Cleanup()
        For Each sf As SortedSf In Me
            sf.Cleanup()
        Next
        Me.Clear()
    End Sub


End Class
