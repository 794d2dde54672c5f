' Stand-in for the SCalibration add-in's automatic calibration from a stage micrometer: the spacing of the
' micrometer's lines in the active image (the period of its column profile) and the known distance between
' lines give the pixel size; the new calibration (by pixel size, a lens calibration) is added to the application's calibrations.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations

Namespace QuavoFen.Addins.SCalibration.Commands
    Public Class AutoCalibration
        Inherits QuavoFen.Commands.OneOutputCommand(Of McSpatialCalib)

        Public Property ReferenceCalibration As Boolean
        Public Property CalibrationName As String = ""
        Public Property Units As mcSpatialUnit
        ''' <summary>The distance between two lines of the micrometer, in Units.</summary>
        Public Property Distance As Double
        Public Property ShowReferenceTicks As Boolean

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Output.Value = Nothing
            Dim img As QuavoFen.IQL.Engine.McImage = McApplication.ThisApplication.ActiveImage
            If img Is Nothing OrElse Distance <= 0 Then Return
            Dim period As Double = LinePeriod(img.Bitmaps(0))
            If period <= 0 Then Return
            Dim calib As New McSpatialCalib With {.Name = CalibrationName, .Unit = Units, .PixelSizeX = Distance / period, .PixelSizeY = Distance / period,
                .Flags = mccfCalibFlags.mccfID_PIXELSIZECAL}
            McApplication.ThisApplication.SpatialCalibs.Add(calib)
            Output.Value = calib
        End Sub

        ''' <summary>The spacing in pixels of the vertical lines: the first peak of the column profile's autocorrelation (0 when there is none).</summary>
        Public Shared Function LinePeriod(ByVal bmp As System.Drawing.Bitmap) As Double
            Dim n As Integer = bmp.Width
            Dim profile(n - 1) As Double
            For x As Integer = 0 To n - 1
                For y As Integer = 0 To bmp.Height - 1 Step Math.Max(1, bmp.Height \ 64)
                    profile(x) += bmp.GetPixel(x, y).GetBrightness()
                Next
            Next
            Dim mean As Double = profile.Average()
            For x As Integer = 0 To n - 1
                profile(x) -= mean
            Next
            Dim ac(n \ 2) As Double
            For lag As Integer = 0 To n \ 2
                For x As Integer = 0 To n - 1 - lag
                    ac(lag) += profile(x) * profile(x + lag)
                Next
            Next
            If ac(0) <= 0 Then Return 0
            Dim lagStart As Integer = 1
            While lagStart < ac.Length AndAlso ac(lagStart) > 0
                lagStart += 1
            End While
            For lag As Integer = lagStart + 1 To ac.Length - 2
                If ac(lag) > 0 AndAlso ac(lag) >= ac(lag - 1) AndAlso ac(lag) > ac(lag + 1) Then
                    Dim denom As Double = ac(lag - 1) - 2 * ac(lag) + ac(lag + 1)
                    Return lag + If(denom = 0, 0, 0.5 * (ac(lag - 1) - ac(lag + 1)) / denom)
                End If
            Next
            Return 0
        End Function
    End Class
End Namespace
