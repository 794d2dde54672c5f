' Stand-in for the overlay manager's pick-points tool (McOvrMgr.McPickPointsTool): the user clicks points on the
' image window; in its mode the tool fits a line, circle or arc to them, joins two of them, measures an angle of
' three (or between two lines given by four) or a pitch along a base line, and puts the points, lines and regions
' into the feature containers it was given, with its values (angle, best-fit distances, centre and radius).
' It talks through command words: a CommandData write is taken by the next CommandFlags(-1) command; a
' CommandData read answers the last command.
Imports System.Drawing
Imports QuavoFen.IQL.Features

Namespace QuavoFen.IQL.Display.Overlays
    <System.Runtime.InteropServices.ProgId("McOvrMgr.McPickPointsTool")>
    Public Class McPickPointsTool
        Implements IMcGraphToolServer

        Public Const ProgId As String = "McOvrMgr.McPickPointsTool"
        ' Commands (CommandFlags(-1) = ...).
        Private Const cmdSetPoints As Integer = 64, cmdGetPoints As Integer = 128, cmdSetLines As Integer = 1024
        Private Const cmdSetRegions As Integer = 4096, cmdSetProperties As Integer = 131072, cmdSetMaxPoints As Integer = 524288
        Private Const cmdCreate As Integer = &H40000
        ' Modes (a command of one of these values), and the state bits read back.
        Private Shared ReadOnly Modes As Integer() = {1, 2, 4, 8, 16, 32, 65536}
        Private Const stDone As Integer = 32768

        Private ReadOnly _overlay As McGraphOverlay
        Private _state As Integer
        Private _command As Integer
        Private _pending As Object
        Private _hasPending As Boolean
        Private _mode As Integer
        Private _maxPoints As Integer = -1
        Private _properties As Double()
        Private _points As McPoints
        Private _lines As McLines
        Private _regions As McRegions
        Private _toolData As Double()

        Public Sub New(ByVal overlay As McGraphOverlay)
            _overlay = overlay
        End Sub

        Public ReadOnly Property ActiveOverlay As McGraphOverlay Implements IMcGraphToolServer.ActiveOverlay
            Get
                Return _overlay
            End Get
        End Property

        Public ReadOnly Property ToolClassName As String Implements IMcGraphToolServer.ToolClassName
            Get
                Return ProgId
            End Get
        End Property

        Public ReadOnly Property ActiveClassName As String Implements IMcGraphToolServer.ActiveClassName
            Get
                Return ""
            End Get
        End Property

        ''' <summary>Reading gives the state bits of the mask (the mode, 32768 once the points are picked); -1 runs a command; another mask sets option bits.</summary>
        Public Property CommandFlags(ByVal mask As Integer) As Integer Implements IMcGraphToolServer.CommandFlags
            Get
                Return (_state Or _mode) And mask
            End Get
            Set(ByVal value As Integer)
                If mask <> -1 Then
                    _state = (_state And Not mask) Or (value And mask)
                    Return
                End If
                _command = value
                Dim data As Object = If(_hasPending, _pending, Nothing)
                Select Case value
                    Case cmdSetPoints : _points = CType(data, McPoints)
                    Case cmdSetLines : _lines = CType(data, McLines)
                    Case cmdSetRegions : _regions = CType(data, McRegions)
                    Case cmdSetProperties : _properties = CType(data, Double())
                    Case cmdSetMaxPoints : _maxPoints = CInt(data)
                    Case Else
                        If Array.IndexOf(Modes, value) >= 0 Then _mode = value
                        ' Made from the points given: the tool takes no clicks after.
                        If (value And cmdCreate) <> 0 AndAlso Compute() IsNot Nothing Then _state = _state Or stDone
                End Select
                _hasPending = False
            End Set
        End Property

        ''' <summary>Writing gives the next command its data; reading answers the last command.</summary>
        Public Property CommandData As Object Implements IMcGraphToolServer.CommandData
            Get
                Select Case _command
                    Case cmdGetPoints : Return _points
                    Case CmdFlags.aCmSetAllGrObjInArea : Return _lines
                    Case CmdFlags.aCmSetAllGrObjInArea2 : Return _regions
                    Case CmdFlags.aCmSetAllGrObjInArea_mcGrObjEx : Return _toolData
                End Select
                If (_command And cmdCreate) <> 0 Then Return _toolData
                Return Nothing
            End Get
            Set(ByVal value As Object)
                _pending = value
                _hasPending = True
            End Set
        End Property

        ''' <summary>The points a mode takes: fixed (two to join, three for an angle, four for two lines) or up to the maximum given; 0 ends with a double click.</summary>
        Private ReadOnly Property PointsNeeded As Integer
            Get
                Select Case _mode
                    Case 8 : Return 2
                    Case 16 : Return 3
                    Case 65536 : Return 4
                    Case 1, 2, 4 : Return Math.Max(0, _maxPoints)
                End Select
                Return 0
            End Get
        End Property

        ''' <summary>A click on the image (image coordinates): picks a point; the last one needed completes the measurement.</summary>
        Public Sub Click(ByVal x As Single, ByVal y As Single)
            If _points Is Nothing OrElse (_state And stDone) <> 0 Then Return
            If _points.Count > 0 Then
                Dim last As Object = Nothing
                _points.GetFeaturePoints(_points.Count - 1, last)
                If last(0).x = x AndAlso last(0).y = y Then Return
            End If
            _points.SetFeaturePoints(_points.Count, New PointF(x, y))
            If PointsNeeded > 0 AndAlso _points.Count >= PointsNeeded Then Finish()
        End Sub

        ''' <summary>A double click ends the picking of as many points as the user likes.</summary>
        Public Sub DoubleClick(ByVal x As Single, ByVal y As Single)
            Click(x, y)
            If (_state And stDone) = 0 Then Finish()
        End Sub

        Private Sub Finish()
            If Compute() Is Nothing Then Return
            _state = _state Or stDone
            _overlay.PickPointsDone(Me)
        End Sub

        ''' <summary>Makes the mode's lines or regions from the points in the points container, and the tool's values; Nothing when the points are too few.</summary>
        Private Function Compute() As Double()
            _toolData = Nothing
            If _points Is Nothing Then Return Nothing
            Dim p As New List(Of PointF)
            For i As Integer = 0 To _points.Count - 1
                Dim pts As Object = Nothing
                _points.GetFeaturePoints(i, pts)
                p.Add(New PointF(pts(0).x, pts(0).y))
            Next
            Dim lines As New List(Of PointF())
            Dim region As PointF() = Nothing
            Dim d(10) As Double
            Select Case _mode
                Case 8
                    If p.Count < 2 Then Return Nothing
                    lines.Add({p(0), p(1)})
                Case 1
                    If p.Count < 2 Then Return Nothing
                    Dim mx As Double = p.Average(Function(q) q.X), my As Double = p.Average(Function(q) q.Y)
                    Dim sxx As Double = p.Sum(Function(q) (q.X - mx) ^ 2), syy As Double = p.Sum(Function(q) (q.Y - my) ^ 2), sxy As Double = p.Sum(Function(q) (q.X - mx) * (q.Y - my))
                    Dim t As Double = 0.5 * Math.Atan2(2 * sxy, sxx - syy)
                    Dim along As List(Of Double) = p.Select(Function(q) (q.X - mx) * Math.Cos(t) + (q.Y - my) * Math.Sin(t)).ToList()
                    lines.Add({New PointF(CSng(mx + along.Min() * Math.Cos(t)), CSng(my + along.Min() * Math.Sin(t))), New PointF(CSng(mx + along.Max() * Math.Cos(t)), CSng(my + along.Max() * Math.Sin(t)))})
                    Residuals(d, p.Select(Function(q) Math.Abs(-(q.X - mx) * Math.Sin(t) + (q.Y - my) * Math.Cos(t))))
                Case 2, 4
                    If p.Count < 3 Then Return Nothing
                    Dim cx, cy, r As Double
                    If Not FitCircle(p, cx, cy, r) Then Return Nothing
                    d(5) = cx : d(6) = cy : d(7) = r
                    Residuals(d, p.Select(Function(q) Math.Abs(Math.Sqrt((q.X - cx) ^ 2 + (q.Y - cy) ^ 2) - r)))
                    If _mode = 2 Then
                        region = Arc(cx, cy, r, 0, 2 * Math.PI, 64, False)
                    Else
                        ' The arc runs from the first point to the last, on the side of the second.
                        Dim a0 As Double = Math.Atan2(p(0).Y - cy, p(0).X - cx)
                        Dim sweep As Double = Turn(Math.Atan2(p(p.Count - 1).Y - cy, p(p.Count - 1).X - cx) - a0)
                        If Turn(Math.Atan2(p(1).Y - cy, p(1).X - cx) - a0) > sweep Then sweep -= 2 * Math.PI
                        d(0) = Math.Abs(sweep) * 180 / Math.PI
                        lines.Add(Arc(cx, cy, r, a0, sweep, 32, True))
                    End If
                Case 16, 65536
                    If p.Count < If(_mode = 16, 3, 4) Then Return Nothing
                    Dim c As PointF, a0, a1, r As Double
                    If _mode = 16 Then
                        ' Three points: the vertex is the second.
                        c = p(1)
                        a0 = Math.Atan2(p(0).Y - c.Y, p(0).X - c.X)
                        a1 = Math.Atan2(p(2).Y - c.Y, p(2).X - c.X)
                        r = Math.Min(Distance(p(0), c), Distance(p(2), c)) / 3
                        lines.Add({p(0), p(1), p(2)})
                    Else
                        ' Two lines (first two points, last two): the angle from the first's direction to the second's, at their crossing.
                        a0 = Math.Atan2(p(1).Y - p(0).Y, p(1).X - p(0).X)
                        a1 = Math.Atan2(p(3).Y - p(2).Y, p(3).X - p(2).X)
                        c = Crossing(p(0), p(1), p(2), p(3))
                        r = Math.Min(Distance(p(0), p(1)), Distance(p(2), p(3))) / 3
                    End If
                    Dim sweep As Double = Turn(a1 - a0 + Math.PI) - Math.PI
                    Dim range As Integer = If(_properties Is Nothing, 0, CInt(_properties(0)))
                    d(0) = sweep * 180 / Math.PI
                    If range = 1 AndAlso d(0) < 0 Then d(0) += 360
                    If range = 2 Then d(0) = Math.Abs(d(0))
                    d(5) = c.X : d(6) = c.Y : d(7) = r
                    lines.Add(Arc(c.X, c.Y, r, a0, sweep, 16, True))
                Case 32
                    ' A base line through the first two points, then a line from it to each further point, square to it.
                    If p.Count < 3 Then Return Nothing
                    lines.Add({p(0), p(1)})
                    Dim len As Double = Distance(p(0), p(1))
                    If len = 0 Then Return Nothing
                    Dim ux As Double = (p(1).X - p(0).X) / len, uy As Double = (p(1).Y - p(0).Y) / len
                    For Each q As PointF In p.Skip(2)
                        Dim s As Double = (q.X - p(0).X) * ux + (q.Y - p(0).Y) * uy
                        lines.Add({New PointF(CSng(p(0).X + s * ux), CSng(p(0).Y + s * uy)), q})
                    Next
                Case Else
                    Return Nothing
            End Select
            If _lines IsNot Nothing Then
                _lines.Reset()
                For Each l As PointF() In lines
                    _lines.SetFeaturePoints(_lines.Count, l)
                Next
            End If
            If _regions IsNot Nothing Then
                _regions.Reset()
                If region IsNot Nothing Then _regions.SetFeaturePoints(0, region)
            End If
            _toolData = d
            Return d
        End Function

        ''' <summary>Slots 1 to 4: the least, greatest, mean and root-mean-square distance of the points from the fitted shape.</summary>
        Private Shared Sub Residuals(ByVal d As Double(), ByVal dist As IEnumerable(Of Double))
            d(1) = dist.Min() : d(2) = dist.Max() : d(3) = dist.Average() : d(4) = Math.Sqrt(dist.Average(Function(v) v * v))
        End Sub

        ''' <summary>The least-squares circle through the points (centre and radius); False when they lie on a line.</summary>
        Private Shared Function FitCircle(ByVal p As List(Of PointF), ByRef cx As Double, ByRef cy As Double, ByRef r As Double) As Boolean
            Dim mx As Double = p.Average(Function(q) q.X), my As Double = p.Average(Function(q) q.Y)
            Dim suu, svv, suv, suuu, svvv, suvv, svuu As Double
            For Each q As PointF In p
                Dim u As Double = q.X - mx, v As Double = q.Y - my
                suu += u * u : svv += v * v : suv += u * v
                suuu += u * u * u : svvv += v * v * v : suvv += u * v * v : svuu += v * u * u
            Next
            Dim det As Double = suu * svv - suv * suv
            If Math.Abs(det) < 0.000001 Then Return False
            Dim bu As Double = (suuu + suvv) / 2, bv As Double = (svvv + svuu) / 2
            Dim uc As Double = (bu * svv - bv * suv) / det, vc As Double = (bv * suu - bu * suv) / det
            cx = mx + uc : cy = my + vc
            r = Math.Sqrt(uc * uc + vc * vc + (suu + svv) / p.Count)
            Return True
        End Function

        ''' <summary>Points along a circle from an angle through a sweep (radians); the whole circle leaves out its end point.</summary>
        Private Shared Function Arc(ByVal cx As Double, ByVal cy As Double, ByVal r As Double, ByVal a0 As Double, ByVal sweep As Double, ByVal n As Integer, ByVal withEnd As Boolean) As PointF()
            Dim pts(If(withEnd, n, n - 1)) As PointF
            For i As Integer = 0 To pts.Length - 1
                Dim a As Double = a0 + sweep * i / n
                pts(i) = New PointF(CSng(cx + r * Math.Cos(a)), CSng(cy + r * Math.Sin(a)))
            Next
            Return pts
        End Function

        ''' <summary>An angle brought into 0 to 2 pi.</summary>
        Private Shared Function Turn(ByVal a As Double) As Double
            a = a Mod (2 * Math.PI)
            Return If(a < 0, a + 2 * Math.PI, a)
        End Function

        Private Shared Function Distance(ByVal a As PointF, ByVal b As PointF) As Double
            Return Math.Sqrt((a.X - b.X) ^ 2 + (a.Y - b.Y) ^ 2)
        End Function

        ''' <summary>Where the lines through a-b and c-d cross (for parallel lines, halfway between b and c).</summary>
        Private Shared Function Crossing(ByVal a As PointF, ByVal b As PointF, ByVal c As PointF, ByVal d As PointF) As PointF
            Dim den As Double = (a.X - b.X) * (c.Y - d.Y) - (a.Y - b.Y) * (c.X - d.X)
            If Math.Abs(den) < 0.000001 Then Return New PointF((b.X + c.X) / 2, (b.Y + c.Y) / 2)
            Dim t As Double = ((a.X - c.X) * (c.Y - d.Y) - (a.Y - c.Y) * (c.X - d.X)) / den
            Return New PointF(CSng(a.X + t * (b.X - a.X)), CSng(a.Y + t * (b.Y - a.Y)))
        End Function
    End Class
End Namespace
