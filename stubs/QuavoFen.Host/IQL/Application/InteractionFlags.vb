' Stand-in for the host's interaction kinds of a command.
Namespace QuavoFen.IQL.Application
    <Flags>
    Public Enum InteractionFlags
        None = 0
        MouseResponsiveDrag = 1
        mcInteractionNo = None
    End Enum
End Namespace
