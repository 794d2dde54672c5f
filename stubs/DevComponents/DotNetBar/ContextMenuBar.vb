' Stand-in for DevComponents.DotNetBar.ContextMenuBar: the bar that holds an add-in's popup menus.
Namespace DevComponents.DotNetBar
    Public Class ContextMenuBar
        Inherits Bar

        ''' <summary>Shows the item's sub-items as the control's context menu (a right click opens it).</summary>
        Public Sub SetContextMenuEx(ByVal control As System.Windows.Forms.Control, ByVal item As BaseItem)
            Dim menu As New System.Windows.Forms.ContextMenuStrip()
            AddHandler menu.Opening, Sub(s, e)
                                         menu.Items.Clear()
                                         For Each i As BaseItem In item.SubItems
                                             Dim sub1 As BaseItem = i
                                             Dim mi As New System.Windows.Forms.ToolStripMenuItem(i.Text, i.Image, Sub(a, b) sub1.PerformClick()) With {.Enabled = i.Enabled, .Visible = i.Visible}
                                             If TypeOf i Is ButtonItem Then mi.Checked = CType(i, ButtonItem).Checked
                                             menu.Items.Add(mi)
                                         Next
                                     End Sub
            control.ContextMenuStrip = menu
        End Sub
    End Class
End Namespace
