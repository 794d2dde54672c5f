' Stand-in for the display's point object (a marker at one position).
Imports System.Drawing

Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObjPoint
        Inherits McGraphObj
        ''' <summary>The marker drawn at the point.</summary>
        Public Property Shape As mcGraphObjPointShape

        ''' <summary>Draws the marker: a circle of 8 view pixels at the point, whatever the shape (the classes' default is a small circle).</summary>
        Friend Overrides Sub Draw(ByVal g As Graphics)
            Dim s As Single = 8 / g.Transform.Elements(0), x, y As Single
            GetCenter(x, y)
            Using p As New Pen(ColorTranslator.FromOle(BorderColor), BorderWidth)
                g.DrawEllipse(p, x - s / 2, y - s / 2, s, s)
            End Using
        End Sub
    End Class
End Namespace
