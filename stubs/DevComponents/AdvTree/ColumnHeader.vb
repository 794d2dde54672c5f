' Stand-in for DevComponents.AdvTree.ColumnHeader: a column of a tree (its width sizes the cells below it).
Namespace DevComponents.AdvTree
    Public Class ColumnHeader
        Inherits System.ComponentModel.Component
        Public Property Name As String = ""
        Public Property Text As String = ""
        Public Property Editable As Boolean = True
        Public Property SortingEnabled As Boolean = True
        Public Property StretchToFill As Boolean
        Public ReadOnly Property Width As New ColumnWidth()
        Public Property MinimumWidth As Integer
    End Class
End Namespace
