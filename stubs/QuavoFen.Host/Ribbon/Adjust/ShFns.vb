' Stand-in for the Adjust add-in's shared functions: colours stored as an index of the known colours.
Imports System.Drawing

Namespace QuavoFen.Ribbon.Adjust
    Public Module ShFns
        ''' <summary>The colour as a storable index (its ARGB value).</summary>
        Public Function IndexFrom(ByVal c As Color) As Integer
            Return c.ToArgb()
        End Function

        Public Function ColorFrom(ByVal index As Object) As Color
            Return Color.FromArgb(CInt(index))
        End Function

        Public Function Min(ByVal ParamArray values As Integer()) As Integer
            Return values.Min()
        End Function
    End Module
End Namespace
