' Stand-in for DevComponents.DotNetBar.SubItemsCollection: the items under an item or a bar.
Namespace DevComponents.DotNetBar
    Public Class SubItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseItem)

        Private ReadOnly _owner As BaseItem

        Public Sub New(ByVal owner As BaseItem)
            _owner = owner
        End Sub

        ''' <summary>Raised after an item is added, removed or replaced, or the collection is cleared.</summary>
        Public Event Changed As System.EventHandler

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As BaseItem)
            item.Parent = _owner
            MyBase.InsertItem(index, item)
            RaiseEvent Changed(Me, System.EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, System.EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changed(Me, System.EventArgs.Empty)
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As BaseItem)
            MyBase.SetItem(index, item)
            RaiseEvent Changed(Me, System.EventArgs.Empty)
        End Sub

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
    End Class
End Namespace
