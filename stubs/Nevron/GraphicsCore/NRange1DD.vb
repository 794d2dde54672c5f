' Stand-in for Nevron.GraphicsCore.NRange1DD: a range of values from Begin to End.
Namespace Nevron.GraphicsCore
    Public Class NRange1DD
        Public Sub New()
        End Sub

        Public Sub New(ByVal begin As Double, ByVal [end] As Double)
            Me.Begin = begin
            Me.End = [end]
        End Sub

        Public Property Begin As Double
        Public Property [End] As Double

        ''' <summary>The value clamped into the range.</summary>
        Public Function GetValueInRange(ByVal value As Double) As Double
            Dim lo As Double = Math.Min(Begin, [End]), hi As Double = Math.Max(Begin, [End])
            Return Math.Max(lo, Math.Min(hi, value))
        End Function
    End Class
End Namespace
