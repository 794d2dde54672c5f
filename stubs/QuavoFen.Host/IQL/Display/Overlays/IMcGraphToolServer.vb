' Stand-in for the host overlay's drawing tool: which overlay it draws on and what it draws.
Namespace QuavoFen.IQL.Display.Overlays
    Public Interface IMcGraphToolServer
        ReadOnly Property ActiveOverlay As McGraphOverlay
        ReadOnly Property ToolClassName As String
        ''' <summary>The class of the objects the tool draws.</summary>
        ReadOnly Property ActiveClassName As String
        ''' <summary>The tool's command word: which command CommandData answers or takes next.</summary>
        Property CommandFlags(ByVal mask As Integer) As Integer
        Property CommandData As Object
    End Interface
End Namespace
