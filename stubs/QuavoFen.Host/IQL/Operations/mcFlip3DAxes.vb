' Stand-in for the axes of a 3D flip.
Namespace QuavoFen.IQL.Operations
    Public Enum mcFlip3DAxes
        mcFlip3DAxesX = 0
        mcFlip3DAxesY = 1
        mcFlip3DAxesZ = 2
    End Enum
End Namespace
