' Holds the measurement name, bin boundaries and class names used to classify objects by one
' variable, and stores them in McSettings. The constructor sets only Measurement, so both arrays
' stay Nothing until assigned or loaded.
Imports System.Windows.Forms
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Features
Imports QuavoFen
Imports QuavoFen.IQL.Display.Overlays

Public Class SingleVariableClassificationOptions

    Public Property Measurement As String
    Public Property BinRanges() As Double()
    Public Property ClassNames() As String()

    Public Sub New()
        Measurement = ""
    End Sub

    Public Sub Load(ByVal MySettings As IQL.Application.McSettings)
        Measurement = MySettings.Get("ClassificationMeasurement", "")
        ' DirectCast succeeds only if the stored object is a Double() or Nothing; any other type
        ' throws InvalidCastException. The fallback Nothing leaves the array unset.
        BinRanges = DirectCast(MySettings.Get("ClassificationBinRanges", Nothing), Double())
        ClassNames = DirectCast(MySettings.Get("ClassificationClassNames", Nothing), String())
    End Sub
    Public Sub Save(ByVal MySettings As IQL.Application.McSettings)
        MySettings.Set("ClassificationMeasurement", Measurement)
        MySettings.Set("ClassificationBinRanges", BinRanges)
        MySettings.Set("ClassificationClassNames", ClassNames)
    End Sub



End Class
