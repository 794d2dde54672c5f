' Stand-in for the object manager's BASIC_STATISTICS value type: the basic statistics of a list of values.
Namespace QuavoFen.IQL.ObjectManager
    Public Structure BASIC_STATISTICS
        Public Count As Integer
        Public Mean As Double
        Public StdDev As Double
        Public Minimum As Double
        Public Maximum As Double
        Public Range As Double
        Public Sum As Double
        Public IndexOfMinimum As Integer
        Public IndexOfMaximum As Integer
    End Structure
End Namespace
