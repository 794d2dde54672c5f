Imports QuavoFen.Commands.Capture
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.IQL.Engine

''' <summary>Part 005: the capture commands run by name on the simulated camera, as the start joins them.</summary>
<Collection("Program")>
Public Class CommandsCaptureTests

    ''' <summary>The program started with simulation on and the simulated camera opened.</summary>
    Private Shared Function StartWithSimulation() As McApplication
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        app.Settings("QuavoFen.Addins.Capture", "Global").Set("EnableSimulation", True)
        app.Commands("Capture.OpenDevice").Execute()
        Return app
    End Function

    Private Shared Function Device() As IMcCaptureManagerDevice2
        Return Common.GetCaptureManager().CaptureDevices(0)
    End Function

    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(20)
        While Not done() AndAlso Now < until
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(2)
        End While
        Assert.True(done(), "timed out")
    End Sub

    Private Shared Function Status(ByVal app As McApplication) As InquireStatus.CaptureStatus
        Dim cmd As InquireStatus = CType(app.Commands("Capture.InquireStatus").Instantiate(), InquireStatus)
        cmd.Execute()
        Return cmd.Output.Value
    End Function

    <Fact>
    Public Sub ConnectCreatesTheCaptureManagerAndSimulationGatesTheDevice()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        Assert.NotNull(Common.GetCaptureManager())
        Assert.Equal(InquireStatus.CaptureStatus.NotInitialized, Status(app))
        app.Settings("QuavoFen.Addins.Capture", "Global").Set("EnableSimulation", True)
        Assert.Equal(InquireStatus.CaptureStatus.Idle, Status(app))
        QuavoFen.Start.Program.Shutdown(app)
    End Sub

End Class
