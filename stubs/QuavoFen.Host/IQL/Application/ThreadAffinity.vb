' Stand-in for the host's thread choices for running a command.
Namespace QuavoFen.IQL.Application
    Public Enum ThreadAffinity
        None = 0
        UIThread = 1
        ForceUI = 2
        STA = 3
    End Enum
End Namespace
