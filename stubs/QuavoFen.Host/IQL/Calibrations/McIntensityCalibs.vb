' Stand-in for the engine's intensity calibrations: the list, and the event of a change of one.
Namespace QuavoFen.IQL.Calibrations
    Public Class McIntensityCalibs
        Inherits System.Collections.ObjectModel.Collection(Of McIntensityCalib)

        Public Event Changed(ByVal Calib As IMcIntensityCalib, ByVal PropertyChanged As Integer)

        ''' <summary>Tells that a property of a calibration changed.</summary>
        Public Sub OnChanged(ByVal calib As McIntensityCalib, ByVal propertyChanged As Integer)
            RaiseEvent Changed(calib, propertyChanged)
        End Sub
    End Class
End Namespace
