' Stand-in for the host's extended command: recorded with options (merged with the last one of its kind).
Namespace QuavoFen.IQL.Application
    Public Class McCommandExtended
        Inherits McCommand

        Public Overloads Sub Record(ByVal options As RecordOptions)
            Dim rec As List(Of McCommand) = Application.Commands.Recorded
            If (options And RecordOptions.Merge) <> 0 AndAlso rec.Count > 0 AndAlso rec(rec.Count - 1).GetType() Is Me.GetType() Then rec.RemoveAt(rec.Count - 1)
            Record()
        End Sub
    End Class
End Namespace
