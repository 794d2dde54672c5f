' Stand-in for DevComponents.DotNetBar.RibbonBar: a panel that shows its items as Windows Forms
' controls (labels, text boxes, combo boxes, buttons; containers in a row).
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class RibbonBar
        Inherits Panel

        Private ReadOnly _flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoSize = True}

        Public Sub New()
            Controls.Add(_flow)
            AddHandler Items.Changed, Sub() Rebuild()
        End Sub

        Public ReadOnly Property Items As New SubItemsCollection(Nothing)
        Public Property AutoOverflowEnabled As Boolean
        Public ReadOnly Property BackgroundMouseOverStyle As New ElementStyle()
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public Property ContainerControlProcessDialogKey As Boolean
        Public Property DragDropSupport As Boolean
        Public Property LicenseKey As String
        Public Property Style As eDotNetBarStyle
        Public Property ThemeAware As Boolean
        Public ReadOnly Property TitleStyle As New ElementStyle()
        Public ReadOnly Property TitleStyleMouseOver As New ElementStyle()

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            Rebuild()
        End Sub

        ''' <summary>Shows the items (and those of their containers) as controls.</summary>
        Public Sub Rebuild()
            _flow.Controls.Clear()
            For Each i As BaseItem In Items
                AddItem(i)
            Next
        End Sub

        Private Sub AddItem(ByVal item As BaseItem)
            If Not item.Visible Then Return
            If TypeOf item Is ItemContainer Then
                For Each i As BaseItem In item.SubItems
                    AddItem(i)
                Next
            ElseIf TypeOf item Is TextBoxItem Then
                Dim t As TextBoxItem = CType(item, TextBoxItem)
                Dim box As New TextBox With {.Text = t.ControlText, .Width = 60}
                AddHandler box.TextChanged, Sub() t.ControlText = box.Text
                _flow.Controls.Add(box)
            ElseIf TypeOf item Is ComboBoxItem Then
                Dim c As ComboBoxItem = CType(item, ComboBoxItem)
                Dim box As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
                box.Items.AddRange(c.Items.ToArray())
                If c.SelectedIndex < box.Items.Count Then box.SelectedIndex = c.SelectedIndex
                AddHandler box.SelectedIndexChanged, Sub() c.SelectedIndex = box.SelectedIndex
                _flow.Controls.Add(box)
            ElseIf TypeOf item Is LabelItem Then
                _flow.Controls.Add(New Label With {.Text = item.Text, .AutoSize = True})
            Else
                Dim b As New Button With {.Text = item.Text, .AutoSize = True}
                AddHandler b.Click, Sub() item.RaiseClick()
                _flow.Controls.Add(b)
            End If
        End Sub
    End Class
End Namespace
