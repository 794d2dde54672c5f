' Stand-in for DevComponents.DotNetBar.SubItemsCollection: the items under an item or a bar, shown in its control.
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class SubItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseItem)

        Private ReadOnly _ownerItem As BaseItem
        Private ReadOnly _ownerControl As Control

        Public Sub New(ByVal owner As BaseItem)
            _ownerItem = owner
        End Sub

        ''' <summary>The items of a bar control: as in DotNetBar, a container item of the bar's own holds them (their parent).</summary>
        Public Sub New(ByVal owner As Control)
            _ownerControl = owner
            _ownerItem = New BaseItem()
        End Sub

        ''' <summary>Raised after an item is added, removed or replaced, or the collection is cleared.</summary>
        Public Event Changed As EventHandler

        Private ReadOnly Property Container As Control
            Get
                If _ownerControl IsNot Nothing Then Return _ownerControl
                Return If(_ownerItem Is Nothing, Nothing, _ownerItem.ItemControl)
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
            item.Parent = _ownerItem
            MyBase.InsertItem(index, item)
            If Container IsNot Nothing Then
                Container.Controls.Add(item.ItemControl)
                Container.Controls.SetChildIndex(item.ItemControl, index)
            End If
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            If Container IsNot Nothing Then Container.Controls.Remove(Me(index).ItemControl)
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            If Container IsNot Nothing Then
                For Each i As BaseItem In Me
                    Container.Controls.Remove(i.ItemControl)
                Next
            End If
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As BaseItem)
            RemoveItem(index)
            InsertItem(index, item)
        End Sub
    End Class
End Namespace
