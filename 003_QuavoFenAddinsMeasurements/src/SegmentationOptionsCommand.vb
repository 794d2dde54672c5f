' Edits the segmentation options of a document's measurement data as a recordable options command.
' Each parameter setter stores its value and calls AddProp, and the base class reads and applies
' only those active properties against BaseObject. Preview points BaseObject at the segmentation
' options of the input document. FilterRanges has its own read, apply and recording code, because
' the options hold it as a keyed collection but this command holds it as a list. After applying,
' panel controls are refreshed and, for a fixed dark or light phase, an automatic threshold is run
' on the input image.
Imports System.ComponentModel
Imports System.IO
Imports QuavoFen.Addins.ThresholdTool
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Operations
Public Class SegmentationOptionsCommand
    Inherits BaseOptionsCommand(Of Properties)

    Public Sub New()
        Me.New(Nothing, Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        Me.New(parent, Nothing)
    End Sub

    ''' <summary>
    ''' AutoThresholdMethod is hidden and not recorded, leaving AutoThresholding as the visible
    ''' parameter over the same value. Initial values are read from the add-in's global segmentation
    ''' options.
    ''' </summary>
    Public Sub New(ByVal parent As McCommand, ByVal obj As Object)
        MyBase.New(parent)

        GetPropertyDescriptor("AutoThresholdMethod").Recordable = False
        GetPropertyDescriptor("AutoThresholdMethod").Visible = False
        ReadFromObject(McMeasurements.ThisAddin.Options.Segmentation)
    End Sub

    ''' <summary>
    ''' Properties the base class tracks, reads and applies. AutoThresholdMethod is absent because
    ''' it shares its backing field with AutoThresholding.
    ''' </summary>
    Enum Properties
        AutoFindPhase
        Smoothing
        Is8Connected
        CleanBorders
        ApplyFilters
        Accumulate
        UseObjectsAsOutlines
        FillHoles
        AutoThresholding
        FilterRanges
        SegmentationType
        CountFeatureType
        CountFeatureShape
        AutoThresholdBias
        AutoThresholdBiasMethod
        AutoGrowIncrement
        OutlinePixelTiles
    End Enum


    ''' <summary>
    ''' Typed view of BaseObject, which preview sets to the input document's segmentation options.
    ''' </summary>
    Private ReadOnly Property MainOptions() As McMMOptions.McMMSegmentationOptions
        Get
            Return DirectCast(BaseObject, McMMOptions.McMMSegmentationOptions)
        End Get
    End Property
    ''' <summary>
    ''' FilterRanges is read by late binding from the source object's keyed collection. Its Values
    ''' are copied into a fresh list without their keys, and the property is marked active; every
    ''' other property goes to the base reader.
    ''' </summary>
    Public Overrides Sub ReadProperty(ByVal fromObj As Object, ByVal prop As Properties)
        Select Case prop
            Case Properties.FilterRanges
                _filterRanges = New List(Of MeasFilterEntry)
                For Each v As MeasFilterEntry In fromObj.FilterRanges.Values
                    _filterRanges.Add(v)
                Next
                AddProp(prop)
            Case Else
                MyBase.ReadProperty(fromObj, prop)
        End Select
    End Sub
    ''' <summary>
    ''' FilterRanges is written to MainOptions rather than toObj: the collection is cleared and
    ''' refilled, each entry keyed by its MeasName.CombinedName.
    ''' </summary>
    Protected Overrides Sub ApplyProperty(ByVal toObj As Object, ByVal prop As Properties)
        Select Case prop
            Case Properties.FilterRanges
                MainOptions.FilterRanges.Clear()
                For Each v As MeasFilterEntry In Me.FilterRanges
                    MainOptions.FilterRanges.Add(v.MeasName.CombinedName, v)
                Next
            Case Else
                MyBase.ApplyProperty(toObj, prop)
        End Select

        Select Case prop
        End Select
    End Sub
    ''' <summary>
    ''' After the base applies the active properties, any listed segmentation property raises the
    ''' PanelControls flag; CountFeatureType and CountFeatureShape are not in the list. flag2 stays
    ''' sfdfNone here, so UpdateData is fired only when that flag is set.
    ''' </summary>
    Public Overrides Sub ApplyProperties(ByVal toObj As Object)
        MyBase.ApplyProperties(toObj)
        Dim flag2 As McMMData.enumSFDirtyFlags

        Dim flag As Globals.eChangeFlags = 0
        flag2 = McMMData.enumSFDirtyFlags.sfdfNone
        Dim op As OptionsCommand

        If Me.IsActiveProperties( _
            Properties.Accumulate, _
            Properties.AutoFindPhase, _
            Properties.Smoothing, _
            Properties.Is8Connected, _
            Properties.CleanBorders, _
            Properties.ApplyFilters, _
            Properties.UseObjectsAsOutlines, _
            Properties.FillHoles, _
            Properties.AutoGrowIncrement, _
            Properties.AutoThresholdBias, _
            Properties.AutoThresholdBiasMethod, _
            Properties.AutoThresholding, Properties.SegmentationType, _
            Properties.FilterRanges, Properties.OutlinePixelTiles) Then
            flag = flag Or Globals.eChangeFlags.PanelControls

        End If
        ' A changed AutoFindPhase runs an automatic threshold unless it is DARK_OR_LIGHT_PHASES,
        ' which jumps straight to the update step. The dark argument is True only for DARK_PHASE.
        If Me.IsActiveProperties( _
            Properties.AutoFindPhase) Then
            If CType(AutoFindPhase, mcFindPhase) = mcFindPhase.DARK_OR_LIGHT_PHASES Then GoTo 1
            ' Recording is paused for the threshold run.
            Using New PauseRecording
                ' The image comes from the parent OptionsCommand's input; with no parent, op is
                ' Nothing and the threshold is skipped.
                op = DirectCast(Me.ParentObjectCommand, OptionsCommand)
                If op IsNot Nothing Then
                    MyThresholdTool.AutoThreshold(QuavoFen.Commands.Image.Common.GetImage(op.Input.Value), CType(AutoFindPhase, mcFindPhase) = mcFindPhase.DARK_PHASE, True)
                End If
            End Using
        End If
1:
        If flag <> 0 OrElse flag2 <> McMMData.enumSFDirtyFlags.sfdfNone Then

            gLocalEvents.Fire_UpdateData(flag, Globals.eSource.AnyWindow, flag2)

        End If
    End Sub

    ''' <summary>
    ''' FilterRanges is recorded as code that rebuilds the list: first a line assigning a new
    ''' List(Of MeasFilterEntry) to InstanceName.FilterRanges, one tab deeper than tabs. Then one
    ''' Add line per entry, built by CreateRecordingString and two tabs deeper. When _filterRanges
    ''' is Nothing nothing is written; other parameters use the base recorder.
    ''' </summary>
    Public Overrides Sub SaveParameterAsCode(ByVal writer As System.IO.TextWriter, ByVal tabs As String, ByVal p As System.ComponentModel.PropertyDescriptor, Optional ByVal Flags As McCommand.RecordingFlags = McCommand.RecordingFlags.None)
        If p.Name = "FilterRanges" Then
            If _filterRanges IsNot Nothing Then
                With writer
                    tabs &= vbTab
                    .WriteLine(tabs & "{0}.{1} = New System.Collections.Generic.List(Of {2})", Me.InstanceName, p.Name, GetType(MeasFilterEntry).Name)
                    For Each v As MeasFilterEntry In _filterRanges
                        Dim s As String = tabs & vbTab & String.Format("{0}.{1}.Add({2})", Me.InstanceName, p.Name, v.CreateRecordingString(Me))
                        .WriteLine(s)
                    Next
                End With
            End If
        Else
            MyBase.SaveParameterAsCode(writer, tabs, p, Flags)
        End If
    End Sub

    ''' <summary>
    ''' A command registered with the application takes the active document as its input; otherwise
    ''' the existing Input is kept. That document's measurement options then supply BaseObject, and
    ''' preview is cancelled when there are none, so nothing is applied.
    ''' </summary>
    Private Sub MyCommand_PreviewExecuted(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.PreviewExecuted
        If Me.Application.Commands.Exists(Me) Then
            Me.Input.Value = Me.Application.ActiveDocument
        End If
        Dim mm As McMMOptions = Me.GetMMOptionsFromDoc(Input.Value)
        If mm Is Nothing Then
            e.Cancel = True
        Else
            Me.BaseObject = mm.Segmentation
        End If
    End Sub

    ''' <summary>
    ''' Like every parameter below except AutoThresholdMethod, the setter stores the value and calls
    ''' AddProp, marking the property active for the base class.
    ''' </summary>
    Private _countFeatureType As McMMData.NewFeaturesType
    <CommandParameter()> Public Property CountFeatureType() As McMMData.NewFeaturesType
        Get
            Return _countFeatureType
        End Get
        Set(ByVal value As McMMData.NewFeaturesType)
            _countFeatureType = value
            AddProp(Properties.CountFeatureType)
        End Set
    End Property

    Private _countFeatureShape As McMMData.NewFeaturesShape
    <CommandParameter()> Public Property CountFeatureShape() As McMMData.NewFeaturesShape
        Get
            Return _countFeatureShape
        End Get
        Set(ByVal value As McMMData.NewFeaturesShape)
            _countFeatureShape = value
            AddProp(Properties.CountFeatureShape)
        End Set
    End Property


    Private _autoFindPhase As mcFindPhase
    <CommandParameter()> Public Property AutoFindPhase() As mcFindPhase
        Get
            Return _autoFindPhase
        End Get
        Set(ByVal value As mcFindPhase)
            _autoFindPhase = value
            AddProp(Properties.AutoFindPhase)
        End Set
    End Property
    Private _smoothing As Integer
    <CommandParameter()> Public Property Smoothing() As Integer
        Get
            Return _smoothing
        End Get
        Set(ByVal value As Integer)
            _smoothing = value
            AddProp(Properties.Smoothing)
        End Set
    End Property
    Private _is8Connected As Boolean
    <CommandParameter()> Public Property Is8Connected() As Boolean
        Get
            Return _is8Connected
        End Get
        Set(ByVal value As Boolean)
            _is8Connected = value
            AddProp(Properties.Is8Connected)
        End Set
    End Property
    Private _cleanBorders As mcRegionBorders
    <CommandParameter()> Public Property CleanBorders() As mcRegionBorders
        Get
            Return _cleanBorders
        End Get
        Set(ByVal value As mcRegionBorders)
            _cleanBorders = value
            AddProp(Properties.CleanBorders)
        End Set
    End Property

    Private _applyFilters As Boolean
    <CommandParameter()> Public Property ApplyFilters() As Boolean
        Get
            Return _applyFilters
        End Get
        Set(ByVal value As Boolean)
            _applyFilters = value
            AddProp(Properties.ApplyFilters)
        End Set
    End Property
    Private _accumulate As Boolean
    <CommandParameter()> Public Property Accumulate() As Boolean
        Get
            Return _accumulate
        End Get
        Set(ByVal value As Boolean)
            _accumulate = value
            AddProp(Properties.Accumulate)
        End Set
    End Property
    Private _useObjectsAsOutlines As Boolean
    <CommandParameter()> Public Property UseObjectsAsOutlines() As Boolean
        Get
            Return _useObjectsAsOutlines
        End Get
        Set(ByVal value As Boolean)
            _useObjectsAsOutlines = value
            AddProp(Properties.UseObjectsAsOutlines)
        End Set
    End Property

    Private _fillHoles As Boolean
    <CommandParameter()> Public Property FillHoles() As Boolean
        Get
            Return _fillHoles
        End Get
        Set(ByVal value As Boolean)
            _fillHoles = value
            AddProp(Properties.FillHoles)

        End Set
    End Property

    Private _AutoThresholdBias As Double
    <CommandParameter()> Public Property AutoThresholdBias() As Double
        Get
            Return _AutoThresholdBias
        End Get
        Set(ByVal value As Double)
            _AutoThresholdBias = value
            AddProp(Properties.AutoThresholdBias)
        End Set
    End Property
    Private _AutoThresholdBiasMethod As eBiasMethod
    <CommandParameter()> Public Property AutoThresholdBiasMethod() As eBiasMethod
        Get
            Return _AutoThresholdBiasMethod
        End Get
        Set(ByVal value As eBiasMethod)
            _AutoThresholdBiasMethod = value
            AddProp(Properties.AutoThresholdBiasMethod)
        End Set
    End Property

    Private _AutoGrowIncrement As Integer
    <CommandParameter()> Public Property AutoGrowIncrement() As Integer
        Get
            Return _AutoGrowIncrement
        End Get
        Set(ByVal value As Integer)
            _AutoGrowIncrement = value
            AddProp(Properties.AutoGrowIncrement)
        End Set
    End Property

    ''' <summary>
    ''' AutoThresholdMethod and AutoThresholding share _autoThresholdMethod. This property converts
    ''' between the two enum types by numeric value and, since it does not call AddProp, never marks
    ''' a property active.
    ''' </summary>
    Private _autoThresholdMethod As eAutoThresholdMethod
    <QuavoFen.IQL.Application.CommandParameter()> _
    Public Property AutoThresholdMethod() As mcHistThresholdsMethod
        Get
            Return CType(_autoThresholdMethod, mcHistThresholdsMethod)
        End Get
        Set(ByVal value As mcHistThresholdsMethod)
            _autoThresholdMethod = CType(value, eAutoThresholdMethod)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameter()> _
    Public Property AutoThresholding() As eAutoThresholdMethod
        Get
            Return _autoThresholdMethod
        End Get
        Set(ByVal value As eAutoThresholdMethod)
            _autoThresholdMethod = value
            AddProp(Properties.AutoThresholding)
        End Set
    End Property

    Private _filterRanges As List(Of MeasFilterEntry)
    <CommandParameter()> Public Property FilterRanges() As List(Of MeasFilterEntry)
        Get
            Return _filterRanges
        End Get
        Set(ByVal value As List(Of MeasFilterEntry))
            ' The given items are copied into the existing list, so _filterRanges must already
            ' exist, as ReadProperty creates it. A Nothing value makes InsertRange throw.
            _filterRanges.Clear()
            _filterRanges.InsertRange(0, value)
            AddProp(Properties.FilterRanges)
        End Set
    End Property
    Private _segmentationType As McMMOptions.mcmmSegmentationType
    <CommandParameter()> Public Property SegmentationType() As McMMOptions.mcmmSegmentationType
        Get
            Return _segmentationType
        End Get
        Set(ByVal value As McMMOptions.mcmmSegmentationType)
            _segmentationType = value
            AddProp(Properties.SegmentationType)
        End Set
    End Property
    Private _OutlinePixelTiles As Boolean
    <CommandParameter()> Public Property OutlinePixelTiles() As Boolean
        Get
            Return _OutlinePixelTiles
        End Get
        Set(ByVal value As Boolean)
            _OutlinePixelTiles = value
            AddProp(Properties.OutlinePixelTiles)
        End Set
    End Property
End Class
