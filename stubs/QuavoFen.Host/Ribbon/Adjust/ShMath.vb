' Stand-in for the Adjust ribbon's shared arithmetic, visible wherever its namespace is imported.
Namespace QuavoFen.Ribbon.Adjust
    Public Module ShMath
        ''' <summary>The least of several numbers.</summary>
        Public Function Min(ByVal ParamArray values As Integer()) As Integer
            Return values.Min()
        End Function
    End Module
End Namespace
