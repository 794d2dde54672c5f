' Stand-in for DevComponents.DotNetBar.ItemPanel: a list of items; clicking one selects it and
' raises ItemClick. The list shows only while it holds items, so the controls put into the panel show.
Namespace DevComponents.DotNetBar
    Public Class ItemPanel
        Inherits System.Windows.Forms.Panel

        Public Event ItemClick As System.EventHandler
        Private ReadOnly _list As New System.Windows.Forms.ListBox With {.Dock = System.Windows.Forms.DockStyle.Fill, .IntegralHeight = False, .Visible = False}

        Public Sub New()
            Controls.Add(_list)
            AddHandler _list.SelectedIndexChanged, Sub()
                                                       If _list.SelectedIndex < 0 Then Return
                                                       ClickItem(Items(_list.SelectedIndex))
                                                   End Sub
            AddHandler Items.Changed, Sub()
                                          _list.Items.Clear()
                                          _list.Visible = Items.Count > 0
                                          For Each i As BaseItem In Items
                                              _list.Items.Add(i.Text)
                                          Next
                                      End Sub
        End Sub

        Public ReadOnly Property Items As New SubItemsCollection(CType(Nothing, BaseItem))
        Public Property LicenseKey As String
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public Property ContainerControlProcessDialogKey As Boolean
        Public Property LayoutOrientation As eOrientation

        ''' <summary>Adds an item of this text (a button item) at the end.</summary>
        Public Function AddItem(ByVal text As String) As BaseItem
            Dim item As New ButtonItem(text, text)
            Items.Add(item)
            Return item
        End Function

        ''' <summary>Selects the item (only it) and raises ItemClick.</summary>
        Public Sub ClickItem(ByVal item As BaseItem)
            For Each i As BaseItem In Items
                If TypeOf i Is ButtonItem Then CType(i, ButtonItem).Checked = (i Is item)
            Next
            Dim index As Integer = Items.IndexOf(item)
            If _list.SelectedIndex <> index AndAlso index < _list.Items.Count Then _list.SelectedIndex = index
            RaiseEvent ItemClick(item, System.EventArgs.Empty)
        End Sub

        Public Function SelectedItems() As List(Of BaseItem)
            Return Items.Where(Function(i) TypeOf i Is ButtonItem AndAlso CType(i, ButtonItem).Checked).ToList()
        End Function
    End Class
End Namespace
