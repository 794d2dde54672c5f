' Stand-in for the host's spatial calibration add-in (SCalibration): calibration names and descriptions.
Imports QuavoFen.IQL.Calibrations

Namespace QuavoFen.Addins.SCalibration
    Public Class McSCalibration
        Implements Extensibility.IDTExtensibility2

        Private Shared _this As McSCalibration

        ''' <summary>The add-in instance (the host always has it).</summary>
        Public Shared Function ThisAddin() As McSCalibration
            If _this Is Nothing Then _this = New McSCalibration()
            Return _this
        End Function

        ''' <summary>The name shown for the calibration at index Ind: names used by an earlier calibration get " (n)".</summary>
        Public Shared Function CheckUniqueName(ByVal calibs As McSpatialCalibs, ByVal Ind As Short, ByVal sName As String) As String
            Dim same As Integer = 0
            For i As Integer = 0 To Math.Min(CInt(Ind), calibs.Count) - 1
                If calibs(i).Name = sName Then same += 1
            Next
            Return If(same = 0, sName, String.Format("{0} ({1})", sName, same + 1))
        End Function

        ''' <summary>A short description of a calibration (markup for a tooltip).</summary>
        Public Function GetCalIntoText(ByVal calib As McSpatialCalib) As String
            If calib Is Nothing Then Return "(none)"
            Return String.Format("<b>{0}</b><br/>{1} x {2} {3}/pixel", calib.Name, calib.PixelSizeX, calib.PixelSizeY, calib.UnitAbbrev)
        End Function

        Public Sub OnConnection(ByVal Application As Object, ByVal ConnectMode As Extensibility.ext_ConnectMode, ByVal AddInInst As Object, ByRef custom As Array) Implements Extensibility.IDTExtensibility2.OnConnection
        End Sub

        Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
        End Sub

        Public Sub OnAddInsUpdate(ByRef custom As Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
        End Sub

        ''' <summary>The stand-in's calibrations live in the engine from the start, so there is nothing to set up.</summary>
        Public Sub OnStartupComplete(ByRef custom As Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
        End Sub

        Public Sub OnBeginShutdown(ByRef custom As Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
        End Sub

        ''' <summary>How many times a calibration marker (scale bar) was put on the active image.</summary>
        Public Property MarkersSet As Integer

        ''' <summary>Puts the spatial-calibration marker (scale bar) on the active image.</summary>
        Public Sub SetCalibrationMarker(ByVal bInteractive As Boolean)
            MarkersSet += 1
        End Sub
    End Class
End Namespace
