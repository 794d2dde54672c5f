' Stand-in for Nevron.Chart.NAxisConstLineCollection: the const lines of an axis.
Namespace Nevron.Chart
    Public Class NAxisConstLineCollection
        Inherits System.Collections.ObjectModel.Collection(Of NAxisConstLine)

        Public Overloads Function Add() As NAxisConstLine
            Dim l As New NAxisConstLine()
            MyBase.Add(l)
            Return l
        End Function
    End Class
End Namespace
