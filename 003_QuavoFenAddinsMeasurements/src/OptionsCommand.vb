' Holds the measurement add-in's display, snapping, labelling and classification options as a
' recordable command. Each property setter stores a value and registers its key with AddProp, and
' ReadProperty and ApplyProperty copy single keys between the command and an McMMOptions object.
' Values are read either from the add-in's global options in the constructor or from a document's
' measurement data in GetFromDocument, which also keeps that data in m_md. Before each execution
' MyCommand_PreviewExecuted resolves the input document and replaces BaseObject with its options,
' cancelling if there are none. ApplyProperties then writes the values, turns the changed keys
' into dirty bits for the measurement data and change flags for the UI, and fires one UpdateData
' event.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Drawing
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports QuavoFen.IQL.Engine

Imports QuavoFen.Commands.Overlays
Imports QuavoFen.IQL.Display.Overlays

Public Class OptionsCommand
    Inherits MeasurementsOptionsCommand(Of OptionsCommand.Properties)

    ''' <summary>
    ''' Delegates to the full constructor with no parent and no options object, which makes it load
    ''' the add-in's global options.
    ''' </summary>
    Public Sub New()
        Me.New(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Same as the parameterless form but attached to a parent command; the option values still
    ''' come from the add-in's global options.
    ''' </summary>
    Public Sub New(ByVal parent As QuavoFen.IQL.Application.McCommand)
        Me.New(parent, Nothing)
    End Sub
    ''' <summary>
    ''' Hooks PreviewExecuted so that every execution re-resolves its target. Only when obj is
    ''' Nothing does this constructor fill the fields, by reading McMeasurements.ThisAddin.Options;
    ''' a supplied obj is passed to the base constructor and is not read here.
    ''' </summary>
    Public Sub New(ByVal parent As QuavoFen.IQL.Application.McCommand, ByVal obj As Object)
        MyBase.New(parent, obj)
        AddHandler Me.PreviewExecuted, AddressOf MyCommand_PreviewExecuted
        If (obj Is Nothing) Then
            obj = McMeasurements.ThisAddin.Options
            ReadFromObject(obj)
        End If
    End Sub
    ''' <summary>
    ''' Builds a command around a given options object and points its Input at the active document.
    ''' At execution MyCommand_PreviewExecuted replaces BaseObject with the options of Input's
    ''' document, so BaseObject ends up as those options rather than obj.
    ''' </summary>
    Public Shared Function FromObject(ByVal obj As McMMOptions) As OptionsCommand
        FromObject = New OptionsCommand(Nothing, obj)
        FromObject.Input.Value = FromObject.Application.ActiveDocument
    End Function
    ''' <summary>
    ''' BaseObject viewed as McMMOptions; ApplyProperty writes Font, SelMeasurements and Classes
    ''' through it rather than through its toObj argument.
    ''' </summary>
    Private ReadOnly Property MainOptions() As McMMOptions
        Get
            Return BaseObject
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds a Font from the stored name, size and style flags, limited to the styles the family
    ''' offers. The first available style in the order Regular, Bold, Italic, Underline is always
    ''' taken, whatever its option says; each later available style is added only when its option is
    ''' set. Example: a family with Regular, Bold and Italic, FontBold True and FontItalic True
    ''' gives 0 + Bold + Italic = Bold Or Italic; a family lacking Regular but offering Bold gives
    ''' Bold even with FontBold False. Each flag is a distinct bit added at most once, so += acts as
    ''' Or.
    ''' </summary>
    Private Function CreateFont(ByVal opt As McMMOptions) As Drawing.Font
        Dim bFirstStyle As Boolean = False
        Dim newStyle As FontStyle
        ' New FontFamily throws ArgumentException when the name is not an installed family, so a
        ' bad FontName makes this method throw. The family is disposed before the Font is built
        ' from the name.
        Using fam As New FontFamily(opt.FontName)
        With fam
            ' newStyle starts at 0, which is FontStyle.Regular, so this branch leaves the value
            ' unchanged and mainly sets bFirstStyle for the later styles.
            If (.IsStyleAvailable(FontStyle.Regular)) Then
                If (bFirstStyle) Then
                    newStyle += FontStyle.Regular
                Else
                    newStyle = FontStyle.Regular
                End If
                bFirstStyle = True
            End If
            If (.IsStyleAvailable(FontStyle.Bold)) Then
                If (bFirstStyle) Then
                    If (opt.FontBold) Then
                        newStyle += FontStyle.Bold
                    End If
                Else
                    newStyle = FontStyle.Bold
                End If
                bFirstStyle = True
            End If
            If (.IsStyleAvailable(FontStyle.Italic)) Then
                If (bFirstStyle) Then
                    If (opt.FontItalic) Then
                        newStyle += FontStyle.Italic
                    End If
                Else
                    newStyle = FontStyle.Italic
                End If
                bFirstStyle = True
            End If
            If (.IsStyleAvailable(FontStyle.Underline)) Then
                If (bFirstStyle) Then
                    If (opt.FontUnderline) Then
                        newStyle += FontStyle.Underline
                    End If
                Else
                    newStyle = FontStyle.Underline
                End If
                bFirstStyle = True
            End If
        End With
        End Using
        ' No style was available: the (name, size) constructor uses Regular style and
        ' GraphicsUnit.Point, matching the point size used in the other branch.
        If (Not bFirstStyle) Then
            Return New Drawing.Font(opt.FontName, opt.TextSize)
        Else
            ' TextSize is taken as points; ApplyProperty writes SizeInPoints back to TextSize, so
            ' the size round-trips unchanged.
            Return New Drawing.Font(opt.FontName, opt.TextSize, newStyle, GraphicsUnit.Point)
        End If
    End Function
    ''' <summary>
    ''' Copies one option from an McMMOptions into the command. A Nothing source is ignored and no
    ''' key is recorded. Font and Classes need conversion and are handled here; every other key goes
    ''' to the base class.
    ''' </summary>
    Public Overrides Sub ReadProperty(ByVal fromObj As Object, ByVal prop As Properties)
        If (fromObj Is Nothing) Then
            Return
        End If
        Select Case prop
            Case Properties.Font
                ' Implicit conversion: a source that is not an McMMOptions makes this line throw
                ' an InvalidCastException.
                Dim opt As McMMOptions = fromObj
                _Font = CreateFont(opt)
                AddProp(prop)
            Case Properties.Classes
                ' Builds a fresh list from the values of Classes.Items in their enumeration order;
                ' the Long keys are dropped, so only the descriptors reach ApplyProperty, which
                ' hands the list to Classes.Init.
                _classes = New List(Of MMClassDescr)
                For Each kvp As KeyValuePair(Of Long, MMClassDescr) In fromObj.Classes.Items
                    _classes.Add(kvp.Value)
                Next
                AddProp(prop)
            Case Else
                MyBase.ReadProperty(fromObj, prop)
        End Select
    End Sub
    ''' <summary>
    ''' Writes one recorded option to the target. Font, SelMeasurements and Classes go to
    ''' MainOptions; other keys are passed to the base with toObj. The second Select runs after the
    ''' value has been written, so a changed class colour rebuilds the classification palette from
    ''' the new start, end and spin values.
    ''' </summary>
    Protected Overrides Sub ApplyProperty(ByVal toObj As Object, ByVal prop As Properties)
        Select Case prop
            Case Properties.Font
                ' The Font object itself is not kept; only its name, style flags and point size
                ' are stored, and CreateFont rebuilds a Font from them on the next read.
                MainOptions.FontName = Font.Name
                MainOptions.FontBold = Font.Bold
                MainOptions.FontItalic = Font.Italic
                MainOptions.FontUnderline = Font.Underline
                MainOptions.TextSize = Font.SizeInPoints
            Case Properties.SelMeasurements
                ' Clearing and then inserting at index 0 replaces the whole selection with the
                ' command's entries in their order. The dirty bit set here is read back by
                ' md.GetDirty in ApplyProperties.
                MainOptions.SelMeasurements.Clear()
                MainOptions.SelMeasurements.InsertRange(0, SelMeasurements)
                MainOptions.SetDirtyOptions(McMMData.enumSFDirtyFlags.sfdfMeasurementsList)
            Case Properties.Classes
                ' Init receives the list built in ReadProperty or refilled by the Classes setter.
                MainOptions.Classes.Init(_classes)
            Case Else
                MyBase.ApplyProperty(toObj, prop)
        End Select
        Select Case prop
            ' These three keys fall through to the base in the first Select, so the palette is
            ' rebuilt only after they have been applied.
            Case Properties.ClassColorEnd, Properties.ClassColorSpins, Properties.ClassColorStart
                MainOptions.CreateClassificationPalette()
        End Select
    End Sub
    ''' <summary>
    ''' Applies all recorded options through the base, then, if the target is an McMMOptions, works
    ''' out what to refresh. mmFlags starts from the dirty state the options already carry (such as
    ''' sfdfMeasurementsList set by ApplyProperty) and gains bits per group of changed keys; flags
    ''' starts at zero and collects UI change flags. Example: with only NDecimals and Font recorded,
    ''' mmFlags gains sfdfDecimalPlaces and sfdfFont, and flags becomes View Or Data Or
    ''' PanelControls.
    ''' </summary>
    Public Overrides Sub ApplyProperties(ByVal toObj As Object)
        MyBase.ApplyProperties(toObj)
        Dim md As McMMOptions = TryCast(toObj, McMMOptions)
        If (Not md Is Nothing) Then
            Dim mmFlags As McMMData.enumSFDirtyFlags
            Dim flags As Globals.eChangeFlags
            mmFlags = md.GetDirty
            ' Keys that affect tool behaviour, snapping, separation and the active class refresh
            ' the panel controls only, not the view or data.
            If (IsActiveProperties( _
            Properties.AutoSeparationMethod, _
            Properties.AutoSeparation, _
            Properties.AutoSeparationUnlimited, _
            Properties.NMaxPointsArcs, _
            Properties.NMaxPointsCircles, _
            Properties.NMaxPointsLines, _
            Properties.AngleRangeType, _
            Properties.CircleCreationMethod, _
            Properties.SnapRadius, _
            Properties.SnapCircleCalipers, _
            Properties.SnapTimeMs, _
            Properties.SnapLineOpacity, _
            Properties.SnapToEdgeCalipers, _
            Properties.CaliperWidth, _
            Properties.CaliperMatchLength, _
            Properties.ShowToolTips, _
            Properties.SnapTemplateMode, _
            Properties.CloseThresholdToolAfterCount, _
            Properties.AutoSeparationMaxSize, _
            Properties.ActiveClass)) Then
                flags = flags Or Globals.eChangeFlags.PanelControls
            End If
            ' Test for Classes
            If (IsActiveProperties(Properties.Classes)) Then
                ' Changing the class list affects both the view and the data.
                flags = flags Or Globals.eChangeFlags.View Or Globals.eChangeFlags.Data
            End If
            ' Best-fit points, empty data columns and the perpendicular base line only mark hidden
            ' state in mmFlags and raise no UI change flag.
            If (IsActiveProperties(Properties.ShowBestFitPoints, Properties.ShowEmptyDataColumns)) Then
                mmFlags = mmFlags Or McMMData.enumSFDirtyFlags.sfdfHidden
            End If
            If (IsActiveProperties(Properties.ShowPerpBaseLine)) Then
                mmFlags = mmFlags Or McMMData.enumSFDirtyFlags.sfdfHidden
            End If
            If (IsActiveProperties(Properties.NDecimals)) Then
                ' Decimal places change both the displayed values and the data, so View and Data
                ' are raised as well as the dirty bit.
                mmFlags = mmFlags Or McMMData.enumSFDirtyFlags.sfdfDecimalPlaces
                flags = flags Or Globals.eChangeFlags.View Or Globals.eChangeFlags.Data
            End If
            If (IsActiveProperties(Properties.SelMeasurements)) Then
                mmFlags = mmFlags Or McMMData.enumSFDirtyFlags.sfdfMeasurementsList
                flags = flags Or Globals.eChangeFlags.View Or Globals.eChangeFlags.Data
            End If
            If (IsActiveProperties(Properties.TextColor, Properties.Font)) Then
                ' Text colour and font affect the panel controls as well as the view.
                mmFlags = mmFlags Or McMMData.enumSFDirtyFlags.sfdfFont
                flags = flags Or Globals.eChangeFlags.PanelControls Or Globals.eChangeFlags.View
            End If
            If (IsActiveProperties(Properties.LineStyle, Properties.LineWidth, Properties.LineEndsStyle, _
                Properties.FilledOutlines, Properties.ShowPreviewCrossBars)) Then
                ' Line drawing keys, including filled outlines and preview cross bars, share one
                ' dirty bit and redraw the view only.
                mmFlags = mmFlags Or McMMData.enumSFDirtyFlags.sfdfLineProperties
                flags = flags Or Globals.eChangeFlags.View
            End If
            If (IsActiveProperties(Properties.LabelType)) Then
                mmFlags = mmFlags Or McMMData.enumSFDirtyFlags.sfdfLabelText
                flags = flags Or Globals.eChangeFlags.View
            End If
            If (IsActiveProperties(Properties.LabelPosition, Properties.LabelClassColor, Properties.LabelShadow)) Then
                mmFlags = mmFlags Or McMMData.enumSFDirtyFlags.sfdfLabelProperties
                flags = flags Or Globals.eChangeFlags.View
            End If
            If (IsActiveProperties(Properties.ShowUnits, Properties.ShowAbbreviation)) Then
                ' Units and abbreviation change label text as well as label properties, so two
                ' dirty bits are set together.
                mmFlags = mmFlags Or McMMData.enumSFDirtyFlags.sfdfLabelProperties Or _
                McMMData.enumSFDirtyFlags.sfdfLabelType
                flags = flags Or Globals.eChangeFlags.View
            End If
            If (IsActiveProperties(Properties.DynamicLabels, Properties.AutosizeLabels, Properties.AllowMousewheelScaling, _
                    Properties.ShowOnlySelectedLabels, Properties.SelectedLabelAppearance, Properties.FilledOutlinesOpacity)) Then
                ' Label behaviour and outline opacity keys share the overlay-property bit and
                ' redraw the view.
                mmFlags = mmFlags Or McMMData.enumSFDirtyFlags.sfdfOverlayProperty
                flags = flags Or Globals.eChangeFlags.View
            End If
            ' UseShortNames
            If (IsActiveProperties(Properties.UseShortNames)) Then
                ' Short names raise Data only and set no dirty bit.
                flags = flags Or Globals.eChangeFlags.Data
            End If

            ' m_md is only set by GetFromDocument; when it is Nothing the dirty bits are not
            ' pushed to measurement data and no drawn objects are removed, but the event below
            ' still fires.
            If Not m_md Is Nothing Then
                ' Crosshair and snap marker colour add no flags; removing the draw objects is
                ' their only effect here.
                If IsActiveProperties(Properties.ShowCrosshair, Properties.SnapMarkerColor) Then
                    gManualMeasurements.RemoveDrawObjects(Nothing)
                End If
                If IsActiveProperties(Properties.SnapToImage) Then
                    ' SnapToImage removes the draw objects too and additionally refreshes the
                    ' panel controls.
                    gManualMeasurements.RemoveDrawObjects(Nothing)
                    flags = flags Or Globals.eChangeFlags.PanelControls
                End If
                ' Pushes the combined mmFlags, including the bits that were already dirty before
                ' this apply.
                m_md.SetDirtyMeas(mmFlags)
            End If
            ' Fires once per apply, even when both flags and mmFlags are zero.
            gLocalEvents.Fire_UpdateData(flags, Globals.eSource.AnyWindow, mmFlags)
        End If
    End Sub
    ''' <summary>
    ''' Backs AutoSeparationMethod; the field name differs from the property name.
    ''' </summary>
    Private _autoSeparationMethodPostProc As McMMOptions.mcmmSeparationMethod
    Private _autoShowDataTable As Boolean
    ''' <summary>
    ''' Stays Nothing until ReadProperty reads Classes; the Classes setter, ApplyProperty and
    ''' SaveParameterAsCode all use this list.
    ''' </summary>
    Private _classes As List(Of MMClassDescr)
    Private _classColorEnd As Drawing.Color
    Private _classColorSpins As Integer
    Private _classColorStart As Drawing.Color
    Private _snapToPixelCenter As Boolean
    Private _showBestFitPoints As Boolean
    Private _showPerpBaseLine As Boolean
    Private _nDecimals As Integer
    Private _nMaxPointsLines As Integer
    Private _nMaxPointsCircles As Integer
    Private _nMaxPointsArcs As Integer
    ''' <summary>
    ''' Replaced as a whole by the SelMeasurements setter; SaveParameterAsCode writes nothing for it
    ''' while it is Nothing.
    ''' </summary>
    Private _selMeasurements As MeasCollection
    Private _textColor As System.Drawing.Color
    Private _lineStyle As McMMOptions.mcmmlsTypes
    Private _lineWidth As Integer
    Private _lineEndsStyle As McMMOptions.mcmmlesTypes
    Private _angleRangeType As McMMOptions.mcmmangrTypes
    Private _labelType As McMMOptions.mcmmltTypes
    Private _labelPosition As McMMOptions.mcmmlpTypes
    Private _saveMeasToFile As Boolean
    Private _showEmptyDataColumns As Boolean
    ''' <summary>
    ''' Set by CreateFont in ReadProperty or by the Font setter; ApplyProperty reads Name, Bold,
    ''' Italic, Underline and SizeInPoints from it.
    ''' </summary>
    Private _Font As System.Drawing.Font
    Private _filledOutlines As Boolean
    Private _LabelShadow As Boolean
    Private _LabelClassColor As Boolean
    Private _circleCreationMethod As McMMOptions.mcmmccMethods
    Private _showUnits As Boolean
    Private _showAbbreviation As Boolean
    Private _dynamicLabels As Boolean
    Private _AutosizeLabels As Boolean
    Private _AllowMousewheelScaling As Boolean
    Private _ShowOnlySelectedLabels As Boolean
    Private _SelectedLabelAppearance As McMMOptions.mcmmSelectedLabelAppearance
    Private _FilledOutlinesOpacity As Int32
    Private _showPreviewCrossBars As Boolean
    Private _showCrosshair As Boolean
    Private _snapToImage As McMMOptions.mcmmSnapMethods
    Private _snapRadius As Int32
    Private _snapToEdgeCalipers As Int32
    Private _snapCircleCalipers As Int32
    Private _snapMarkerColor As System.Drawing.Color
    Private _snapTimeMs As Int32
    Private _caliperWidth As Integer
    Private _caliperMatchLength As Integer
    Private _showToolTips As Boolean
    Private _snapLineOpacity As Int32
    ''' <summary>
    ''' Created on first read by the Segmentation getter; _IncrementalDistance is created the same
    ''' way by its getter.
    ''' </summary>
    Private _segmentation As SegmentationOptionsCommand
    Private _IncrementalDistance As IncrementalDistanceOptionsCommand

    Private _snapTemplateMode As Boolean
    Private _closeThresholdToolAfterCount As Boolean
    Private _useShortNames As Boolean
    Private _scrollToObject As Boolean

    Private _autoSeparation As Boolean
    Private _autoSeparationMaxSize As Integer
    Private _autoSeparationUnlimited As Boolean
    Private _activeClass As Integer
    Private _SizeIncrement As Integer
    Private _UseRestrictedGrow As Boolean
    Private _MorphoSize As Integer
    ''' <summary>
    ''' Keys used by AddProp, IsActiveProperties, ReadProperty and ApplyProperty. Values follow
    ''' declaration order from zero, so inserting a member shifts the value of every member after
    ''' it.
    ''' </summary>
    Enum Properties
        AutoSeparationMethod
        AutoShowDataTable
        Classes
        ClassColorEnd
        ClassColorSpins
        ClassColorStart
        SnapToPixelCenter
        ShowBestFitPoints
        ShowPerpBaseLine
        NDecimals
        NMaxPointsLines
        NMaxPointsCircles
        NMaxPointsArcs
        SelMeasurements
        TextColor
        LineStyle
        LineWidth
        LineEndsStyle
        AngleRangeType
        LabelType
        LabelPosition
        SaveMeasToFile
        ShowEmptyDataColumns
        Font
        FilledOutlines
        CircleCreationMethod
        ShowUnits
        ShowAbbreviation
        DynamicLabels
        AutosizeLabels
        AllowMousewheelScaling
        ShowOnlySelectedLabels
        SelectedLabelAppearance
        FilledOutlinesOpacity
        ShowPreviewCrossBars
        ShowCrosshair
        SnapToImage
        SnapRadius
        SnapToEdgeCalipers
        SnapCircleCalipers
        SnapMarkerColor
        SnapTimeMs
        CaliperWidth
        CaliperMatchLength
        ShowToolTips
        SnapLineOpacity
        Segmentation
        SnapTemplateMode
        CloseThresholdToolAfterCount
        UseShortNames
        ScrollToObject

        AutoSeparation
        AutoSeparationMaxSize
        AutoSeparationUnlimited
        ActiveClass
        SizeIncrement
        MorphoSize
        IncrementalDistance

        LabelShadow
        LabelClassColor
        UseRestrictedGrow
    End Enum

    ''' <summary>
    ''' Emits script lines that rebuild SelMeasurements and Classes element by element; every other
    ''' parameter is written by the base. Example with InstanceName opt and tabs empty: the list
    ''' line gets one tab, opt.Classes = New System.Collections.Generic.List(Of MMClassDescr), and
    ''' each entry two tabs, opt.Classes.Add(New MMClassDescr(name,color,shape)). A list that is
    ''' Nothing produces no lines at all.
    ''' </summary>
    Public Overrides Sub SaveParameterAsCode(ByVal writer As System.IO.TextWriter, ByVal tabs As String, ByVal p As System.ComponentModel.PropertyDescriptor, Optional ByVal Flags As QuavoFen.IQL.Application.McCommand.RecordingFlags = QuavoFen.IQL.Application.McCommand.RecordingFlags.None)
        If p.Name = "SelMeasurements" Then
            If Not Me._selMeasurements Is Nothing Then
                With writer
                    ' tabs is passed ByVal, so the extra tab only indents the lines written by
                    ' this call.
                    tabs &= vbTab
                    .WriteLine(tabs & "{0}.{1} = New {2}()", Me.InstanceName, p.Name, GetType(MeasCollection).Name)
                    Dim m As MeasEntry
                    For Each m In _selMeasurements
                        ' Each entry formats its own Add argument through CreateRecordingString,
                        ' given this command.
                        Dim l As String = tabs & vbTab & String.Format("{0}.{1}.Add({2})", Me.InstanceName, p.Name, m.CreateRecordingString(Me))
                        .WriteLine(l)
                    Next
                End With
            End If
        ElseIf p.Name = "Classes" Then
            If Not Me._classes Is Nothing Then
                With writer
                    tabs &= vbTab
                    .WriteLine(tabs & "{0}.{1} = New System.Collections.Generic.List(Of {2})", Me.InstanceName, p.Name, GetType(MMClassDescr).Name)
                    Dim m As MMClassDescr
                    For Each m In _classes
                        ' Only DisplayName, LineColor and PointShape are recorded for a class,
                        ' each converted by ValueToCodeString with the caller's Flags.
                        Dim l As String = tabs & vbTab & String.Format("{0}.{1}.Add(New {2}({3},{4},{5}))", _
                                                                       Me.InstanceName, p.Name, GetType(MMClassDescr).Name, _
                                                                       Me.ValueToCodeString(m.DisplayName, Flags), _
                                                                       Me.ValueToCodeString(m.LineColor, Flags), _
                                                                       Me.ValueToCodeString(m.PointShape, Flags))
                        .WriteLine(l)
                    Next
                End With
            End If
        Else
            MyBase.SaveParameterAsCode(writer, tabs, p, Flags)
        End If
    End Sub
    ''' <summary>
    ''' Binds the command to a document's measurement data: resolves the image, keeps its data in
    ''' m_md for ApplyProperties, and reads every option from that data's Options. A Nothing
    ''' document or a document without an image changes nothing, and m_md keeps any earlier value.
    ''' </summary>
    Public Sub GetFromDocument(ByVal doc As QuavoFen.IQL.Application.IMcDocument)
        If Not doc Is Nothing Then
            Dim img As QuavoFen.IQL.Engine.McImage = QuavoFen.Commands.Image.Common.GetImage(doc)
            If Not img Is Nothing Then
                If Not img Is Nothing Then
                    ' If GetMD returns Nothing, m_md is cleared and no options are read.
                    m_md = modGlobals.GetMD(img)
                End If
                If Not m_md Is Nothing Then
                    ReadFromObject(m_md.Options)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs before each execution to pick the target. A command registered in Application.Commands
    ''' is always retargeted to the active document; an unregistered one keeps its Input unless it
    ''' is empty. BaseObject is then replaced by that document's options, and execution is cancelled
    ''' when GetMMOptionsFromDoc returns Nothing.
    ''' </summary>
    Private Sub MyCommand_PreviewExecuted(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If Me.Application.Commands.Exists(Me) Then
            Me.Input.Value = Me.Application.ActiveDocument
        End If
        If Me.Input.Value Is Nothing Then
            Me.Input.Value = Me.Application.ActiveDocument
        End If
        BaseObject = GetMMOptionsFromDoc(Input.Value)
        If BaseObject Is Nothing Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Pattern shared by every parameter below: the setter stores the value, then registers the key
    ''' with AddProp, the key ApplyProperties tests with IsActiveProperties. This one belongs to the
    ''' panel-controls group.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property AutoSeparationMethod() As McMMOptions.mcmmSeparationMethod
        Get
            Return _autoSeparationMethodPostProc
        End Get
        Set(ByVal value As McMMOptions.mcmmSeparationMethod)
            _autoSeparationMethodPostProc = value
            AddProp(Properties.AutoSeparationMethod)
        End Set
    End Property
    ''' <summary>
    ''' Goes to the base ApplyProperty and raises no flag in ApplyProperties.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property AutoShowDataTable() As Boolean
        Get
            Return _autoShowDataTable
        End Get
        Set(ByVal value As Boolean)
            _autoShowDataTable = value
            AddProp(Properties.AutoShowDataTable)
        End Set
    End Property
    ''' <summary>
    ''' The setter copies value's items into the list ReadProperty created, replacing its contents
    ''' while the getter keeps returning the same list object; it needs _classes to exist already.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property Classes() As List(Of MMClassDescr)
        Get
            Return _classes
        End Get
        Set(ByVal value As List(Of MMClassDescr))
            _classes.Clear()
            _classes.InsertRange(0, value)
            AddProp(Properties.Classes)
        End Set
    End Property
    ''' <summary>
    ''' The three class-colour parameters raise no change flags; ApplyProperty rebuilds the
    ''' classification palette after any of them is applied.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property ClassColorEnd() As System.Drawing.Color
        Get
            Return _classColorEnd
        End Get
        Set(ByVal value As System.Drawing.Color)
            _classColorEnd = value
            AddProp(Properties.ClassColorEnd)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property ClassColorSpins() As Integer
        Get
            Return _classColorSpins
        End Get
        Set(ByVal value As Integer)
            _classColorSpins = value
            AddProp(Properties.ClassColorSpins)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property ClassColorStart() As System.Drawing.Color
        Get
            Return _classColorStart
        End Get
        Set(ByVal value As System.Drawing.Color)
            _classColorStart = value
            AddProp(Properties.ClassColorStart)
        End Set
    End Property
    ''' <summary>
    ''' Goes to the base ApplyProperty and raises no flag in ApplyProperties.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property SnapToPixelCenter() As Boolean
        Get
            Return _snapToPixelCenter
        End Get
        Set(ByVal value As Boolean)
            _snapToPixelCenter = value
            AddProp(Properties.SnapToPixelCenter)
        End Set
    End Property
    ''' <summary>
    ''' Marks hidden state in mmFlags when applied, together with ShowEmptyDataColumns.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property ShowBestFitPoints() As Boolean
        Get
            Return _showBestFitPoints
        End Get
        Set(ByVal value As Boolean)
            _showBestFitPoints = value
            AddProp(Properties.ShowBestFitPoints)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property ShowPerpBaseLine() As Boolean
        Get
            Return _showPerpBaseLine
        End Get
        Set(ByVal value As Boolean)
            _showPerpBaseLine = value
            AddProp(Properties.ShowPerpBaseLine)
        End Set
    End Property
    ''' <summary>
    ''' Applied through the base; in ApplyProperties it sets sfdfDecimalPlaces and raises View and
    ''' Data.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property NDecimals() As Int32
        Get
            Return _nDecimals
        End Get
        Set(ByVal value As Int32)
            _nDecimals = value
            AddProp(Properties.NDecimals)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property NMaxPointsLines() As Integer
        Get
            Return _nMaxPointsLines
        End Get
        Set(ByVal value As Integer)
            _nMaxPointsLines = value
            AddProp(Properties.NMaxPointsLines)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property NMaxPointsCircles() As Integer
        Get
            Return _nMaxPointsCircles
        End Get
        Set(ByVal value As Integer)
            _nMaxPointsCircles = value
            AddProp(Properties.NMaxPointsCircles)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property NMaxPointsArcs() As Integer
        Get
            Return _nMaxPointsArcs
        End Get
        Set(ByVal value As Integer)
            _nMaxPointsArcs = value
            AddProp(Properties.NMaxPointsArcs)
        End Set
    End Property
    ''' <summary>
    ''' The setter stores a new MeasCollection built from value rather than value itself;
    ''' ApplyProperty then replaces the options' selection with its entries and marks
    ''' sfdfMeasurementsList.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property SelMeasurements() As MeasCollection
        Get
            Return _selMeasurements
        End Get
        Set(ByVal value As MeasCollection)
            _selMeasurements = New MeasCollection(value)
            AddProp(Properties.SelMeasurements)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property TextColor() As System.Drawing.Color
        Get
            Return _textColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _textColor = value
            AddProp(Properties.TextColor)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property LineStyle() As McMMOptions.mcmmlsTypes
        Get
            Return _lineStyle
        End Get
        Set(ByVal value As McMMOptions.mcmmlsTypes)
            _lineStyle = value
            AddProp(Properties.LineStyle)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property LineWidth() As Integer
        Get
            Return _lineWidth
        End Get
        Set(ByVal value As Integer)
            _lineWidth = value
            AddProp(Properties.LineWidth)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property LineEndsStyle() As McMMOptions.mcmmlesTypes
        Get
            Return _lineEndsStyle
        End Get
        Set(ByVal value As McMMOptions.mcmmlesTypes)
            _lineEndsStyle = value
            AddProp(Properties.LineEndsStyle)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property AngleRangeType() As McMMOptions.mcmmangrTypes
        Get
            Return _angleRangeType
        End Get
        Set(ByVal value As McMMOptions.mcmmangrTypes)
            _angleRangeType = value
            AddProp(Properties.AngleRangeType)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property LabelType() As McMMOptions.mcmmltTypes
        Get
            Return _labelType
        End Get
        Set(ByVal value As McMMOptions.mcmmltTypes)
            _labelType = value
            AddProp(Properties.LabelType)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property LabelPosition() As McMMOptions.mcmmlpTypes
        Get
            Return _labelPosition
        End Get
        Set(ByVal value As McMMOptions.mcmmlpTypes)
            _labelPosition = value
            AddProp(Properties.LabelPosition)
        End Set
    End Property
    ''' <summary>
    ''' Goes to the base ApplyProperty and raises no flag in ApplyProperties.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property SaveMeasToFile() As Boolean
        Get
            Return _saveMeasToFile
        End Get
        Set(ByVal value As Boolean)
            _saveMeasToFile = value
            AddProp(Properties.SaveMeasToFile)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property ShowEmptyDataColumns() As Boolean
        Get
            Return _showEmptyDataColumns
        End Get
        Set(ByVal value As Boolean)
            _showEmptyDataColumns = value
            AddProp(Properties.ShowEmptyDataColumns)
        End Set
    End Property
    ''' <summary>
    ''' The setter keeps the given Font reference; only its name, style flags and point size reach
    ''' the options.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property Font() As System.Drawing.Font
        Get
            Return _Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            _Font = value
            AddProp(Properties.Font)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property FilledOutlines() As Boolean
        Get
            Return _filledOutlines
        End Get
        Set(ByVal value As Boolean)
            _filledOutlines = value
            AddProp(Properties.FilledOutlines)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property LabelShadow() As Boolean
        Get
            Return _LabelShadow
        End Get
        Set(ByVal value As Boolean)
            _LabelShadow = value
            AddProp(Properties.LabelShadow)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property LabelClassColor() As Boolean
        Get
            Return _LabelClassColor
        End Get
        Set(ByVal value As Boolean)
            _LabelClassColor = value
            AddProp(Properties.LabelClassColor)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property CircleCreationMethod() As McMMOptions.mcmmccMethods
        Get
            Return _circleCreationMethod
        End Get
        Set(ByVal value As McMMOptions.mcmmccMethods)
            _circleCreationMethod = value
            AddProp(Properties.CircleCreationMethod)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property ShowUnits() As Boolean
        Get
            Return _showUnits
        End Get
        Set(ByVal value As Boolean)
            _showUnits = value
            AddProp(Properties.ShowUnits)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property ShowAbbreviation() As Boolean
        Get
            Return _showAbbreviation
        End Get
        Set(ByVal value As Boolean)
            _showAbbreviation = value
            AddProp(Properties.ShowAbbreviation)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property DynamicLabels() As Boolean
        Get
            Return _dynamicLabels
        End Get
        Set(ByVal value As Boolean)
            _dynamicLabels = value
            AddProp(Properties.DynamicLabels)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property AutosizeLabels() As Boolean
        Get
            Return _AutosizeLabels
        End Get
        Set(ByVal value As Boolean)
            _AutosizeLabels = value
            AddProp(Properties.AutosizeLabels)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property AllowMousewheelScaling() As Boolean
        Get
            Return _AllowMousewheelScaling
        End Get
        Set(ByVal value As Boolean)
            _AllowMousewheelScaling = value
            AddProp(Properties.AllowMousewheelScaling)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property ShowOnlySelectedLabels() As Boolean
        Get
            Return _ShowOnlySelectedLabels
        End Get
        Set(ByVal value As Boolean)
            _ShowOnlySelectedLabels = value
            AddProp(Properties.ShowOnlySelectedLabels)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property SelectedLabelAppearance() As McMMOptions.mcmmSelectedLabelAppearance
        Get
            Return _SelectedLabelAppearance
        End Get
        Set(ByVal value As McMMOptions.mcmmSelectedLabelAppearance)
            _SelectedLabelAppearance = value
            AddProp(Properties.SelectedLabelAppearance)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property FilledOutlinesOpacity() As Integer
        Get
            Return _FilledOutlinesOpacity
        End Get
        Set(ByVal value As Integer)
            _FilledOutlinesOpacity = value
            AddProp(Properties.FilledOutlinesOpacity)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property ShowPreviewCrossBars() As Boolean
        Get
            Return _showPreviewCrossBars
        End Get
        Set(ByVal value As Boolean)
            _showPreviewCrossBars = value
            AddProp(Properties.ShowPreviewCrossBars)
        End Set
    End Property
    ''' <summary>
    ''' Raises no flag; when m_md is set, applying it removes the manual measurement draw objects.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property ShowCrosshair() As Boolean
        Get
            Return _showCrosshair
        End Get
        Set(ByVal value As Boolean)
            _showCrosshair = value
            AddProp(Properties.ShowCrosshair)
        End Set
    End Property
    ''' <summary>
    ''' When m_md is set, applying it removes the draw objects and refreshes the panel controls.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property SnapToImage() As McMMOptions.mcmmSnapMethods
        Get
            Return _snapToImage
        End Get
        Set(ByVal value As McMMOptions.mcmmSnapMethods)
            _snapToImage = value
            AddProp(Properties.SnapToImage)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property SnapRadius() As Integer
        Get
            Return _snapRadius
        End Get
        Set(ByVal value As Integer)
            _snapRadius = value
            AddProp(Properties.SnapRadius)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property SnapToEdgeCalipers() As Integer
        Get
            Return _snapToEdgeCalipers
        End Get
        Set(ByVal value As Integer)
            _snapToEdgeCalipers = value
            AddProp(Properties.SnapToEdgeCalipers)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property SnapCircleCalipers() As Integer
        Get
            Return _snapCircleCalipers
        End Get
        Set(ByVal value As Integer)
            _snapCircleCalipers = value
            AddProp(Properties.SnapCircleCalipers)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property SnapMarkerColor() As System.Drawing.Color
        Get
            Return _snapMarkerColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _snapMarkerColor = value
            AddProp(Properties.SnapMarkerColor)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property SnapTimeMs() As Integer
        Get
            Return _snapTimeMs
        End Get
        Set(ByVal value As Integer)
            _snapTimeMs = value
            AddProp(Properties.SnapTimeMs)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property CaliperWidth() As Integer
        Get
            Return _caliperWidth
        End Get
        Set(ByVal value As Integer)
            _caliperWidth = value
            AddProp(Properties.CaliperWidth)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property CaliperMatchLength() As Integer
        Get
            Return _caliperMatchLength
        End Get
        Set(ByVal value As Integer)
            _caliperMatchLength = value
            AddProp(Properties.CaliperMatchLength)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property ShowToolTips() As Boolean
        Get
            Return _showToolTips
        End Get
        Set(ByVal value As Boolean)
            _showToolTips = value
            AddProp(Properties.ShowToolTips)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property SnapLineOpacity() As Int32
        Get
            Return _snapLineOpacity
        End Get
        Set(ByVal value As Int32)
            _snapLineOpacity = value
            AddProp(Properties.SnapLineOpacity)
        End Set
    End Property
    ''' <summary>
    ''' The getter creates a child command on first read and sets this command as its
    ''' ParentObjectCommand; the setter stores value.Clone and registers the key. ApplyProperties
    ''' raises no flag for it.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property Segmentation() As SegmentationOptionsCommand
        Get
            If _segmentation Is Nothing Then
                _segmentation = New SegmentationOptionsCommand()
                _segmentation.ParentObjectCommand = Me
            End If
            Return _segmentation
        End Get
        Set(ByVal value As SegmentationOptionsCommand)
            _segmentation = value.Clone
            AddProp(Properties.Segmentation)
        End Set
    End Property
    'IncrementalDistance
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property IncrementalDistance() As IncrementalDistanceOptionsCommand
        Get
            ' Same first-read creation and parent link as Segmentation; the setter likewise stores
            ' value.Clone.
            If _IncrementalDistance Is Nothing Then
                _IncrementalDistance = New IncrementalDistanceOptionsCommand()
                _IncrementalDistance.ParentObjectCommand = Me
            End If
            Return _IncrementalDistance
        End Get
        Set(ByVal value As IncrementalDistanceOptionsCommand)
            _IncrementalDistance = value.Clone
            AddProp(Properties.IncrementalDistance)
        End Set
    End Property

    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property SnapTemplateMode() As Boolean
        Get
            Return _snapTemplateMode
        End Get
        Set(ByVal value As Boolean)
            _snapTemplateMode = value
            AddProp(Properties.SnapTemplateMode)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property CloseThresholdToolAfterCount() As Boolean
        Get
            Return _closeThresholdToolAfterCount
        End Get
        Set(ByVal value As Boolean)
            _closeThresholdToolAfterCount = value
            AddProp(Properties.CloseThresholdToolAfterCount)
        End Set
    End Property
    ''' <summary>
    ''' Raises only the Data change flag in ApplyProperties.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property UseShortNames() As Boolean
        Get
            Return _useShortNames
        End Get
        Set(ByVal value As Boolean)
            _useShortNames = value
            AddProp(Properties.UseShortNames)
        End Set
    End Property
    ''' <summary>
    ''' Goes to the base ApplyProperty and raises no flag in ApplyProperties.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property ScrollToObject() As Boolean
        Get
            Return _scrollToObject
        End Get
        Set(ByVal value As Boolean)
            _scrollToObject = value
            AddProp(Properties.ScrollToObject)
        End Set
    End Property

    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property AutoSeparation() As Boolean
        Get
            Return _autoSeparation
        End Get
        Set(ByVal value As Boolean)
            _autoSeparation = value
            AddProp(Properties.AutoSeparation)
        End Set
    End Property

    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property AutoSeparationMaxSize() As Integer
        Get
            Return _autoSeparationMaxSize
        End Get
        Set(ByVal value As Integer)
            _autoSeparationMaxSize = value
            AddProp(Properties.AutoSeparationMaxSize)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property AutoSeparationUnlimited() As Boolean
        Get
            Return _autoSeparationUnlimited
        End Get
        Set(ByVal value As Boolean)
            _autoSeparationUnlimited = value
            AddProp(Properties.AutoSeparationUnlimited)
        End Set
    End Property
    ''' <summary>
    ''' Part of the panel-controls group in ApplyProperties.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property ActiveClass() As Integer
        Get
            Return _activeClass
        End Get
        Set(ByVal value As Integer)
            _activeClass = value
            AddProp(Properties.ActiveClass)
        End Set
    End Property
    ''' <summary>
    ''' SizeIncrement, UseRestrictedGrow and MorphoSize go to the base ApplyProperty and raise no
    ''' flag in ApplyProperties.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property SizeIncrement() As Integer
        Get
            Return _SizeIncrement
        End Get
        Set(ByVal value As Integer)
            _SizeIncrement = value
            AddProp(Properties.SizeIncrement)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property UseRestrictedGrow() As Boolean
        Get
            Return _UseRestrictedGrow
        End Get
        Set(ByVal value As Boolean)
            _UseRestrictedGrow = value
            AddProp(Properties.UseRestrictedGrow)
        End Set
    End Property
    <QuavoFen.IQL.Application.CommandParameterAttribute()> _
    Property MorphoSize() As Integer
        Get
            Return _MorphoSize
        End Get
        Set(ByVal value As Integer)
            _MorphoSize = value
            AddProp(Properties.MorphoSize)
        End Set
    End Property
End Class
