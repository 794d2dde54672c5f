' Stand-in for the PowerPacks line: a line between two points of its container.
Namespace Microsoft.VisualBasic.PowerPacks
    Public Class LineShape
        Inherits Shape

        Private _x1, _y1, _x2, _y2 As Integer
        Private _color As Color = Color.Black
        Private _width As Integer = 1

        Public Property X1 As Integer
            Get
                Return _x1
            End Get
            Set(ByVal value As Integer)
                _x1 = value
                Changed()
            End Set
        End Property

        Public Property Y1 As Integer
            Get
                Return _y1
            End Get
            Set(ByVal value As Integer)
                _y1 = value
                Changed()
            End Set
        End Property

        Public Property X2 As Integer
            Get
                Return _x2
            End Get
            Set(ByVal value As Integer)
                _x2 = value
                Changed()
            End Set
        End Property

        Public Property Y2 As Integer
            Get
                Return _y2
            End Get
            Set(ByVal value As Integer)
                _y2 = value
                Changed()
            End Set
        End Property

        Public Property StartPoint As Point
            Get
                Return New Point(_x1, _y1)
            End Get
            Set(ByVal value As Point)
                _x1 = value.X
                _y1 = value.Y
                Changed()
            End Set
        End Property

        Public Property EndPoint As Point
            Get
                Return New Point(_x2, _y2)
            End Get
            Set(ByVal value As Point)
                _x2 = value.X
                _y2 = value.Y
                Changed()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return _color
            End Get
            Set(ByVal value As Color)
                _color = value
                Changed()
            End Set
        End Property

        Public Property BorderWidth As Integer
            Get
                Return _width
            End Get
            Set(ByVal value As Integer)
                _width = value
                Changed()
            End Set
        End Property

        Public Overrides Function GetBounds() As Rectangle
            Dim r As Rectangle = Rectangle.FromLTRB(Math.Min(_x1, _x2), Math.Min(_y1, _y2), Math.Max(_x1, _x2), Math.Max(_y1, _y2))
            r.Inflate(Math.Max(1, _width), Math.Max(1, _width))
            Return r
        End Function

        ''' <summary>
        ''' This stub always draws a plain solid line with _width, unlike PowerPacks, whose
        ''' LineShape also has a BorderStyle property that sets the dash style of the line.
        ''' </summary>
        Public Overrides Sub Draw(ByVal g As Graphics)
            Using p As New Pen(_color, _width)
                g.DrawLine(p, _x1, _y1, _x2, _y2)
            End Using
        End Sub
    End Class
End Namespace
