' Stand-in for DevComponents.DotNetBar.ShortcutsCollection: the keyboard shortcuts of an item.
Namespace DevComponents.DotNetBar
    Public Class ShortcutsCollection
        Inherits System.Collections.ObjectModel.Collection(Of eShortcut)
    End Class
End Namespace
