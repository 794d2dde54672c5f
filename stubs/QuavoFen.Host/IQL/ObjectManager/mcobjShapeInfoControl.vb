' Stand-in for the object manager's shape query options (numbers the code passes).
Namespace QuavoFen.IQL.ObjectManager
    Public Enum mcobjShapeInfoControl
        mcobjShapeInfoControlSpecified = 0
        fptShape = 1
    End Enum
End Namespace
