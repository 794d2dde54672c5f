Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture
Imports QuavoFen.Addins.Capture

''' <summary>Part 008 (Addins.Capture): the Cameras ribbon and capture panel, with the simulated camera.</summary>
<Collection("Program")>
Public Class CaptureTests
    Private Const ProgId As String = "QuavoFen.Addins.Capture.McAddInCaptureControls"

    ''' <summary>Pumps messages until the condition holds (or the time is up).</summary>
    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal ms As Integer = 5000) As Boolean
        Dim until As DateTime = DateTime.Now.AddMilliseconds(ms)
        While Not condition() AndAlso DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
        Return condition()
    End Function

    ''' <summary>Starts the program with simulation turned on (as the panel's button does) and the camera active.</summary>
    Private Shared Function StartWithCamera(ByRef addin As McAddInCaptureControls) As McApplication
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        app.Settings("QuavoFen.Addins.Capture", "Global").Set("EnableSimulation", True)
        addin = CType(app.AddIns.ItemObject(ProgId), McAddInCaptureControls)
        Return app
    End Function

    <Fact>
    Public Sub PreviewAndSnap()
        Dim addin As McAddInCaptureControls = Nothing
        Dim app As McApplication = StartWithCamera(addin)
        Try
            Assert.Equal(1, addin.CurrentDevicesInfo.Count)
            Dim di As CaptureDeviceInfo = CType(addin.CurrentDevicesInfo(0), CaptureDeviceInfo)
            Assert.True(addin.OpenDevice(-1, True), di.DeviceName & "|" & di.ActiveDevice & "|" & (app.Capture.ActiveDevice Is Nothing) & "|" & String.Join(";", app.Errors))
            app.Commands("CameraPreview").Execute()
            Assert.True(addin.GetDevice(-1).IsPreviewOn, String.Join(";", app.Errors))
            Dim nSnap As Integer = 0
            AddHandler app.Capture.SnapComplete, Sub(d) nSnap += 1
            app.Commands("CameraSnap").Execute()
            Dim w1 As Integer = app.Windows.Count
            Assert.True(WaitFor(Function() app.Windows.Count >= 2), w1 & "|" & app.Windows.Count & "|" & addin.IsAcquiring(-1) & "|" & addin.GetDevice(-1).FrameCount & "|" & app.Commands("CameraSnap").Text & "|" & nSnap & String.Join(";", app.Errors))
        Finally
            QuavoFen.Start.Program.Shutdown(app)
        End Try
    End Sub
End Class
