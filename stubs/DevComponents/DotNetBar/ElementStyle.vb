' Stand-in for DevComponents.DotNetBar.ElementStyle: the look of an item or label (kept, not drawn).
Namespace DevComponents.DotNetBar
    ''' <summary>
    ''' Reset clears only the two background colours and the gradient angle, so borders, padding,
    ''' corners, text colours and scheme parts keep whatever values they had.
    ''' </summary>
    Public Class ElementStyle
        Public Property CornerType As eCornerType
        Public Property [Class] As String = ""
        Public Property BackColor As System.Drawing.Color
        Public Property BorderColor As System.Drawing.Color
        Public Property BorderBottom As eStyleBorderType
        Public Property BorderLeft As eStyleBorderType
        Public Property BorderRight As eStyleBorderType
        Public Property BorderTop As eStyleBorderType
        Public Property BorderBottomWidth As Integer
        Public Property BorderLeftWidth As Integer
        Public Property BorderRightWidth As Integer
        Public Property BorderTopWidth As Integer
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property PaddingTop As Integer
        Public Property Name As String = ""
        Public Property TextColor As System.Drawing.Color
        Public Property BackColorSchemePart As eColorSchemePart
        Public Property BackColor2SchemePart As eColorSchemePart
        Public Property BorderColorSchemePart As eColorSchemePart
        Public Property TextColorSchemePart As eColorSchemePart
        Public Property CornerDiameter As Integer
        Public Property TextAlignment As eStyleTextAlignment
        Public Property TextLineAlignment As eStyleTextAlignment
        Public Property MarginLeft As Integer

        Public Property BackColor2 As System.Drawing.Color
        Public Property BackColorGradientAngle As Integer

        ''' <summary>Back to the default look.</summary>
        Public Sub Reset()
            BackColor = System.Drawing.Color.Empty
            BackColor2 = System.Drawing.Color.Empty
            BackColorGradientAngle = 0
        End Sub
        Public Property BorderColor2 As System.Drawing.Color
        Public Property BorderColorLight As System.Drawing.Color
        Public Property BorderColorLight2 As System.Drawing.Color
    End Class
End Namespace
