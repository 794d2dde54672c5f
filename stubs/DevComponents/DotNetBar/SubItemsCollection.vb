' Stand-in for DevComponents.DotNetBar.SubItemsCollection: the items of a bar or container, shown in its control.
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class SubItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseItem)

        Private ReadOnly _ownerItem As BaseItem
        Private ReadOnly _ownerControl As Control

        Public Sub New(ByVal owner As BaseItem)
            _ownerItem = owner
        End Sub

        Public Sub New(ByVal owner As Control)
            _ownerControl = owner
        End Sub

        Private ReadOnly Property Container As Control
            Get
                Return If(_ownerControl, _ownerItem.ItemControl)
            End Get
        End Property

        Public Sub AddRange(ByVal items As BaseItem())
            For Each i As BaseItem In items
                Add(i)
            Next
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As BaseItem
            Get
                Return Me.FirstOrDefault(Function(i) i.Name = name)
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As BaseItem)
            MyBase.InsertItem(index, item)
            Container.Controls.Add(item.ItemControl)
            Container.Controls.SetChildIndex(item.ItemControl, index)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Container.Controls.Remove(Me(index).ItemControl)
            MyBase.RemoveItem(index)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each i As BaseItem In Me
                Container.Controls.Remove(i.ItemControl)
            Next
            MyBase.ClearItems()
        End Sub
    End Class
End Namespace
