' Stand-in for the SCalibration add-in's predictive calibration: the pixel size of each lens (and zoom)
' from the camera's pixel size and the magnifications of the lens, the coupler and the zoom; the new
' calibrations (by pixel size, lens calibrations) are added to the application's calibrations.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations

Namespace QuavoFen.Addins.SCalibration.Calibration.Spatial
    Public Class CreatePredictive
        Inherits QuavoFen.Commands.OneOutputCommand(Of List(Of McSpatialCalib))

        ''' <summary>The names of the lenses to calibrate.</summary>
        Public Property Lenses As Array
        Public Property CouplerZoom As Double = 1
        Public Property Zooms As Double() = {1.0}
        ''' <summary>Added to the lens name to name its calibration.</summary>
        Public Property Suffix As String = ""
        Public Property Units As mcSpatialUnit
        ''' <summary>The camera's pixel size in micrometers.</summary>
        Public Property PixelSize As Double

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim app As McApplication = McApplication.ThisApplication
            Dim list As New List(Of McSpatialCalib)
            For Each name As String In If(Lenses, New String() {})
                Dim lens As QuavoFen.IQL.Microscopy.Info.McLens = app.Lenses(name)
                If lens Is Nothing OrElse lens.Magnification <= 0 Then Continue For
                For Each zoom As Double In Zooms
                    Dim size As Double = PixelSize / (lens.Magnification * CouplerZoom * zoom) / MicronsPerUnit(Units)
                    Dim calib As New McSpatialCalib With {.Name = name & Suffix & If(Zooms.Length > 1, String.Format(" {0}x", zoom), ""), .Unit = Units, .PixelSizeX = size, .PixelSizeY = size,
                        .Flags = mccfCalibFlags.mccfID_PIXELSIZECAL}
                    app.SpatialCalibs.Add(calib)
                    list.Add(calib)
                Next
            Next
            Output.Value = list
        End Sub

        ''' <summary>How many micrometers one unit is (a unit that is no length counts as one micrometer).</summary>
        Public Shared Function MicronsPerUnit(ByVal unit As mcSpatialUnit) As Double
            Select Case unit
                Case mcSpatialUnit.mcSpatialUnitnanometer : Return 0.001
                Case mcSpatialUnit.mcSpatialUnitMillimeter : Return 1000.0
                Case mcSpatialUnit.mcSpatialUnitcentimeter : Return 10000.0
                Case mcSpatialUnit.mcSpatialUnitmeter : Return 1000000.0
                Case mcSpatialUnit.mcSpatialUnitkilometer : Return 1000000000.0
                Case mcSpatialUnit.mcSpatialUnitinch : Return 25400.0
                Case mcSpatialUnit.mcSpatialUnitfoot : Return 304800.0
                Case mcSpatialUnit.mcSpatialUnityard : Return 914400.0
                Case mcSpatialUnit.mcSpatialUnitmile : Return 1609344000.0
                Case mcSpatialUnit.mcSpatialUnitmil : Return 25.4
            End Select
            Return 1.0
        End Function
    End Class
End Namespace
