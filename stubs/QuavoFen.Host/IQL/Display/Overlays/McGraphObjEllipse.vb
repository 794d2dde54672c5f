' Stand-in for the display's ellipse object (the ellipse in its bounding box).
Imports System.Drawing

Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphObjEllipse
        Inherits McGraphObj

        Friend Overrides Sub Draw(ByVal g As Graphics)
            Using p As New Pen(ColorTranslator.FromOle(BorderColor), BorderWidth)
                g.DrawEllipse(p, Bounds)
            End Using
        End Sub
    End Class
End Namespace
