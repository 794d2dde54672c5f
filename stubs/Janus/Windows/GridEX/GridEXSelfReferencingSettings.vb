' Stand-in for Janus.Windows.GridEX.GridEXSelfReferencingSettings: the columns that make a table's rows a tree.
Namespace Janus.Windows.GridEX
    Public Class GridEXSelfReferencingSettings
        Public Property ParentDataMember As String = ""
        Public Property ChildDataMember As String = ""
        Public Property TreatOrphanRowsAsRoot As Boolean
        Public Property ExpandColumn As GridEXColumn
    End Class
End Namespace
