''' <summary>
''' Declares two measurement add-in contracts. IMcMOptions covers measurement descriptors and the
''' current selection, number formatting, segmentation and histogram settings, and the
''' classification classes, colours and palette. IMcMeasurements is the command surface for
''' creating, selecting, calibrating, exporting, importing and deleting measured features, and it
''' raises ToolbarButtonsChanged. Many parameters and results are typed Object, so only the
''' implementation decides which concrete types they accept.
''' </summary>
Public Interface IMcMOptions
    ReadOnly Property AllMeasurements() As DescrCollection
    ReadOnly Property SelMeasurements() As MeasCollection
    ReadOnly Property Segmentation() As McMMOptions.McMMSegmentationOptions
    Property HistOptions() As HistogramOptions
    Function FormatNumbers(ByVal value As Object, ByVal MeasName As String) As String
    Function IsMeasurementNumerical(ByVal MeasName As String) As Boolean
    ''' <summary>
    ''' Besides returning a type, the method can hand back a descriptor through the ByRef v.
    ''' </summary>
    Function IsMeasurementSupported(ByVal MeasType As McMMSubFeature.mcmmsfTypes, ByVal MeasName As String, ByRef v As MeasDescriptor) As McMMSubFeature.mcmmsfTypes
    Property NDecimals() As Short
    Property ActiveClass() As Integer
    ReadOnly Property Classes() As MMClasses
    Property ClassColorEnd() As System.Drawing.Color
    Property ClassColorSpins() As Integer
    Property ClassColorStart() As System.Drawing.Color
    ReadOnly Property ClassPaletteBytes() As Byte()

    ReadOnly Property ClassificationPalette() As Quavofen.IQL.Utils.McPseudoColorPalette
    Sub CreateClassificationPalette()
    Property ParentClassName() As String
End Interface

''' <summary>
''' The fixed GUID is this interface's COM identity, so changing its members while keeping the GUID
''' breaks COM clients built against the old layout.
''' </summary>
<Global.System.Runtime.InteropServices.Guid("2603270D-9FFB-4c80-9374-EB8F4E8A4B2D")> _
Public Interface IMcMeasurements
    Event ToolbarButtonsChanged()
    ReadOnly Property FeatureContainers(ByVal ContType As McMeasurements.enumMMFeatures) As QuavoFen.IQL.Features.McFeatures
    Sub ShowOptions()
    Sub LoadSettings(ByVal Source As Object, Optional ByVal NeedUpdate As Boolean = True)
    Sub SaveSettings(ByVal Destination As Object)
    Function GetViewData(ByVal DVWindowData As McMeasurements.enumDVTypes) As Object
    Sub DeleteAll()
    Sub DeleteSelected()
    Function CalibrateByFeature(ByVal vSubFeature As Object, _
                                ByVal MeasName As String, _
                                Optional ByVal image As QuavoFen.IQL.Engine.McImage = Nothing, _
                                Optional ByVal bShowDialog As Boolean = True, _
                                Optional ByVal bChooseMeasure As Boolean = False) As QuavoFen.IQL.Calibrations.McSpatialCalib

    Function SetFeatureAsXAxis(ByVal vSubFeature As Object) As QuavoFen.IQL.Calibrations.McSpatialCalib

    Sub Export(ByVal Destination As Object, ByVal Flags As McMeasurements.mcDataExportFlags)
    Sub ShowOverlay(ByVal bShow As Boolean)
    Sub ShowMeasurements(ByVal Flag As McMeasurements.enumShowMeasFlags)
    Sub Archive()
    Function Add(ByVal emmtMeasType As McMeasurements.enumMMSTypes, ByVal Coords As Object) As McMMFeature
    Function SnapFeatureToImage(ByVal Feature As McMMFeature) As Boolean
    Sub Selection(ByVal SelectionFlag As McMeasurements.enumMMSelTypes, ByVal vSubFeatures As Object)
    Sub ExportData(ByVal Destination As Object, ByVal Flags As McMeasurements.mcDataExportFlags)
    Sub ImportMeasurements(ByVal Source As Object)
    Sub ExportMeasurements(ByVal Destination As Object)
    Sub AddFeaturesAsManualMeasurements(ByVal srcFeatures As QuavoFen.IQL.Features.McFeatures)
    Sub BeginUpdateBlock(ByVal bDisableUpdate As Boolean)
    ''' <summary>
    ''' With no arguments, it calibrates with distance 0 in pixel units under the name "Auto
    ''' calibration".
    ''' </summary>
    Function AutoCalibrate(Optional ByVal CalDist As Double = 0,
                Optional ByVal CalUnits As QuavoFen.IQL.Calibrations.mcSpatialUnit = QuavoFen.IQL.Calibrations.mcSpatialUnit.muPixel,
                Optional ByVal CalName As String = "Auto calibration") As QuavoFen.IQL.Calibrations.McSpatialCalib
    ''' <summary>
    ''' Results come back through two channels: the Integer return value and the ByRef vOutLine.
    ''' </summary>
    Function LocateEdgePoints(ByVal vFeatures As Object, _
                              ByVal vLine As Object, _
                              ByRef vOutLine As Object, _
                              ByVal OneEdgeOnly As Boolean) As Integer
    Function AddDerivedMeasurement(ByVal MeasType As McMeasurements.enumMMDTypes, Optional ByVal sParents As String = "") As List(Of McMMFeature)
    Function IsButtonEnabled(ByVal ToolButton As McMeasurements.enumMMTypesButtons) As Boolean

    Sub ShowObjectWindowDlg(ByVal bShowElseHide As Boolean)
    Sub ShowDataTable(ByVal bShowElseHide As Boolean)
End Interface
