' Stand-in for the object manager's object types (numbers the code passes).
Namespace QuavoFen.IQL.ObjectManager
    Public Enum mcobjTypeEnum
        mcobjTypeNone = 0
    End Enum
End Namespace
