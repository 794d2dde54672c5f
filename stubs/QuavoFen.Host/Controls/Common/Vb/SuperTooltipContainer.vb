' Stand-in for the host's super tooltip container: the title and body of each item's tooltip.
Imports DevComponents.DotNetBar

Namespace QuavoFen.Controls.Common.Vb
    Public Class SuperTooltipContainer
        Private ReadOnly _items As New Dictionary(Of Object, SuperTooltipInfo)

        Public ReadOnly Property SuperTooltip As New DevComponents.DotNetBar.SuperTooltip()

        ''' <summary>Gives an item or control a tooltip; the title "DefName" stands for none.</summary>
        Public Sub AddSuperTooltip(ByVal item As Object, ByVal title As String, ByVal image As System.Drawing.Image, ByVal body As String, ByVal footer As String)
            _items(item) = New SuperTooltipInfo(If(title = "DefName", "", title), footer, body, image, Nothing, eTooltipColor.Default)
            SuperTooltip.SetSuperTooltip(item, _items(item))
        End Sub

        ''' <summary>Gives every item of the tree, and every button under a control, that has none a tooltip from its text and plain tooltip.</summary>
        Public Sub AddSuperTooltipToTree(ByVal root As Object, ByVal recursive As Boolean, ByVal moduleName As String)
            Dim items As IEnumerable(Of BaseItem)
            If TypeOf root Is System.Windows.Forms.Control Then
                AddButtonTooltips(CType(root, System.Windows.Forms.Control), recursive)
                items = CType(root, System.Windows.Forms.Control).Controls.OfType(Of RibbonBar)().SelectMany(Function(b) b.Items)
            Else
                items = CType(root, BaseItem).SubItems
            End If
            For Each i As BaseItem In items.ToList()
                If Not _items.ContainsKey(i) AndAlso Not String.IsNullOrEmpty(i.Tooltip) Then AddSuperTooltip(i, i.Text, Nothing, i.Tooltip, "")
                If recursive Then AddSuperTooltipToTree(i, True, moduleName)
            Next
        End Sub

        Private Sub AddButtonTooltips(ByVal parent As System.Windows.Forms.Control, ByVal recursive As Boolean)
            For Each c As System.Windows.Forms.Control In parent.Controls
                Dim b As ButtonX = TryCast(c, ButtonX)
                If b IsNot Nothing AndAlso Not _items.ContainsKey(b) AndAlso Not String.IsNullOrEmpty(b.Tooltip) Then AddSuperTooltip(b, b.Text, Nothing, b.Tooltip, "")
                If recursive Then AddButtonTooltips(c, True)
            Next
        End Sub

        Public Sub RemoveSuperTooltip(ByVal item As Object)
            _items.Remove(item)
        End Sub

        Private Function Info(ByVal item As Object) As SuperTooltipInfo
            If Not _items.ContainsKey(item) Then _items(item) = New SuperTooltipInfo()
            Return _items(item)
        End Function

        Public Property Title(ByVal item As Object) As String
            Get
                Return Info(item).HeaderText
            End Get
            Set(ByVal value As String)
                Info(item).HeaderText = value
            End Set
        End Property

        Public Property Body(ByVal item As Object) As String
            Get
                Return Info(item).BodyText
            End Get
            Set(ByVal value As String)
                Info(item).BodyText = value
            End Set
        End Property
        ''' <summary>The image of an item's tooltip.</summary>
        Public Property Image(ByVal item As Object) As System.Drawing.Image
            Get
                Return Info(item).BodyImage
            End Get
            Set(ByVal value As System.Drawing.Image)
                Info(item).BodyImage = value
            End Set
        End Property

        ''' <summary>Removes the tooltips of a control and of every control under it.</summary>
        Public Sub RemoveSuperTooltipFromTree(ByVal root As System.Windows.Forms.Control)
            For Each c As System.Windows.Forms.Control In root.Controls
                RemoveSuperTooltip(c)
                RemoveSuperTooltipFromTree(c)
            Next
            RemoveSuperTooltip(root)
        End Sub
    End Class

End Namespace
