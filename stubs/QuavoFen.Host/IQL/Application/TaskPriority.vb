' Stand-in for the host's TaskPriority: how much a command's run matters; None and NoInterest skip the work.
Namespace QuavoFen.IQL.Application
    Public Enum TaskPriority
        None = 0
        NoInterest = 1
        Low = 2
        Normal = 3
        High = 4
    End Enum
End Namespace
