' Stand-in for the host's mcRgnMeasDataDict enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    Public Enum mcRgnMeasDataDict
        Add = 0
        ContainsKey = 1
        Count = 2
        Item = 3
        Keys = 4
    End Enum
End Namespace
