' Stand-in for DevComponents.DotNetBar.ExpandableSplitter: a splitter that can collapse the control it sizes.
Namespace DevComponents.DotNetBar
    ''' <summary>
    ''' The colour properties, the scheme parts and Style are only stored here, whereas DotNetBar's
    ''' splitter paints its background, grip and expand arrow with them; this one draws as a plain
    ''' Windows Forms splitter. A double-click flips Expanded, which shows or hides
    ''' ExpandableControl and raises ExpandedChanged only when the value really changes.
    ''' </summary>
    Public Class ExpandableSplitter
        Inherits System.Windows.Forms.Splitter
        Public Event ExpandedChanged(ByVal sender As Object, ByVal e As ExpandedChangeEventArgs)
        Public Property BackColor2 As System.Drawing.Color
        Public Property ExpandFillColor As System.Drawing.Color
        Public Property ExpandLineColor As System.Drawing.Color
        Public Property GripDarkColor As System.Drawing.Color
        Public Property GripLightColor As System.Drawing.Color
        Public Property HotBackColor As System.Drawing.Color
        Public Property HotBackColor2 As System.Drawing.Color
        Public Property HotExpandFillColor As System.Drawing.Color
        Public Property HotExpandLineColor As System.Drawing.Color
        Public Property HotGripDarkColor As System.Drawing.Color
        Public Property HotGripLightColor As System.Drawing.Color
        Public Property BackColor2SchemePart As eColorSchemePart
        Public Property BackColorSchemePart As eColorSchemePart
        Public Property ExpandFillColorSchemePart As eColorSchemePart
        Public Property ExpandLineColorSchemePart As eColorSchemePart
        Public Property GripDarkColorSchemePart As eColorSchemePart
        Public Property GripLightColorSchemePart As eColorSchemePart
        Public Property HotBackColor2SchemePart As eColorSchemePart
        Public Property HotBackColorSchemePart As eColorSchemePart
        Public Property HotExpandFillColorSchemePart As eColorSchemePart
        Public Property HotExpandLineColorSchemePart As eColorSchemePart
        Public Property HotGripDarkColorSchemePart As eColorSchemePart
        Public Property HotGripLightColorSchemePart As eColorSchemePart
        Public Property Style As eSplitterStyle
        ''' <summary>The control the splitter collapses and expands.</summary>
        Public Property ExpandableControl As System.Windows.Forms.Control
        Private _expanded As Boolean = True

        ''' <summary>Whether the control it sizes shows; a change is told by ExpandedChanged.</summary>
        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(ByVal value As Boolean)
                If value = _expanded Then Return
                _expanded = value
                If ExpandableControl IsNot Nothing Then ExpandableControl.Visible = value
                RaiseEvent ExpandedChanged(Me, New ExpandedChangeEventArgs(value))
            End Set
        End Property

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            Expanded = Not Expanded
        End Sub

        ''' <summary>Moved to the top or bottom (or back to a side), the splitter keeps its thickness (Mono's splitter kept its height, and
        ''' covered the space the other controls dock in).</summary>
        Public Overrides Property Dock As System.Windows.Forms.DockStyle
            Get
                Return MyBase.Dock
            End Get
            Set(ByVal value As System.Windows.Forms.DockStyle)
                Dim thickness As Integer = Math.Min(Width, Height)
                MyBase.Dock = value
                If value = System.Windows.Forms.DockStyle.Top OrElse value = System.Windows.Forms.DockStyle.Bottom Then Height = thickness Else Width = thickness
            End Set
        End Property
    End Class
End Namespace
