Imports QuavoFen.IQL.Application

''' <summary>The start: add-ins connected through the host's list, the main window built from their markup.</summary>
<Collection("Program")>
Public Class StartTests
    <Fact>
    Public Sub StartConnectsEveryAddInAndShutdownDisconnects()
        Dim app As McApplication = QuavoFen.Start.Program.Start()
        For Each name As String In QuavoFen.Start.Program.AddInNames
            Assert.True(app.AddIns(name).Connect, name)
        Next
        QuavoFen.Start.Program.Shutdown(app)
        Assert.Empty(app.AddIns.Connected)
    End Sub
End Class
