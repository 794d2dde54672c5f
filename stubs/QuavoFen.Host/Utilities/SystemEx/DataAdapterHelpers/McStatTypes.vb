' Stand-in for the host's statistics kinds of data-collector columns (index into a statistics array;
' -1: the column of all statistics).
Namespace QuavoFen.Utilities.SystemEx.DataAdapterHelpers
    Public Enum McStatTypes
        None = -1
        Mean = 0
        StDev = 1
        Min = 2
        Max = 3
        Range = 4
        Sum = 5
        IMin = 6
        IMax = 7
        NItems = 8
    End Enum
End Namespace
