' Stand-in for the host's DOUBLERANGE value type: a range of values (start, end).
Namespace QuavoFen.IQL.ObjectManager
    Public Structure DOUBLERANGE
        Public start As Double
        Public [end] As Double

        Public Sub New(ByVal start As Double, ByVal [end] As Double)
            Me.start = start
            Me.end = [end]
        End Sub
    End Structure
End Namespace
