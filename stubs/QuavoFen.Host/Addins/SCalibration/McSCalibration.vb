' Stand-in for the host's spatial calibration add-in (SCalibration): calibration names and descriptions; it keeps
' the host's spatial calibrations across runs in the calibrations folder (Calibrations.iqc, as SaveAll writes it).
Imports QuavoFen.IQL.Application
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

        ''' <summary>The file in the host's calibrations folder that keeps the calibrations between runs.</summary>
        Private Shared Function CalibrationsFile() As String
            Return McApplication.ThisApplication.Path(mcPathType.mcPathTypeCalibrations) & "Calibrations.iqc"
        End Function

        ''' <summary>Opens the calibrations kept by the last run (a calibration whose name is here already stays as it is).</summary>
        Public Sub OnStartupComplete(ByRef custom As Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
            If IO.File.Exists(CalibrationsFile()) Then
                Dim open As New Commands.Open With {.FileName = CalibrationsFile()}
                open.Execute()
            End If
        End Sub

        ''' <summary>Keeps every calibration for the next run (the host tells it as it shuts down).</summary>
        Public Sub OnBeginShutdown(ByRef custom As Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
            Dim save As New Commands.SaveAll With {.FileName = CalibrationsFile()}
            save.Execute()
        End Sub

        ''' <summary>How many times a calibration marker (scale bar) was put on the active image.</summary>
        Public Property MarkersSet As Integer

        ''' <summary>Puts the spatial-calibration marker (scale bar) on the active image.</summary>
        Public Sub SetCalibrationMarker(ByVal bInteractive As Boolean)
            MarkersSet += 1
        End Sub
    End Class
End Namespace
