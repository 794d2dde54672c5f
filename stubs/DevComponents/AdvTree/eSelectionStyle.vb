' Stand-in for DevComponents.AdvTree.eSelectionStyle: how the selected node is marked.
Namespace DevComponents.AdvTree
    Public Enum eSelectionStyle
        HighlightCells
        FullRowSelect
        NodeMarker
    End Enum
End Namespace
