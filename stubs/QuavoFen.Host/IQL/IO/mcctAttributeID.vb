' Stand-in for the attribute ids of an engine object's children.
Namespace QuavoFen.IQL.IO
    Public Enum mcctAttributeID
        mcctAttrSynchronizeWithCaller = 1
    End Enum
End Namespace
