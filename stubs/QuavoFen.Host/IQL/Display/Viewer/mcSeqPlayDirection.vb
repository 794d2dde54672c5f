' Stand-in for the directions a view plays a sequence in.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcSeqPlayDirection
        mcSeqPlayDirectionStop = 0
        mcSeqPlayDirectionForward = 1
        mcSeqPlayDirectionBackward = 2
    End Enum
End Namespace
