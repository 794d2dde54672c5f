' Stand-in for the engine's image arithmetic interface.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Operations
    Public Interface IMcOperations2
        Function AvgFrames(ByVal frames As McFrame(), Optional ByVal flags As McImageCreateFlags = 0) As McImage
        Sub Mult(ByVal factor As Double, ByVal frame As Object)
    End Interface
End Namespace
