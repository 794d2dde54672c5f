' Stand-in for the host's Adjust.LookupTable.BestFit command: its low and high best-fit settings
' (percent of the range) and, when run, a best-fit lookup table on the active image.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.Display
    Public Class BestFit
        Inherits OneInputCommand(Of Object)

        <CommandParameter>
        Public Property Low As Double = 10
        <CommandParameter>
        Public Property High As Double = 90

        Private Sub BestFit_Executed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Executed
            Dim img As QuavoFen.IQL.Engine.McImage = If(TryCast(Input.Value, QuavoFen.IQL.Engine.McImage), Application.ActiveImage)
            If img Is Nothing Then Return
            Dim h As New QuavoFen.IQL.Operations.McHistogram(img)
            h.Compute()
            Dim r As Double() = h.BestFitRange(0, 0)
            img.LookupTables(0).BlackLevel = r(0)
            img.LookupTables(0).WhiteLevel = r(1)
        End Sub
    End Class
End Namespace
