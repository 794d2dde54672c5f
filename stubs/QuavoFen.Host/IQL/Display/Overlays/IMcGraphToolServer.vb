' Stand-in for the host overlay's drawing tool: which overlay it draws on and what it draws.
Namespace QuavoFen.IQL.Display.Overlays
    Public Interface IMcGraphToolServer
        ReadOnly Property ActiveOverlay As McGraphOverlay
        ReadOnly Property ToolClassName As String
    End Interface
End Namespace
