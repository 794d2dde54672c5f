' Stand-in for the host's Adjust.LookupTable.BestFit command: its low and high best-fit settings
' (percent of the image's pixels below the black and the white level) and, when run, a best-fit
' lookup table on the active image.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.Display
    Public Class BestFit
        Inherits OneInputCommand(Of Object)

        <CommandParameter>
        Public Property Low As Double = 0.5
        <CommandParameter>
        Public Property High As Double = 99.5

        Private Sub BestFit_Executed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Executed
            Dim img As QuavoFen.IQL.Engine.McImage = If(TryCast(Input.Value, QuavoFen.IQL.Engine.McImage), Application.ActiveImage)
            If img Is Nothing Then Return
            Dim h As New QuavoFen.IQL.Operations.McHistogram(img)
            h.Compute()
            h.BestFitBalance = (High - Low) / (Low + High)
            Dim r As Double() = h.BestFitRange((Low + High) / 2, 0)
            img.LookupTables(0).BlackLevel = r(0)
            img.LookupTables(0).WhiteLevel = r(1)
        End Sub
    End Class
End Namespace
