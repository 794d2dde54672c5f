' Stand-in for the display's polyline object.
Imports System.Drawing

Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObjPoly
        Inherits McGraphObj

        Public ReadOnly Property Points As New List(Of PointF)
        Private ReadOnly _ends As New Dictionary(Of mcGraphObjWhichEnd, mcGraphObjLineEnding)

        Public Property LineEnding(ByVal which As mcGraphObjWhichEnd) As mcGraphObjLineEnding
            Get
                Return If(_ends.ContainsKey(which), _ends(which), mcGraphObjLineEnding.mcGraphObjLineEndingNone)
            End Get
            Set(ByVal value As mcGraphObjLineEnding)
                _ends(which) = value
            End Set
        End Property

        ''' <summary>Appends x, y pairs.</summary>
        Public Sub AddPoints(ByVal xy As Single())
            For i As Integer = 0 To xy.Length - 2 Step 2
                Points.Add(New PointF(xy(i), xy(i + 1)))
            Next
            Overlay?.Changed()
        End Sub

        ''' <summary>Removes a point; -1 removes all.</summary>
        Public Sub RemovePoint(ByVal index As Integer)
            If index < 0 Then Points.Clear() Else Points.RemoveAt(index)
            Overlay?.Changed()
        End Sub

        Friend Overrides Sub Draw(ByVal g As Graphics)
            If Points.Count < 2 Then Return
            Using p As New Pen(ColorTranslator.FromOle(BorderColor), BorderWidth)
                If LineEnding(mcGraphObjWhichEnd.mcGraphObjEndLineEnding) <> mcGraphObjLineEnding.mcGraphObjLineEndingNone Then p.CustomEndCap = New Drawing2D.AdjustableArrowCap(4, 4)
                g.DrawLines(p, Points.ToArray())
            End Using
        End Sub

        ''' <summary>Whether the last point joins the first (a polygon).</summary>
        Public Property Closed As Boolean

        Public ReadOnly Property PointCount As Integer
            Get
                Return Points.Count
            End Get
        End Property

        ''' <summary>Appends points.</summary>
        Public Sub AddPoints(ByVal pts As QuavoFen.IQL.ObjectManager.SINGLEPOINT())
            For Each p As QuavoFen.IQL.ObjectManager.SINGLEPOINT In pts
                Points.Add(New PointF(p.x, p.y))
            Next
            Overlay?.Changed()
        End Sub


        ''' <summary>The points as SINGLEPOINTs; returns their number (which -1: the number only).</summary>
        Public Overloads Function GetPoints(ByVal which As Integer, ByRef points As Object) As Integer
            If which <> -1 Then points = Me.Points.Select(Function(p) New QuavoFen.IQL.ObjectManager.SINGLEPOINT(p.X, p.Y)).ToArray()
            Return Me.Points.Count
        End Function
    End Class
End Namespace
