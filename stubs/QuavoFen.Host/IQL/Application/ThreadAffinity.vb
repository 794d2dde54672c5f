' Stand-in for the host's ThreadAffinity: where a scheduled command runs.
Namespace QuavoFen.IQL.Application
    Public Enum ThreadAffinity
        Gui = 0
        mcLowThread = 1
        mcHighThread = 2
    End Enum
End Namespace
