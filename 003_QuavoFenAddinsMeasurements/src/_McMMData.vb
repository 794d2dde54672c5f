' Declares the measurement-data members that scripts can call: removing an object, statistics over
' all objects or over one class, filling raw statistic arrays, finding the sub-feature near an
' image point, the overlay, and export to a destination or as an XML string. A measurement is
' given as an eMeasures value or as a MeasEntry.
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Display.Overlays

''' <summary>The script interface of the measurement data of an image (McMMData).</summary>
Public Interface _McMMData
    Sub Remove(ByVal NItem As Object)
    ReadOnly Property Statistics(ByVal Measurement As eMeasures) As StatsClass
    ReadOnly Property Statistics(ByVal Meas As MeasEntry) As StatsClass
    ''' <summary>
    ''' These four overloads differ only in how the class (index or name) and the measurement
    ''' (eMeasures or MeasEntry) are given. A MeasEntry can also name the statistic for a
    ''' measurement with several values per object.
    ''' </summary>
    ReadOnly Property ClassStatistics(ByVal ClassIndex As Integer, ByVal Meas As MeasEntry) As StatsClass
    ReadOnly Property ClassStatistics(ByVal ClassIndex As Integer, ByVal Measurement As eMeasures) As StatsClass
    ReadOnly Property ClassStatistics(ByVal ClassName As String, ByVal Measurement As eMeasures) As StatsClass
    ReadOnly Property ClassStatistics(ByVal ClassName As String, ByVal Meas As MeasEntry) As StatsClass
    Sub CalcStatistics(ByVal MeasName As MeasEntry, ByRef OutStats As Double())
    Sub CalcClassStatistics(ByVal ClassIndex As Integer, ByVal MeasName As MeasEntry, ByRef OutStats As Double())
    Function GetSubFeatureFromPoint(ByVal imPoint As SINGLEPOINT, ByVal sRadius As Single) As McMMSubFeature
    ReadOnly Property Overlay() As McGraphOverlay
    Sub ExportMeasurements(ByVal Destination As Object)
    Function GetMeasurementsAsXMLStr() As String
End Interface
