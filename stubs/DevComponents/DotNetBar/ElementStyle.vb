' Stand-in for DevComponents.DotNetBar.ElementStyle: the look of an item's background or title.
Namespace DevComponents.DotNetBar
    Public Class ElementStyle
        Public Property CornerType As eCornerType
        Public Property MarginLeft As Integer
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property PaddingTop As Integer
        Public Property Alignment As System.Drawing.StringAlignment
        Public Property GradientAngle As Integer
        Public Property BackColor1 As New ElementColor()
        Public Property BackColor2 As New ElementColor()
        Public Property BorderColor As New ElementColor()
        Public Property ForeColor As New ElementColor()
    End Class

    Public Class ElementColor
        Public Property Color As System.Drawing.Color
        Public Property ColorSchemePart As eColorSchemePart
    End Class

    Public Enum eCornerType
        Square
        Rounded
    End Enum

    Public Enum eColorSchemePart
        None
        PanelBackground
        PanelBorder
        PanelText
    End Enum

    Public Enum eDotNetBarStyle
        StyleManagerControlled
    End Enum
End Namespace
