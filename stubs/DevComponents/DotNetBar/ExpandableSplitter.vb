' Stand-in for DevComponents.DotNetBar.ExpandableSplitter: a splitter that can collapse the control it sizes.
Namespace DevComponents.DotNetBar
    Public Class ExpandableSplitter
        Inherits System.Windows.Forms.Splitter
        Public Property BackColor2 As System.Drawing.Color
        Public Property BackColor2SchemePart As eColorSchemePart
        Public Property BackColorSchemePart As eColorSchemePart
        Public Property ExpandFillColor As System.Drawing.Color
        Public Property ExpandFillColorSchemePart As eColorSchemePart
        Public Property ExpandLineColor As System.Drawing.Color
        Public Property ExpandLineColorSchemePart As eColorSchemePart
        Public Property GripDarkColor As System.Drawing.Color
        Public Property GripDarkColorSchemePart As eColorSchemePart
        Public Property GripLightColor As System.Drawing.Color
        Public Property GripLightColorSchemePart As eColorSchemePart
        Public Property HotBackColor As System.Drawing.Color
        Public Property HotBackColor2 As System.Drawing.Color
        Public Property HotBackColor2SchemePart As eColorSchemePart
        Public Property HotBackColorSchemePart As eColorSchemePart
        Public Property HotExpandFillColor As System.Drawing.Color
        Public Property HotExpandFillColorSchemePart As eColorSchemePart
        Public Property HotExpandLineColor As System.Drawing.Color
        Public Property HotExpandLineColorSchemePart As eColorSchemePart
        Public Property HotGripDarkColor As System.Drawing.Color
        Public Property HotGripDarkColorSchemePart As eColorSchemePart
        Public Property HotGripLightColor As System.Drawing.Color
        Public Property HotGripLightColorSchemePart As eColorSchemePart
        Public Property Style As eSplitterStyle

        ''' <summary>The control that the splitter sizes and collapses.</summary>
        Public Property ExpandableControl As System.Windows.Forms.Control

        ''' <summary>False collapses the expandable control (hides it).</summary>
        Public Property Expanded As Boolean
            Get
                Return ExpandableControl Is Nothing OrElse ExpandableControl.Visible
            End Get
            Set(ByVal value As Boolean)
                If ExpandableControl IsNot Nothing Then ExpandableControl.Visible = value
            End Set
        End Property
    End Class
End Namespace
