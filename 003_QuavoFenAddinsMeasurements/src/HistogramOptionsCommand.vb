' Holds the histogram display options as recordable command parameters and applies them to a
' target object, or to the histogram gadget when it is already open. Each property setter stores
' its value and calls AddProp with the matching enum member, so only properties that have been set
' are applied. A command built without a source object is preloaded from the add-in's stored
' histogram options. ApplyProperties caches the open histogram panel, lets the base class apply
' each tracked property through ApplyProperty, then refreshes the histogram once and drops the
' cached panel.
Imports System.ComponentModel
Imports QuavoFen.IQL.Application

Public Class HistogramOptionsCommand
    Inherits MeasurementsOptionsCommand(Of Properties)
    ''' <summary>
    ''' Each member names one public property below and is the key passed to AddProp and
    ''' ApplyProperty.
    ''' </summary>
    Enum Properties
        Measurement
        HistogramLogX
        HistogramLogY
        SelectionColor
        HistogramColoring
        HistogramRangeAuto
        HistogramRangeEnd
        HistogramRangeStart
        HistogramBins
        FilterRangePercent
        ShowFiltersPane
    End Enum

    Sub New()
        Me.New(Nothing)
    End Sub


    Sub New(ByVal parent As McCommand)
        Me.New(parent, Nothing)
    End Sub

    ''' <summary>
    ''' When obj is Nothing the command starts from the add-in's current histogram options; when an
    ''' object is supplied, ReadFromObject here is skipped and the base constructor receives obj
    ''' instead.
    ''' </summary>
    Sub New(ByVal parent As McCommand, ByVal obj As Object)
        MyBase.New(parent, obj, "Measure.FalseColorRules.Gadgets.HistOptions")

        If obj Is Nothing Then
            Me.ReadFromObject(McMeasurements.ThisAddin.Options.HistOptions)
        End If

    End Sub

    ''' <summary>
    ''' The caller's options object goes in as obj, so the add-in defaults are not loaded, and Input
    ''' is set to the active document so the command has a target when run.
    ''' </summary>
    Public Shared Function FromObject(ByVal obj As HistogramOptions) As HistogramOptionsCommand
        ' create storage command without parent
        ' we do not want the advanced dialog options to be saved until the command is executed
        Dim cmd As New HistogramOptionsCommand(Nothing, obj)

        ' set the current document as the input
        cmd.Input.Value = cmd.Application.ActiveDocument

        Return cmd

    End Function

    ''' <summary>
    ''' This attribute sits on the private backing field; the public Measurement property carries
    ''' its own.
    ''' </summary>
    <CommandParameter()>
    Private _measurement As MeasEntry
    Private _histogramLogX As Boolean
    Private _histogramLogY As Boolean
    Private _selectionColor As Color
    Private _histogramColoring As Boolean
    Private _histogramRangeAuto As Boolean
    Private _histogramRangeEnd As Double
    Private _histogramRangeStart As Double
    Private _histogramBins As Integer
    Private _filterRangePercent As Integer
    Private _showFiltersPane As Boolean

    <CommandParameter()>
    Public Property Measurement() As MeasEntry
        Get
            Return _measurement
        End Get
        Set(ByVal value As MeasEntry)
            ' A Nothing value is ignored, so the previous measurement stays and the property is
            ' not marked as set. A new MeasEntry is built from CombinedName, so the command keeps
            ' its own entry rather than the caller's instance.
            If value IsNot Nothing Then
                _measurement = New MeasEntry(value.CombinedName)
                AddProp(Properties.Measurement)
            End If
        End Set
    End Property

    <CommandParameter()>
    Public Property HistogramLogX() As Boolean
        Get
            Return _histogramLogX
        End Get
        Set(ByVal value As Boolean)
            _histogramLogX = value
            AddProp(Properties.HistogramLogX)
        End Set
    End Property

    <CommandParameter()>
    Public Property HistogramLogY() As Boolean
        Get
            Return _histogramLogY
        End Get
        Set(ByVal value As Boolean)
            _histogramLogY = value
            AddProp(Properties.HistogramLogY)
        End Set
    End Property

    <CommandParameter()>
    Public Property SelectionColor() As Color
        Get
            Return _selectionColor
        End Get
        Set(ByVal value As Color)
            _selectionColor = value
            AddProp(Properties.SelectionColor)
        End Set
    End Property

    <CommandParameter()>
    Public Property HistogramColoring() As Boolean
        Get
            Return _histogramColoring
        End Get
        Set(ByVal value As Boolean)
            _histogramColoring = value
            AddProp(Properties.HistogramColoring)
        End Set
    End Property

    <CommandParameter()>
    Public Property HistogramRangeAuto() As Boolean
        Get
            Return _histogramRangeAuto
        End Get
        Set(ByVal value As Boolean)
            _histogramRangeAuto = value
            AddProp(Properties.HistogramRangeAuto)
        End Set
    End Property

    <CommandParameter()>
    Public Property HistogramRangeEnd() As Double
        Get
            Return _histogramRangeEnd
        End Get
        Set(ByVal value As Double)
            _histogramRangeEnd = value
            AddProp(Properties.HistogramRangeEnd)
        End Set
    End Property

    <CommandParameter()>
    Public Property HistogramRangeStart() As Double
        Get
            Return _histogramRangeStart
        End Get
        Set(ByVal value As Double)
            _histogramRangeStart = value
            AddProp(Properties.HistogramRangeStart)
        End Set
    End Property

    <CommandParameter()>
    Public Property HistogramBins() As Integer
        Get
            Return _histogramBins
        End Get
        Set(ByVal value As Integer)
            _histogramBins = value
            AddProp(Properties.HistogramBins)
        End Set
    End Property

    <CommandParameter()>
    Public Property FilterRangePercent() As Integer
        Get
            Return _filterRangePercent
        End Get
        Set(ByVal value As Integer)
            _filterRangePercent = value
            AddProp(Properties.FilterRangePercent)
        End Set
    End Property

    <CommandParameter()>
    Public Property ShowFiltersPane() As Boolean
        Get
            Return _showFiltersPane
        End Get
        Set(ByVal value As Boolean)
            _showFiltersPane = value
            AddProp(Properties.ShowFiltersPane)
        End Set
    End Property


    Public Overrides Sub SaveParameterAsCode(ByVal writer As IO.TextWriter, ByVal tabs As String, ByVal p As PropertyDescriptor, Optional ByVal Flags As RecordingFlags = RecordingFlags.None)
        ' we need to be careful with reading and writing the measurement parameter
        ' it's class derived from numerical property and we don't want to lose the measure unit
        If p.Name = "Measurement" Then
            ' Measurement is written as "InstanceName.Measurement = " followed by the entry's own
            ' recording string, one tab deeper than tabs; every other parameter uses the base
            ' recording.
            Dim str1 As String = tabs + Chr(9) + String.Format("{0}.{1} = {2}", InstanceName, p.Name, Me.Measurement.CreateRecordingString(Me))
            writer.WriteLine(str1)
        Else
            MyBase.SaveParameterAsCode(writer, tabs, p, Flags)
        End If
    End Sub

    ''' <summary>
    ''' Set only while ApplyProperties runs; while it is Nothing, ApplyProperty sends every property
    ''' to the base implementation.
    ''' </summary>
    Dim _hist As DataHistogramDlg
    Protected Overrides Sub ApplyProperty(ByVal toObj As Object, ByVal prop As Properties)
        If _hist Is Nothing Then
            MyBase.ApplyProperty(toObj, prop)
        Else
            With _hist
                ' With the histogram open, the measurement goes to the gadget through
                ' SetMeasurement instead of the base apply, while all other properties still use
                ' the base apply.
                Select Case prop
                    Case Properties.Measurement
                        .SetMeasurement(Me.Measurement)
                    Case Else
                        MyBase.ApplyProperty(toObj, prop)
                End Select
            End With
            ' A ShowFiltersPane change refills the filters pane straight away, after the base
            ' apply has stored the value.
            Select Case prop
                Case Properties.ShowFiltersPane
                    _hist.FillFiltersPane()
            End Select
        End If
    End Sub

    Public Overrides Sub ApplyProperties(ByVal toObj As Object)
        ' False means the panel is not opened; if no histogram is showing, _hist stays Nothing and
        ' only the base apply happens.
        _hist = Me.GetHistogram(False)

        MyBase.ApplyProperties(toObj)

        ' The histogram is refreshed once here after all properties are applied, not once per
        ' property.
        If _hist IsNot Nothing Then
            _hist.UpdateHistProperties(True)
            _hist.FillHistData()
            If Me.ShowFiltersPane Then _hist.FillFiltersPane()
        End If
        ' Cleared so that ApplyProperty calls made outside ApplyProperties never reach an old
        ' panel.
        _hist = Nothing
    End Sub

End Class
