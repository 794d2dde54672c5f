' Stand-in for the direction a view plays a sequence in (stopped, forward, backward).
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum McSequenceDirection
        displaySequenceStop = 0
        mcSeqPlayDirectionStop = 0
        displaySequenceForwardIter = 1
        mcSeqPlayDirectionForward = 1
        displaySequenceBackwardIter = 2
        mcSeqPlayDirectionBackward = 2
    End Enum
End Namespace
