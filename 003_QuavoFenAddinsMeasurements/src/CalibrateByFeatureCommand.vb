' Two commands turn one sub-feature into a spatial calibration through gManualMeasurements and
' expose the result on Output. Both take the sub-feature named by FeatureName, or the first
' selected one when the name is empty, and throw a localized exception when none is found.
' SetAsXAxisCommand also requires the feature to have at least two points.
' CalibrateByFeatureCommand copies its length, units and name into shared fields before its call.
' Each Run overload stores the input, runs the command and returns Output.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations

''' <summary>
''' Makes the chosen line feature the X axis of a calibration.
''' </summary>
Public Class SetAsXAxisCommand
    Inherits MeasurementsCommand

    Public Sub New()
        Me.New(CType(Nothing, McCommand))
    End Sub

    Public Sub New(ByVal name As String)
        Me.New(Nothing, name)
    End Sub

	Public Sub New(ByVal parent As McCommand, Optional ByVal name As String = "")
		MyBase.New(parent, name)
	End Sub

	Public Property Output As McCommandOutputArgument(Of McSpatialCalib) = New McCommandOutputArgument(Of McSpatialCalib)(Me)

	Public Overloads Overridable Sub Run(ByVal inp As Object, _
                                         ByRef output As McSpatialCalib)
		OnRunning()
		Me.Input.Value = inp
		Me.Run()
		output = Me.Output.Value
	End Sub

    <CommandParameter()> Public Property FeatureName As String = ""
    ''' <summary>
    ''' The default comes from the CalibratedByFeature resource string and is copied into
    ''' m_DefCalibName on execution.
    ''' </summary>
    <CommandParameter()> Public Property CalibrationName As String = My.Resources.CalibratedByFeature

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        If m_md Is Nothing Then Return
        Dim m_sf As McMMSubFeature = Nothing

        ' An empty FeatureName means use the current selection; when several sub-features are
        ' selected only the first is used.
        If Me.FeatureName = "" Then
            If m_md.SelectedSubFeatures.Count = 0 AndAlso m_sf Is Nothing Then Throw New Exception(LocalString("NoSelectedFeatures"))
            m_sf = m_md.SelectedSubFeatures(0)
        Else
            m_sf = m_md.SubFeature(Me.FeatureName)
            If m_sf Is Nothing Then Throw New Exception(LocalString("CantFindFeature") & Me.FeatureName)
        End If

        ' GetFeaturePoints returns the point count for this sub-feature's index; fewer than two
        ' points cannot define a line, so the calibration is refused.
        Dim gg = Nothing, n = m_sf.GetFeatures().GetFeaturePoints(m_sf.FeatureIndex, gg)
        If n < 2 Then Throw New Exception(LocalString("LineRequiredForCalibration"))

        m_DefCalibName = Me.CalibrationName

        Using New PauseRecording()
            Me.Output.Value = gManualMeasurements.SetFeatureAsXAxis(m_sf)
        End Using

    End Sub
End Class

Public Class CalibrateByFeatureCommand
    Inherits MeasurementsCommand

    Public Sub New()
        Me.New(CType(Nothing, McCommand))
    End Sub

    Public Sub New(ByVal name As String)
        Me.New(Nothing, name)
    End Sub

	Public Sub New(ByVal parent As McCommand, Optional ByVal name As String = "")
		MyBase.New(parent, name)
	End Sub

	Public Property Output As McCommandOutputArgument(Of McSpatialCalib) = New McCommandOutputArgument(Of McSpatialCalib)(Me)

	Public Overloads Overridable Sub Run(ByVal inp As Object, _
                                         ByRef output As McSpatialCalib)
		OnRunning()
		Me.Input.Value = inp
		Me.Run()
		output = Me.Output.Value
	End Sub

	''' <summary>
	''' The calibrations assembly is listed next to this one because the output and Units types come
	''' from QuavoFen.IQL.Calibrations.
	''' </summary>
	Public Overrides ReadOnly Property References() As String()
		Get
			Return New String() {Me.AssemblyName, "QuavoFen.IQL.Calibrations.dll"}
		End Get

	End Property
    <CommandParameter()> Public Property FeatureName As String = ""
    <CommandParameter()> Public Property Measurement As String = ""
    <CommandParameter()> Public Property CalibrationName As String = My.Resources.CalibratedByFeature
    ''' <summary>
    ''' The known length given to the feature, defaulting to 1; it is stored in m_CalibFeatureLength
    ''' on execution.
    ''' </summary>
    <CommandParameter()> Public Property CalibratedLength As Double = 1

    <CommandParameter()> Public Property Units As mcSpatialUnit = mcSpatialUnit.eCalibPixelUnit

    <CommandParameter()> Public Property Interactive As Boolean = False

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        If m_md Is Nothing Then Return
        Dim m_sf As McMMSubFeature = Nothing

        If Me.FeatureName = "" Then
            If m_md.SelectedSubFeatures.Count = 0 AndAlso m_sf Is Nothing Then Throw New Exception(LocalString("NoSelectedFeatures"))
            m_sf = m_md.SelectedSubFeatures(0)
        Else
            m_sf = m_md.SubFeature(Me.FeatureName)
            If m_sf Is Nothing Then Throw New Exception(LocalString("CantFindFeature") & Me.FeatureName)
        End If

        ' Name, length and units reach the calibration through shared fields rather than
        ' arguments, so they have to be set before the call below.
        m_DefCalibName = Me.CalibrationName
        m_CalibFeatureLength = Me.CalibratedLength

        m_LastUnits = Me.Units

        Using L = New PauseRecording()
            ' Interactive is passed for both of the last two arguments, so the one flag drives
            ' both options.
            Me.Output.Value = gManualMeasurements.CalibrateByFeature(m_sf, Me.Measurement, _
                                                                     m_md.Image, Me.Interactive, Me.Interactive)
        End Using

    End Sub

End Class
