' Stand-in for Nevron.Chart.WinForm.NState: the saved state of a chart control (a designer resource).
Namespace Nevron.Chart.WinForm
    <Serializable()>
    Public Class NState
    End Class
End Namespace
