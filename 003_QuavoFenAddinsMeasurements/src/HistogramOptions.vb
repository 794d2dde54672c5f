' Holds histogram settings: axis scaling, colouring, value range, bin count, filter range and
' statistics field. Load and Save copy them to and from an McSettings store by key. Bin count and
' filter percent go through clamping setters, so out-of-range stored values are corrected when
' they are read back. Measurement is created with the instance and is neither loaded nor saved by
' these methods.
Imports System.Drawing
Imports System.Windows.Forms
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Application
Imports QuavoFen
Imports QuavoFen.IQL.Display.Overlays


Public Class HistogramOptions

    ''' <summary>
    ''' Created together with the options object and left untouched by Load and Save, so it keeps
    ''' whatever the caller assigns.
    ''' </summary>
    Public Property Measurement As New MeasEntry
    Public Property HistogramLogX As Boolean
    Public Property HistogramLogY As Boolean

    Public Property SelectionColor As System.Drawing.Color
    Public Property HistogramColoring As Boolean

    Public Property HistogramRangeAuto As Boolean
    Public Property HistogramRangeEnd As Double
    Public Property HistogramRangeStart As Double

    ''' <summary>
    ''' Backing fields let the HistogramBins and FilterRangePercent setters clamp values before
    ''' storing them.
    ''' </summary>
    Private m_HistogramBins As Integer
    Private m_FilterRangePercent As Integer

    Public Property HistogramBins As Integer
        Get
            Return m_HistogramBins
        End Get
        Set(ByVal value As Integer)
            ' Keeps at least one bin: for example 0 or -5 becomes 1, and 16 stays 16.
            m_HistogramBins = Math.Max(1, value)
        End Set
    End Property
    Public Property FilterRangePercent As Integer
        Get
            Return m_FilterRangePercent
        End Get
        Set(ByVal value As Integer)
            ' Negative values become 0; there is no upper bound, so 150 is kept as 150.
            m_FilterRangePercent = Math.Max(0, value)
        End Set
    End Property

    Public Property ShowFiltersPane As Boolean
    Public Property StatsField As McMMData.mcStatsTypes

    ''' <summary>
    ''' Assigns through the property setters, so a stored bin count of 0 loads as 1 and a stored
    ''' percent of -3 loads as 0. Range start and end fall back to 0 and 100, and auto range is on.
    ''' </summary>
    Public Sub Load(ByVal MySettings As IQL.Application.McSettings)

        SelectionColor = MySettings.Get("SelectionColor", System.Drawing.Color.Blue)
        HistogramColoring = MySettings.Get("HistogramColoring", True)
        HistogramLogX = MySettings.Get("HistogramLogX", False)
        HistogramLogY = MySettings.Get("HistogramLogY", False)
        HistogramRangeAuto = MySettings.Get("HistogramRangeAuto", True)
        HistogramRangeStart = MySettings.Get("HistogramRangeStart", 0)
        HistogramRangeEnd = MySettings.Get("HistogramRangeEnd", 100)
        HistogramBins = MySettings.Get("HistogramBins", 16)
        FilterRangePercent = MySettings.Get("FilterRangePercent", 10)
        ShowFiltersPane = MySettings.Get("ShowFiltersPane", True)
        StatsField = MySettings.Get("StatsField", McMMData.mcStatsTypes.mcStatsMean)

    End Sub
    ''' <summary>
    ''' Writes the same keys that Load reads; the order differs, which does no harm because each
    ''' value is looked up by key. Measurement is not written.
    ''' </summary>
    Public Sub Save(ByVal MySettings As IQL.Application.McSettings)
        MySettings.Set("HistogramColoring", HistogramColoring)
        MySettings.Set("SelectionColor", SelectionColor)
        MySettings.Set("HistogramLogX", HistogramLogX)
        MySettings.Set("HistogramLogY", HistogramLogY)
        MySettings.Set("HistogramRangeAuto", HistogramRangeAuto)
        MySettings.Set("HistogramRangeStart", HistogramRangeStart)
        MySettings.Set("HistogramRangeEnd", HistogramRangeEnd)
        MySettings.Set("HistogramBins", HistogramBins)
        MySettings.Set("FilterRangePercent", FilterRangePercent)
        MySettings.Set("ShowFiltersPane", ShowFiltersPane)
        MySettings.Set("StatsField", StatsField)

    End Sub


End Class
