Imports System
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Microscopy.Info


Namespace Commands.SystemSettings
    ''' <summary>
    ''' Applies the properties of the specific camera lens to the input and sets the Channel Calibration from this LensCalibrations Object to the input image.
    ''' If CameraName is "" the system camera is the default.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Apply
        Inherits ImageCommand

        Sub New()

            ' "" selects the system camera.
            Me.CameraName = ""

        End Sub

        <QuavoFen.IQL.Application.CommandParameter(), System.ComponentModel.DefaultValueAttribute("")> _
        Public Property CameraName As String


        Private Sub Apply_Executed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Executed
            Dim img As QuavoFen.IQL.Engine.McImage

            img = Me.Input.Value
            If img Is Nothing Then Exit Sub
            Dim app As Object = Me.Application
            ' Late-bound through Object, so ICalibration is called only when that operator exists.
            If Not app.GetOperator("ICalibration") Is Nothing Then
                img.IntensityCalibration = app.ICalibration.GetSystemCalibration(img)
            End If

            Dim ActiveCalib As McSpatialCalib
            Dim ActiveLens As McLens
            Dim IsCalibrated As Boolean = False


            ' The lens and its calibration come from CameraName.
            If Not Globals.LensCals(CameraName).ActiveCameraLens Is Nothing Then


                ActiveLens = Globals.LensCals(CameraName).ActiveCameraLens
                ActiveLens.ApplyProperties(img)
                ActiveCalib = Globals.LensCals(CameraName).GetCal(ActiveLens)

                'If active calibration exists for lens: check if we need to use smart binning, if yes set calibration for different binnings
                If Not ActiveCalib Is Nothing Then
                    SCalibration.SetSpatialCalibrationWithBinning(img, ActiveCalib)
                    IsCalibrated = True
                End If
            End If
            'if no active calibration or active lens, set default calibration for this camera
            If Not IsCalibrated Then
                ' This fallback uses the default calibration of the camera named by CameraName.
                SCalibration.SetSpatialCalibrationWithBinning(img, Globals.LensCals(CameraName).SystemCameraCalib)
            End If
            ' Only single-channel images are tinted, and the dye is always taken from the system
            ' camera.
            If img.NumberOfChannels = 1 Then
                If (Globals.LensCals("").ActiveCameraDye IsNot Nothing) Then
                    'Tint the image in the color of the active dye
                    Dim t As New QuavoFen.Commands.Image.Tint()
                    t.DyeName = Globals.LensCals("").ActiveCameraDye.Name
                    t.ApplyProperties = True
                    t.IsRecordable = False
                    t.Run(img)
                    t = Nothing

                End If
            End If
            ' Cleared so the next run resolves its input again instead of reusing this image.
            Me.Input.Value = Nothing
        End Sub
    End Class
End Namespace
