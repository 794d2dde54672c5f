' Stand-in for Nevron.Chart.NAxisStripeCollection: the stripes of an axis.
Namespace Nevron.Chart
    Public Class NAxisStripeCollection
        Inherits System.Collections.ObjectModel.Collection(Of NAxisStripe)

        Public Overloads Function Add(ByVal from As Double, ByVal [to] As Double) As NAxisStripe
            Dim s As New NAxisStripe(from, [to])
            MyBase.Add(s)
            Return s
        End Function
    End Class
End Namespace
