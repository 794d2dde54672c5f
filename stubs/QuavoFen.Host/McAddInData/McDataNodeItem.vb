' Stand-in for the host's entry of a data node list (McDataNodes.Current): the node it stands for.
Namespace McAddInData
    Public Class McDataNodeItem
        Public Sub New(ByVal node As McDataNode)
            Me.Node = node
        End Sub

        ''' <summary>The node (Nothing when none is chosen).</summary>
        Public Property Node As McDataNode
    End Class
End Namespace
