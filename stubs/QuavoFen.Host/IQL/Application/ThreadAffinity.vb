' Stand-in for the host's ThreadAffinity: the thread a command must run on.
Namespace QuavoFen.IQL.Application
    Public Enum ThreadAffinity
        Any = 0
        STA = 1
        UIThread = 2
        ForceUI = 3
        Background = 4
        None = Any
        UserInterface = STA
        AMC = 2
        Gui = 1
        UI = STA
        mcHighThread = 2
        mcLowThread = 3
        Associated = Any
    End Enum
End Namespace
