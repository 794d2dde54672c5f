' Stand-in for Nevron's range of values (begin to end).
Namespace Nevron.GraphicsCore
    Public Class NRange1DD
        Public Property Begin As Double
        Public Property [End] As Double
        Public Sub New(ByVal begin As Double, ByVal [end] As Double)
            Me.Begin = begin
            Me.End = [end]
        End Sub

        ''' <summary>The value clamped into the range.</summary>
        Public Function GetValueInRange(ByVal value As Double) As Double
            Return Math.Max(Math.Min(Begin, [End]), Math.Min(Math.Max(Begin, [End]), value))
        End Function
    End Class
End Namespace
