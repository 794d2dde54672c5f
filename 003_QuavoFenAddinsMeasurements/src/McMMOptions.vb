' Holds the measurement options (display, labels, snapping, number formatting, selected and
' default measurements, classes and the classification palette) together with a nested
' segmentation options class that owns its own measurement filter ranges. Load reads each value
' from an McSettings store, using a default for each missing key, and then passes the same store
' to the segmentation, sorted-image, Voronoi, table, histogram and incremental-distance option
' objects and to the current data's classifier. Save writes the same keys back in the same order.
' Some state depends on call order: class colours must be read before the classification palette
' is rebuilt, and segmentation Load and Save run a threshold tool or a recipe command against an
' image. Dirty flags collect pending changes, and Apply or the NeedUpdate path of Load pushes a
' refresh out through UpdateData.
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Utils
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Filters.Filter

''' <summary>
''' Root options object handed out through IMcMOptions; it owns one instance each of the
''' segmentation, sorted-image, Voronoi and incremental-distance option objects, all created in the
''' constructor, so these properties are never Nothing after construction.
''' </summary>
Public Class McMMOptions
	Implements IMcMOptions

			''' <summary>
			''' Segmentation settings: threshold or learning segmentation, connectivity, smoothing,
			''' border cleaning and a keyed collection of per-measurement filter ranges that is
			''' persisted as a comma-separated string.
			''' </summary>
			Public Class McMMSegmentationOptions
				''' <summary>
				''' Set for the duration of Load so that assigning SegmentationType there does not
				''' fire a panel update for every loaded value.
				''' </summary>
				Private m_Busy As Boolean
				''' <summary>
				''' Keyed by MeasEntry.CombinedName, so each combined measurement name can hold only
				''' one filter entry.
				''' </summary>
				Private m_FilterRanges As New FilterCollection
				''' <summary>
				''' Takes its measurement descriptors from the parent's AllMeasurements; the
				''' descriptors are used to look up default ranges when filters are added or reset.
				''' </summary>
				Public Sub New(par As McMMOptions)
					Me.AutoThresholdBias = 0.0
					Me.AutoGrowIncrement = 0
					Me.CountFeatureType = McMMData.NewFeaturesType.nftRegion
					Me.CountFeatureShape = McMMData.NewFeaturesShape.nfsDefault
					InitOptions()
					m_AvailableMeasurements = par.AllMeasurements
				End Sub
				''' <summary>
				''' Same initial state as the other constructor, but the caller supplies the
				''' descriptor collection directly instead of a parent options object.
				''' </summary>
				Public Sub New(allMeas As DescrCollection)
					Me.AutoThresholdBias = 0.0
					Me.AutoGrowIncrement = 0
					Me.CountFeatureType = McMMData.NewFeaturesType.nftRegion
					Me.CountFeatureShape = McMMData.NewFeaturesShape.nfsDefault
					InitOptions()
					m_AvailableMeasurements = allMeas
				End Sub
				Public Property AutoFindPhase As mcFindPhase
				''' <summary>
				''' The default is a single area filter written in the legacy format without a "V1"
				''' prefix, so SetFiltersFromString parses it with the five-field layout starting at
				''' index 0.
				''' </summary>
				Private Sub SetDefaultFilters()
					SetFiltersFromString("mRgnArea,10,1E308,0,1E308")
				End Sub

				''' <summary>
				''' Puts every segmentation option in its starting state, including the default area
				''' filter. Both constructors call it, so a new instance is usable before Load is
				''' ever called.
				''' </summary>
				Private Sub InitOptions()
					Me.AutoFindPhase = CType(0, mcFindPhase)
					Smoothing = 0
					Is8Connected = True
					OutlinePixelTiles = False
					CleanBorders = CType(0, mcRegionBorders)
					SetDefaultFilters()
					ApplyFilters = True
					AllInRange = True
					Accumulate = False
					UseObjectsAsOutlines = False
					' Written to the backing field rather than through the property setter.
					_autoThresholdMethod = eAutoThresholdMethod.MinimumVariance
					FillHoles = False
					AutoThresholdBias = 0
					AutoThresholdBiasMethod = eBiasMethod.BestFitRange
					AutoGrowIncrement = 0
					CountFeatureType = McMMData.NewFeaturesType.nftRegion
					CountFeatureShape = McMMData.NewFeaturesShape.nfsDefault
				End Sub

                Public Property Smoothing As Integer
                Public Property Is8Connected As Boolean
                Public Property OutlinePixelTiles As Boolean
                Public Property CleanBorders As mcRegionBorders
                Public Property ApplyFilters As Boolean
                Public Property AllInRange As Boolean
                Public Property Accumulate As Boolean
                Public Property UseObjectsAsOutlines As Boolean
                ''' <summary>
                ''' Replaces the whole filter collection from a string. Two layouts are read:
                ''' "V1,name,fs,fe,ds,de,..." whose numbers use ';' as the decimal mark, and the
                ''' legacy "name,fs,fe,ds,de,..." whose numbers are parsed with CDbl in the current
                ''' culture. An empty string only clears the collection.
                ''' </summary>
                Public Sub SetFiltersFromString(ByVal s As String)
					' Any exception, such as an unparsable number or a duplicate key, is
					' swallowed. The collection then keeps whatever entries were added before the
					' failure.
					Try
						Dim v() As String
						If Len(s) > 0 Then
							m_FilterRanges.Clear()
							v = s.Split(","c)
							' Example: "V1,mRgnArea,10,1E308,0,1E308" splits into 6 parts, so
							' GetUpperBound is 5 and 5/5 gives one filter with fields at indices 1
							' to 5.
							If v(0) = "V1" Then
								' The "V1" tag takes slot 0, so the upper bound (element count
								' minus one) divided by 5 gives the number of five-field groups.
								Dim NMeas As Integer = CInt(v.GetUpperBound(0) / 5)
								For i As Integer = 0 To NMeas - 1
									Dim newFilter As New MeasFilterEntry
									newFilter.MeasName = New MeasEntry(v(i * 5 + 1))
									' Numbers in the V1 layout were written by DoubleToString, so
									' DoubleFromString restores the culture's decimal separator
									' before converting.
									newFilter.FilterRange.start = DoubleFromString(v(i * 5 + 2))
									newFilter.FilterRange.end = DoubleFromString(v(i * 5 + 3))
									newFilter.DefaultRange.start = DoubleFromString(v(i * 5 + 4))
									newFilter.DefaultRange.end = DoubleFromString(v(i * 5 + 5))
									m_FilterRanges.Add(newFilter.MeasName.CombinedName, newFilter)
								Next
							Else

								' No tag here. Example: the default "mRgnArea,10,1E308,0,1E308"
								' has upper bound 4, and (4+1)/5 gives one group whose fields
								' start at index 0.
								Dim NMeas As Integer = CInt((v.GetUpperBound(0) + 1) / 5)
								For i As Integer = 0 To NMeas - 1
									Dim newFilter As New MeasFilterEntry
									newFilter.MeasName = New MeasEntry(v(i * 5 + 0))
									newFilter.FilterRange.start = CDbl(v(i * 5 + 1))
									newFilter.FilterRange.end = CDbl(v(i * 5 + 2))
									newFilter.DefaultRange.start = CDbl(v(i * 5 + 3))
									newFilter.DefaultRange.end = CDbl(v(i * 5 + 4))
									m_FilterRanges.Add(newFilter.MeasName.CombinedName, newFilter)
								Next
							End If
						Else
							m_FilterRanges.Clear()
						End If
					Catch ex As Exception

					End Try
				End Sub
				''' <summary>
				''' Replaces the culture's decimal separator with ';' so that a culture using ',' as
				''' its decimal mark cannot clash with the ',' that separates fields. For example,
				''' 2.5 formatted as "2,5" becomes "2;5".
				''' </summary>
				Public Function DoubleToString(ByVal v As Double) As String
					Dim sep As String = My.Application.Culture.NumberFormat.NumberDecimalSeparator
					Return v.ToString().Replace(sep, ";")

				End Function
				''' <summary>
				''' Reverses DoubleToString by putting the culture's decimal separator back in place
				''' of ';' before CDbl parses the text, so "2;5" reads back as 2.5 in that culture.
				''' </summary>
				Public Function DoubleFromString(ByVal s As String) As Double
					Dim sep As String = My.Application.Culture.NumberFormat.NumberDecimalSeparator
					Dim t As String = s.Replace(";", sep)
					Return CDbl(t)
				End Function

				''' <summary>
				''' Writes the "V1" layout that SetFiltersFromString reads back. An empty collection
				''' yields just "V1", which parses to zero filters, so an empty filter list survives
				''' a save and load.
				''' </summary>
				Public Function ConvertFiltersToString() As String
					Dim s As String = "V1"
					For Each filt As MeasFilterEntry In Me.m_FilterRanges.Values
						' The string always starts with "V1", so this test always passes and every
						' entry is preceded by a comma.
						If s.Length > 0 Then
							s += ","
						End If
						s += filt.MeasName.CombinedName & "," & DoubleToString(filt.FilterRange.start) & "," & DoubleToString(filt.FilterRange.end) & "," & DoubleToString(filt.DefaultRange.start) & "," & DoubleToString(filt.DefaultRange.end)
					Next
					Return s
				End Function

				''' <summary>
				''' Reads every segmentation option from the store and then primes the segmentation
				''' tool with an image. The image comes from md when given, otherwise from the
				''' application's selected data; with no image, only the option values are loaded.
				''' </summary>
				Public Sub Load(ByVal MySettings As McSettings, Optional ByVal md As McMMData = Nothing)
					' Must be cleared at the end. It stays set while SegmentationType is assigned
					' below, so no update event fires during loading.
					m_Busy = True

					Me.AutoFindPhase = CType(MySettings.Get("Segmentation_AutoFindPhase", CType(0, mcFindPhase)), mcFindPhase)
					Me.Smoothing = CInt(MySettings.Get("Segmentation_Smoothing", 0))
					Me.Is8Connected = CBool(MySettings.Get("Segmentation_Is8Connected", True))
					Me.OutlinePixelTiles = CBool(MySettings.Get("Segmentation_OutlinePixelTiles", False))
					Me.CleanBorders = CType(MySettings.Get("Segmentation_CleanBorders", CType(0, mcRegionBorders)), mcRegionBorders)
					' "-" marks a missing key. A stored but empty filter list is saved as "V1", so
					' it does not fall back to the default area filter.
					Dim s As String = CStr(MySettings.Get("Segmentation_FilterRanges2", "-"))
					If (s = "-") Then
						SetDefaultFilters() ' even when not in RTO
					Else
						SetFiltersFromString(s)
					End If
					Me.ApplyFilters = CBool(MySettings.Get("Segmentation_ApplyFilters", True))
					' Always forced to True on load, even though Save writes the current value.
					Me.AllInRange = True
					Me.Accumulate = CBool(MySettings.Get("Segmentation_Accumulate", False))
					Me.UseObjectsAsOutlines = CBool(MySettings.Get("Segmentation_UseObjectsAsOutlines", False))
					Me.AutoThresholdMethod = CType(MySettings.Get("AutoThresholdMethod2", CType(eAutoThresholdMethod.MinimumVariance, eAutoThresholdMethod)), eAutoThresholdMethod)
					Me.SegmentationType = CType(MySettings.Get("SegmentationType", mcmmSegmentationType.mcmmstThresholdSegmentation), McMMOptions.mcmmSegmentationType)
					Me.FillHoles = CBool(MySettings.Get("FillHoles", False))
					Me.AutoThresholdBias = CDbl(MySettings.Get("AutoThresholdBias", 0))
					Me.AutoThresholdBiasMethod = CType(MySettings.Get("AutoThresholdBiasMethod", eBiasMethod.BestFitRange), eBiasMethod)
					Me.AutoGrowIncrement = CInt(MySettings.Get("AutoGrowIncrement", 0))
					Me.CountFeatureType = CType(MySettings.Get("CountFeatureType", McMMData.NewFeaturesType.nftRegion), McMMData.NewFeaturesType)
					Me.CountFeatureShape = CType(MySettings.Get("CountFeatureShape", McMMData.NewFeaturesShape.nfsDefault), McMMData.NewFeaturesShape)

					Dim v As McImage = Nothing

					If md IsNot Nothing Then
						v = md.Image
					Else
						v = g_pApp.SelectedData.Image
					End If

					If v IsNot Nothing Then
						' Threshold segmentation loads the threshold tool state for the image and
						' may run an automatic threshold. Any other type runs the smart
						' segmentation recipe-open command on the image with the same settings
						' store.
						If Me.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstThresholdSegmentation Then
							MyThresholdTool.Load(MySettings, v)
							' An AutoFindPhase value of 65536 skips the automatic threshold. The
							' value 65535 passes True as the second argument of AutoThreshold.
							If CInt(Me.AutoFindPhase) <> 65536 Then
								' The automatic threshold runs inside a PauseRecording scope that
								' is disposed right after the call.
								Using New PauseRecording(Nothing)
									MyThresholdTool.AutoThreshold(v, CInt(Me.AutoFindPhase) = 65535, True)
								End Using
							End If
						Else
							' The command is instantiated by name and marked non-recordable. It
							' receives the image as its "Input" argument and the settings store
							' through its "Settings" property descriptor before Execute.
							Dim C As McCommandExtended = g_pApp.Commands("Measure.SmartSegmentation.Recipe.Open").Instantiate
							With C
								.IsRecordable = False
								.GetInputArgument("Input").Value = v
								.GetPropertyDescriptor("Settings").SetValue(C, MySettings)
								.Execute()
							End With
						End If
					End If
					m_Busy = False
				End Sub

				''' <summary>
				''' Writes the same keys that Load reads; enums are stored as integers. Tool state
				''' is then saved from the application's selected image only, never from a McMMData,
				''' and nothing is written for it when no image is selected.
				''' </summary>
				Public Sub Save(MySettings As McSettings)
					MySettings.Set("Segmentation_AutoFindPhase", CInt(Me.AutoFindPhase))
					MySettings.Set("Segmentation_Smoothing", Me.Smoothing)
					MySettings.Set("Segmentation_Is8Connected", Me.Is8Connected)
					MySettings.Set("Segmentation_OutlinePixelTiles", Me.OutlinePixelTiles)
					MySettings.Set("Segmentation_CleanBorders", CInt(Me.CleanBorders))
					' Saved in the "V1" layout under the "FilterRanges2" key, which is the key
					' Load checks for its "-" marker.
					Dim s As String = Me.ConvertFiltersToString
					MySettings.Set("Segmentation_FilterRanges2", s)
					MySettings.Set("Segmentation_ApplyFilters", Me.ApplyFilters)
					MySettings.Set("Segmentation_AllInRange", Me.AllInRange)
					MySettings.Set("Segmentation_Accumulate", Me.Accumulate)
					MySettings.Set("Segmentation_UseObjectsAsOutlines", Me.UseObjectsAsOutlines)
					MySettings.Set("AutoThresholdMethod2", CInt(Me.AutoThresholdMethod))
					MySettings.Set("SegmentationType", CInt(Me.SegmentationType))
					MySettings.Set("FillHoles", Me.FillHoles)
					MySettings.Set("AutoThresholdBias", Me.AutoThresholdBias)
					MySettings.Set("AutoThresholdBiasMethod", CInt(Me.AutoThresholdBiasMethod))
					MySettings.Set("AutoGrowIncrement", Me.AutoGrowIncrement)
					MySettings.Set("CountFeatureType", CInt(Me.CountFeatureType))
					MySettings.Set("CountFeatureShape", CInt(Me.CountFeatureShape))
					If g_pApp.SelectedData.Image IsNot Nothing Then
						' Mirrors Load: the threshold tool saves its own state, while learning
						' segmentation runs the recipe-save command with the same input and
						' settings wiring as the open command.
						If Me.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstThresholdSegmentation Then
							MyThresholdTool.Save(MySettings, g_pApp.SelectedData.Image)
						Else
							Dim C As McCommandExtended = g_pApp.Commands("Measure.SmartSegmentation.Recipe.Save").Instantiate
							With C
								.IsRecordable = False
								.GetInputArgument("Input").Value = g_pApp.SelectedData.Image
								.GetPropertyDescriptor("Settings").SetValue(C, MySettings)
								.Execute()
							End With
						End If
					End If

				End Sub

				''' <summary>
				''' Returns the live collection itself, so callers that add or remove entries change
				''' this object's filters directly.
				''' </summary>
				Public ReadOnly Property FilterRanges() As FilterCollection
					Get
						Return m_FilterRanges
					End Get
				End Property

				''' <summary>
				''' Returns Nothing for a Nothing key or for a measurement that has no filter entry.
				''' </summary>
				Public Function GetFilterByName(ByVal key As MeasEntry) As MeasFilterEntry
					If key IsNot Nothing AndAlso FilterRanges.ContainsKey(key.CombinedName) Then
						Return FilterRanges(key.CombinedName)
					End If
					Return Nothing
				End Function

				''' <summary>
				''' Sets both the active filter range and the stored default range of an existing
				''' entry back to the descriptor's default range. A key that has no filter is
				''' ignored.
				''' </summary>
				Public Sub ResetFilterRange(ByVal key As MeasEntry)
					If key Is Nothing Then
						Return
					End If
					If FilterRanges.ContainsKey(key.CombinedName) Then
						Dim filt As New MeasFilterEntry
						filt = FilterRanges(key.CombinedName)
						' The descriptor is looked up by MeasDBName, while the filter entry itself
						' is keyed by CombinedName.
						Dim desc As MeasDescriptor = m_AvailableMeasurements(key.MeasDBName)
						filt.FilterRange = desc.DefaultRange
						filt.DefaultRange = desc.DefaultRange
					End If
				End Sub

				''' <summary>
				''' Builds a new entry whose active and default ranges are both the descriptor's
				''' default range. It is added only if no entry exists for the key. When one already
				''' exists, the existing entry is left unchanged and the returned object is not in
				''' the collection.
				''' </summary>
				Public Function AddMeasurementToFilters(ByVal key As MeasEntry) As MeasFilterEntry
					Dim filt As MeasFilterEntry
					Dim desc As MeasDescriptor = m_AvailableMeasurements(key.MeasDBName)
					filt = New MeasFilterEntry
					filt.MeasName = key
					filt.FilterRange = desc.DefaultRange
					filt.DefaultRange = desc.DefaultRange
					If Not FilterRanges.ContainsKey(key.CombinedName) Then
						FilterRanges.Add(key.CombinedName, filt)
					End If
					Return filt
				End Function

				''' <summary>
				''' Removing a key that has no filter entry does nothing.
				''' </summary>
				Public Sub RemoveMeasurementFromFilters(ByVal key As MeasEntry)
					If FilterRanges.ContainsKey(key.CombinedName) Then
						FilterRanges.Remove(key.CombinedName)
					End If
				End Sub

				''' <summary>
				''' Backing field for AutoThresholdBias, which is read from and written to settings
				''' under "AutoThresholdBias".
				''' </summary>
				Private _AutoThresholdBias As Double
				Public Property AutoThresholdBias() As Double
					Get
						Return _AutoThresholdBias
					End Get
					Set(ByVal value As Double)
						_AutoThresholdBias = value
					End Set
				End Property

				Public Property AutoThresholdBiasMethod() As eBiasMethod
				Dim _AutoGrowIncrement As Integer
				Public Property AutoGrowIncrement() As Integer
					Get
						Return _AutoGrowIncrement
					End Get
					Set(ByVal value As Integer)
						_AutoGrowIncrement = value
					End Set
				End Property

				Dim _CountFeatureType As McMMData.NewFeaturesType
				Public Property CountFeatureType() As McMMData.NewFeaturesType
					Get
						Return _CountFeatureType
					End Get
					Set(ByVal value As McMMData.NewFeaturesType)
						_CountFeatureType = value
					End Set
				End Property

				Dim _CountFeatureShape As McMMData.NewFeaturesShape
				Public Property CountFeatureShape() As McMMData.NewFeaturesShape
					Get
						Return _CountFeatureShape
					End Get
					Set(ByVal value As McMMData.NewFeaturesShape)
						_CountFeatureShape = value
					End Set
				End Property
				Private m_AvailableMeasurements As DescrCollection
				Public Property AvailableMeasurements() As DescrCollection
					Get
						Return m_AvailableMeasurements
					End Get
					Set(ByVal value As DescrCollection)
						m_AvailableMeasurements = value
					End Set
				End Property
				''' <summary>
				''' AutoThresholding below is an alias for this property; both read and write the
				''' same _autoThresholdMethod field.
				''' </summary>
				Public Property AutoThresholdMethod() As eAutoThresholdMethod
					Get
						Return _autoThresholdMethod
					End Get
					Set(ByVal Value As eAutoThresholdMethod)
						_autoThresholdMethod = Value
					End Set
				End Property
				Public Property AutoThresholding() As eAutoThresholdMethod
					Get
						Return Me.AutoThresholdMethod
					End Get
					Set(ByVal Value As eAutoThresholdMethod)
						Me.AutoThresholdMethod = Value
					End Set
				End Property
				Private _autoThresholdMethod As eAutoThresholdMethod
				Private _segmentationType As mcmmSegmentationType
				''' <summary>
				''' Changing the type raises a data-table update for all segmentation dirty flags,
				''' unless Load is in progress. Assigning the current value again does nothing.
				''' </summary>
				Public Property SegmentationType() As mcmmSegmentationType
					Get
						Return _segmentationType
					End Get
					Set(ByVal Value As mcmmSegmentationType)
						If _segmentationType <> Value Then
							_segmentationType = Value
							If Not m_Busy Then
								gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)
							End If
						End If
					End Set
				End Property

				Public Property FillHoles As Boolean
			End Class

	''' <summary>
	''' Chooses the branch that Load and Save take for tool state: 0 uses the threshold tool, 1 uses
	''' the smart segmentation recipe commands.
	''' </summary>
	Public Enum mcmmSegmentationType
		mcmmstThresholdSegmentation = 0
		mcmmstLearningSegmentation = 1
	End Enum

	''' <summary>
	''' Values 0 to 4 are sequential, while AddBorder and PilCol are separate bits (8 and 16), so
	''' they can be combined with one of the lower values.
	''' </summary>
	Public Enum mcmmSelectedLabelAppearance
		mcmmslaNone = 0
		mcmmslaBoldOnly = 1
		mcmmslaExpand10 = 2
		mcmmslaExpand20 = 3
		mcmmslaExpand30 = 4
		mcmmslaAddBorder = 8
		mcmmslaPilCol = 16
	End Enum

	Public Enum mcmmSeparationMethod
		Watershed = 0
		ConcaveBoundary = 1
	End Enum

	Public Enum mcmmSnapMethods
		mcmmSnapNone = 0
		mcmmSnapCursorToStraightEdge = 1
		mcmmSnapCursorToAnyEdge = 2
		mcmmSnapWholeLine = 3
		mcmmSnapLineEnds = 4
		mcmmSnapLineToEdge = 5
		mcmmSnapToCircle = 6
	End Enum

	Public Enum mcmmlsTypes
		mcmmlsSolid = 1
		mcmmlsDash = 2
		mcmmlsDot = 3
		mcmmlsDashDot = 4
		mcmmlsDashDotDot = 5
	End Enum

	Public Enum mcmmlesTypes
		mcmmlesNone = 1
		mcmmlesSmallTickMarks = 2
		mcmmlesLargeTickMarks = 3
		mcmmlesSmallArrow = 4
		mcmmlesLargeArrow = 5
		mcmmlesSmallArrows = 6
		mcmmlesLargeArrows = 7
		mcmmlesHugeTickMarks = 8
	End Enum

	Public Enum mcmmltTypes
		mcmmltNone = 0
		mcmmltName = 1
		mcmmltMeasurement = 2
		mcmmltNameAndMeasurement = 3
	End Enum

	''' <summary>
	''' No explicit values are given, so the members are numbered from 0 in declaration order and
	''' mcmmlpCenter is 0, the value Load falls back to.
	''' </summary>
	Public Enum mcmmlpTypes ''text label position
		mcmmlpCenter  ''the way it used to be: center of feature
		mcmmlpTopleft
		mcmmlpTopright
		mcmmlpBtmleft
		mcmmlpBtmright
		mcmmlpLinebgn
		mcmmlpLineend
		mcmmlpTopleftOutside
		mcmmlpToprightOutside
		mcmmlpBtmleftOutside
		mcmmlpBtmrightOutside
		mcmmlpLinebgnOutside
		mcmmlpLineendOutside
	End Enum

	''' <summary>
	''' Numbered from 0 in order, so mcmmangrm180to180, the Load default, is 0.
	''' </summary>
	Public Enum mcmmangrTypes ''angle range
		mcmmangrm180to180
		mcmmangr0to360
		mcmmangr0to180
	End Enum

	''' <summary>
	''' Bit flags that are combined with Or; mcmmdtbAll is -1, so every bit is set.
	''' </summary>
	Public Enum mcmmdtButtons
		mcmmdtbAll = -1
		mcmmdtbNone = 0
		mcmmdtbLoadMeas = 1
		mcmmdtbSaveMeas = 2
		mcmmdtbExportMeas = 4
		mcmmdtbArchive = 8
		mcmmdtbStats = 16
		mcmmdtbShowAll = 32
		mcmmdtbShowSel = 64
		mcmmdtbHideSel = 128
	End Enum

	''' <summary>
	''' CircleCreationMethod stores this as a Short and converts it back on read. mcmmccBoundingBox
	''' is 0 and is the Load default.
	''' </summary>
	Public Enum mcmmccMethods
		mcmmccBoundingBox
		mcmmccCenterRadius
	End Enum
#Region "options"
	''' <summary>
	''' Passes m_AllMeasurements to InitMeasurementsList. The constructor calls this after the
	''' segmentation options have already received the same collection reference.
	''' </summary>
	Private Sub Class_Initialize_Renamed()
		InitMeasurementsList(Me.m_AllMeasurements)
	End Sub
	''' <summary>
	''' Reports the runtime type name of McMMData as the parent class name for IMcMOptions.
	''' </summary>
	Public Property ParentClassName As String = GetType(McMMData).ToString() Implements IMcMOptions.ParentClassName

    ''' <summary>
    ''' The order matters: the segmentation options read AllMeasurements from Me, so they are built
    ''' here before anything else uses them. The class collection is created last and given one
    ''' initial entry through AddNew.
    ''' </summary>
    Public Sub New()
        m_ThresholdSegmentationOptions = New McMMOptions.McMMSegmentationOptions(Me)
		m_SortedOptions = New SortedObjectImageOptions(Me)
        m_VoronoiOptions = New VoronoiOptions()
        m_IncrementalDistanceOptions = New IncrementalDistanceOptions()
        Class_Initialize_Renamed()

		''set up the classes, starts with one class..
		_objClasses = New MMClasses(Me)
		_objClasses.AddNew() '' to get the default. should be "-"
	End Sub
#Region "Smart segmentation"
	Private _autoSeparationMethodPostProc As mcmmSeparationMethod
	Public Property AutoSeparationMethod As mcmmSeparationMethod
		Get
			Return _autoSeparationMethodPostProc
		End Get
		Set(value As mcmmSeparationMethod)
			_autoSeparationMethodPostProc = value
		End Set
	End Property
	Private _autoTrace As Boolean
	Public Property AutoTrace As Boolean
		Get
			Return _autoTrace
		End Get
		Set(value As Boolean)
			_autoTrace = value
		End Set
	End Property

	''' <summary>
	''' 1024 bytes hold 256 palette entries of 4 bytes each. CreateClassificationPalette fills the
	''' first three bytes of each entry and leaves the fourth untouched.
	''' </summary>
	Dim _ClassPaletteBytes() As Byte = New Byte(1024  - 1) {}
	Dim _classificationPalette As McPseudoColorPalette

#Region "classification Palette"

	Public ReadOnly Property ClassPaletteBytes() As Byte() Implements IMcMOptions.ClassPaletteBytes
		Get
			Return _ClassPaletteBytes
		End Get
	End Property

	''' <summary>
	''' Created lazily on first read. The field is assigned before CreateClassificationPalette runs,
	''' because that method reads this property again; with the field set, that inner read returns
	''' at once instead of recursing.
	''' </summary>
	Public ReadOnly Property ClassificationPalette() As McPseudoColorPalette Implements IMcMOptions.ClassificationPalette
		Get
			If _classificationPalette Is Nothing Then
				_classificationPalette = New McPseudoColorPalette()
				CreateClassificationPalette()
			End If
			Return _classificationPalette
		End Get
	End Property

	''' <summary>
	''' Spreads 256 colours from ClassColorStart to ClassColorEnd over the range 0 to 255, with
	''' ClassColorSpins passed through to CreateColorSpread, and then copies each entry's R, G and B
	''' into the byte table. For example, entry 3 fills bytes 12, 13 and 14. It must run again after
	''' the class colours change, as Load does.
	''' </summary>
	Public Sub CreateClassificationPalette() Implements IMcMOptions.CreateClassificationPalette
		Dim pal As McPseudoColorPalette = ClassificationPalette
		pal.CreateColorSpread(ClassColorStart, ClassColorEnd, ClassColorSpins, 0.0, 255.0, 256)
		For i As Integer = 0 To 256 - 1
			_ClassPaletteBytes(i * 4 + 0) = pal.ColorBands(i).Color.R
			_ClassPaletteBytes(i * 4 + 1) = pal.ColorBands(i).Color.G
			_ClassPaletteBytes(i * 4 + 2) = pal.ColorBands(i).Color.B
		Next
	End Sub
#End Region
#End Region

	Private _autoShowDataTable As Boolean
	Public Property AutoShowDataTable As Boolean
		Get
			Return _autoShowDataTable
		End Get
		Set(value As Boolean)
			_autoShowDataTable = value
		End Set
	End Property
	Public ReadOnly Property Classes As MMClasses Implements IMcMOptions.Classes
		Get
			Return _objClasses
		End Get
	End Property

	Public DefLineTool As McMeasurements.enumMMTools
	Public DefCircleTool As McMeasurements.enumMMTools
	Public DefPolygonTool As McMeasurements.enumMMTools
	Public DefRelDistTool As McMeasurements.enumMMTools
	Public DefCenterTool As McMeasurements.enumMMTools
#Region "Member variables"
	''' <summary>
	''' Accumulated bit mask of pending changes. SetDirtyOptions adds bits, ResetDirty removes them,
	''' and IsDirty tests them.
	''' </summary>
	Private m_Dirty As McMMData.enumSFDirtyFlags
	Private m_bShowBestFitPoints As Boolean
	Private m_bShowPerpBaseLine As Boolean
	Private m_NSignifDig As Short
	''' <summary>
	''' Created with the object and never replaced here; the segmentation options hold the same
	''' reference.
	''' </summary>
	Private m_AllMeasurements As New DescrCollection
	Private m_SelMeasurements As New MeasCollection
	Private m_LineColor As Color
	Private m_lm_TextColor As Color
	Private m_lm_LineStyle As mcmmlsTypes
	Private m_lm_LineWidth As Integer
	Private m_lm_TextSize As Integer
	Private m_lm_LineEndsStyle As mcmmlesTypes
	Private m_lm_LabelType As mcmmltTypes
	''' <summary>
	''' Holds exactly seven entries after Load, one for each index accepted by LabelMeasure (1 to
	''' 7).
	''' </summary>
	Private m_DefaultMeasNames As New MeasCollection
	Private m_lm_LabelPosition As mcmmlpTypes
	Private m_lm_AngleRangeType As mcmmangrTypes
	Private m_bm_bSaveMeasToFile As Boolean

	Private m_bm_bShowStats As Boolean
	Private m_lm_StatsPaneHeight As Integer
	Private m_bm_bShowSelOnly As Boolean '' if true will show only selected measurements in printouts
	Private m_bm_bShowEmptyDataColumns As Boolean
	Private m_sm_FontName As String
	Private m_bm_FontBold As Boolean
	Private m_bm_FontItalic As Boolean
	Private m_bm_FontUnderline As Boolean
	Private m_bm_FontStrike As Boolean

	Private m_NMaxPointsLines As Short

	Private m_NMaxPointsCircles As Short
	Private m_NMaxPointsArcs As Short
	Private m_CircleCreationMethod As Short
#End Region
#Region "Default values for some properties.."
	Private m_bShowUnits As Boolean
	Private m_bShowAbbreviation As Boolean
	Private m_bDynamicLabels As Boolean
	Private m_bAutosizeLabels As Boolean
	Private m_bAllowMousewheelScaling As Boolean
	Private m_bShowOnlySelectedLabels As Boolean
	Private m_SelectedLabelAppearance As mcmmSelectedLabelAppearance

	Private m_FilledOutlinesOpacity As Integer
	Private m_bDecimalsElseSignif As Boolean
	Private m_NDecimals As Short
	Private m_ShowPreviewCrossBars As Boolean
	Private m_ShowCrosshair As Boolean
	Private m_SnapToImage As mcmmSnapMethods
	Private m_DefSnapToImage As mcmmSnapMethods
	Private m_SnapRadius As Short
	Private m_SnapToEdgeCalipers As Short
	Private m_SnapCircleCalipers As Short
	Private m_SnapMarkerColor As Color
	Private m_SnapTimeMs As Integer
	Private m_CaliperWidth As Short
	Private m_CaliperMatchLength As Short
	Private m_SnapLineOpacity As Short
	Private m_ShowToolTips As Boolean
	Private m_ThresholdSegmentationOptions As McMMSegmentationOptions
	Private m_SnapTemplateMode As Boolean
	Private m_FilledOutlines As Boolean
	Private _closeThresholdToolAfterCount As Boolean
	Private _autoSeparation As Boolean
	Private _maxSeparationSize As Integer
	Private _unlimitedSeparationSize As Boolean '' if set to true, starts with the smallest objects and separates all
	Private _activeClass As Integer
	Private _statField As McMMData.mcStatsTypes
	Public Property StatsField2Dim As McMMData.mcStatsTypes
		Get
			Return _statField
		End Get
		Set(value As McMMData.mcStatsTypes)
			_statField = value
		End Set
	End Property
	Private _objClasses As MMClasses
	Private _useShortNames As Boolean
	Public _scrollToObject As Boolean

#End Region
#Region "Load and save"
	''' <summary>
	''' Maps indices 1 to 7 onto entries 0 to 6 of the default measurement names. An index outside
	''' that range reads Nothing and ignores writes.
	''' </summary>
	Default Friend Property LabelMeasure(mType As MeasTypeIndex) As MeasEntry
		Get
			If CInt(mType) < 1 OrElse CInt(mType) > 7 Then
				Return Nothing
			End If
			Return m_Options.DefaultMeasNames.Item(CInt(mType) - 1)
		End Get
		Set(value As MeasEntry)
			If CInt(mType) < 1 OrElse CInt(mType) > 7 Then
				Return
			End If
			m_Options.DefaultMeasNames.Item(CInt(mType) - 1) = value
		End Set
	End Property
	Private _SyncDCMeasurements As Boolean

	Public Property SyncDCMeasurements As Boolean
		Get
			Return _SyncDCMeasurements
		End Get
		Set(value As Boolean)
			_SyncDCMeasurements = value
		End Set
	End Property
	Private _ClearDCBeforeCountAll As Boolean
	Public Property ClearDCBeforeCountAll() As Boolean
		Get
			Return _ClearDCBeforeCountAll
		End Get
		Set(value As Boolean)
			_ClearDCBeforeCountAll = value
		End Set
	End Property

	Private _TableOptions As New DataTableOptions
	Public Property TableOptions() As DataTableOptions
		Get
			Return _TableOptions
		End Get
		Set(value As DataTableOptions)
			_TableOptions = value
		End Set
	End Property

	Private _HistOptions As New HistogramOptions
	Public Property HistOptions() As HistogramOptions Implements IMcMOptions.HistOptions
		Get
			Return _HistOptions
		End Get
		Set(value As HistogramOptions)
			_HistOptions = value
		End Set
	End Property

	''' <summary>
	''' These seven names refill the defaults so that they again match the seven slots LabelMeasure
	''' and GetDefaultMeasurementName index into. The list names some measurements twice.
	''' </summary>
	Private Sub ResetDefaultMeasurements()
		Dim s As String = "mAnyClassName,mLnLength,mRgnArea,mAnAngle,mBfRMSE,mRgnArea,mAnAngle"
		FillMeasurementsCollectionFromString(s, m_DefaultMeasNames)
	End Sub

	''' <summary>
	''' Reads all options from the store, falling back to the default given for each key. Some
	''' values are then overridden: the light-version branch replaces label and measurement choices,
	''' minimums are enforced on stats height and caliper counts, and the palette is rebuilt.
	''' Sub-option objects and the current data's classifier load from the same store, and
	''' NeedUpdate decides whether a refresh is sent at the end.
	''' </summary>
	Public Sub Load(ByVal MySettings As McSettings, Optional ByVal NeedUpdate As Boolean = True, Optional md As McMMData = Nothing)
		Dim s As String

		m_bShowBestFitPoints = CBool(MySettings.Get("ShowBestFitPoints", False))
		m_bShowPerpBaseLine = CBool(MySettings.Get("ShowPerpBaseLine", True))
		m_NSignifDig = CShort(MySettings.Get("NSignifDigits", 5))
		m_bDecimalsElseSignif = CBool(MySettings.Get("DecimalsElseSignif", False))
		m_NDecimals = CShort(MySettings.Get("NDecimals", 2))
		m_NMaxPointsLines = CShort(MySettings.Get("NMaxPointsLines", 10))
		m_NMaxPointsCircles = CShort(MySettings.Get("NMaxPointsCircles", 3))
		m_NMaxPointsArcs = CShort(MySettings.Get("NMaxPointsArcs", 3))
		m_CircleCreationMethod = CShort(MySettings.Get("CircleCreationMethod", CInt(mcmmccMethods.mcmmccBoundingBox)))
		AutoTrace = CBool(MySettings.Get("AutoTrace", False))
		s = CStr(MySettings.Get("SelMeasurements", ""))
		' An empty or missing selection falls back to a fixed list of six measurements.
		If Len(s) = 0 Then
			s = "mPtLocationX,mPtLocationY,mLnLength,mAnAngle,mRgnArea,mAnyClassName"
		End If
		' SetSelMeasurements also drops names unknown to AllMeasurements, so a stored selection
		' can shrink on load.
		SetSelMeasurements(s)

		UseShortNames = CBool(MySettings.Get("UseShortNames", True))
		ScrollToObject = CBool(MySettings.Get("ScrollToObject", True))
		' Read from the application-wide "McMeasurements" settings, not from the store passed in,
		' and Save never writes it back.
		AutoShowDataTable = CBool(g_pApp.Settings("Application", "McMeasurements").Get("AutoShowDataTable", False))
		LabelType = CType(MySettings.Get("LabelType2", CInt(mcmmltTypes.mcmmltName)), mcmmltTypes)
		m_LineColor = CType(MySettings.Get("LineColor2", Color.Blue), Color)
		TextColor = CType(MySettings.Get("TextColor2", Color.Red), Color)
		LineStyle = CType(MySettings.Get("LineStyle", CInt(mcmmlsTypes.mcmmlsSolid)), mcmmlsTypes)
		LineWidth = CInt(MySettings.Get("LineWidth", 1))
		TextSize = CInt(MySettings.Get("TextSize", 10))
		LineEndsStyle = CType(MySettings.Get("LineEndsStyle", CInt(mcmmlesTypes.mcmmlesNone)), mcmmlesTypes)
		AngleRangeType = CType(MySettings.Get("AngleRangeType", CInt(mcmmangrTypes.mcmmangrm180to180)), mcmmangrTypes)
		FontName = CStr(MySettings.Get("FontName", "Arial"))
		FontBold = CBool(MySettings.Get("FontBold", 0))
		FontItalic = CBool(MySettings.Get("FontItalic", 0))
		FontUnderline = CBool(MySettings.Get("FontUnderline", 0))
		FontStrike = CBool(MySettings.Get("FontStrike", 0))

		LabelShadow = CBool(MySettings.Get("LabelShadow", True))
		LabelClassColor = CBool(MySettings.Get("LabelClassColor", False))

		DefLineTool = CType(MySettings.Get("DefLineTool", 2), McMeasurements.enumMMTools)
		DefCircleTool = CType(MySettings.Get("DefCircleTool", McMeasurements.enumMMTools.mmtCircle), McMeasurements.enumMMTools)
		DefPolygonTool = CType(MySettings.Get("DefPolygonTool", 6), McMeasurements.enumMMTools)
		DefRelDistTool = CType(MySettings.Get("DefRelDistTool", McMeasurements.enumMMTools.mmtDistBetweenCenters), McMeasurements.enumMMTools)
		DefCenterTool = CType(MySettings.Get("DefCenterTool", McMeasurements.enumMMTools.mmtCenterPt), McMeasurements.enumMMTools)

		' Cleared first so that the stored list, or the reset list, is the only content.
		m_DefaultMeasNames.Clear()
		s = CStr(MySettings.Get("DefMeasurements", ""))
		If Len(s) = 0 Then
			''no defaults; need to reset
			ResetDefaultMeasurements()
		Else
			FillMeasurementsCollectionFromString(s, m_DefaultMeasNames)
		End If
		'' if not exactly 7, reset
		If m_DefaultMeasNames.Count <> 7 Then
			ResetDefaultMeasurements()
		End If

		LabelPosition = CType(MySettings.Get("LabelPosition", CInt(mcmmlpTypes.mcmmlpCenter)), mcmmlpTypes)
		SaveMeasToFile = CBool(MySettings.Get("SaveMeasToFile", 1))
		Me.m_ShowSelMeasurementsOnly = CBool(MySettings.Get("ShowSelMeasurementsOnly", 0))
		Me.ShowEmptyDataColumns = CBool(MySettings.Get("ShowEmptyDataColumns", 0))
		ShowUnits = CBool(MySettings.Get("ShowUnits", 0))
		ShowAbbreviation = CBool(MySettings.Get("ShowAbbreviation", 0))
		DynamicLabels = CBool(MySettings.Get("DynamicLabels", True))
		AutosizeLabels = CBool(MySettings.Get("AutosizeLabels2", False))
		AllowMousewheelScaling = CBool(MySettings.Get("AllowMousewheelScaling", True))
		ShowOnlySelectedLabels = CBool(MySettings.Get("ShowOnlySelectedLabels", False))
		SelectedLabelAppearance = CType(MySettings.Get("SelectedLabelAppearance", 11), mcmmSelectedLabelAppearance)
		FilledOutlinesOpacity = CInt(MySettings.Get("FilledOutlinesOpacity", 40))
		' When the product tier has flag 8, preview crossbars default to off; otherwise they
		' default to on. A stored value wins in both cases.
		If g_pApp.Info.ProductTier.HasFlag(CType(8, McApplication.McInformation.ProductTiers)) Then
			ShowPreviewCrossBars = CBool(MySettings.Get("ShowPreviewCrossBars", 0))
		Else
			ShowPreviewCrossBars = CBool(MySettings.Get("ShowPreviewCrossBars", True))
		End If
		ShowCrosshair = CBool(MySettings.Get("ShowCrosshair", 0))

		' Active snapping always starts as none after a load, even though Save writes the current
		' value. Only DefSnapToImage is restored from the store.
		SnapToImage = mcmmSnapMethods.mcmmSnapNone
		DefSnapToImage = CType(MySettings.Get("DefSnapToImage", mcmmSnapMethods.mcmmSnapWholeLine), mcmmSnapMethods)
		SnapRadius = CShort(MySettings.Get("SnapRadius", 16))
		''setting SnapToEdgeCalipers and  SnapCircleCalipers (properties) will check and make sure at least 2 is set...
		SnapToEdgeCalipers = CShort(MySettings.Get("SnapToEdgeCalipers", 9))
		SnapCircleCalipers = CShort(MySettings.Get("SnapCircleCalipers", 6))
		SnapMarkerColor = CType(MySettings.Get("SnapMarkerColor2", Color.Magenta), Color)
		SnapTimeMs = CInt(MySettings.Get("SnapTimeMs", 400))
		CaliperWidth = CShort(MySettings.Get("CaliperWidth", 3))
		CaliperMatchLength = CShort(MySettings.Get("CaliperMatchLength", 7))
		ShowToolTips = CBool(MySettings.Get("ShowToolTips", 1))
		SnapLineOpacity = CInt(MySettings.Get("SnapLineOpacity", 40))
		Me.FilledOutlines = CBool(MySettings.Get("FilledOutlines", False))

		Me.CloseThresholdToolAfterCount = CBool(MySettings.Get("CloseThresholdToolAfterCount", True))
		Me.AutoSeparation = CBool(MySettings.Get("AutoSeparation", False))
		Me.AutoSeparationMaxSize = CInt(MySettings.Get("AutoSeparationMaxSize", 20))
		Me.AutoSeparationUnlimited = CBool(MySettings.Get("AutoSeparationUnlimited", True))

		Me.AutoSeparationMethod = CType(MySettings.Get("AutoSeparationMethod", CInt(mcmmSeparationMethod.ConcaveBoundary)), mcmmSeparationMethod)
		Classes.Load(MySettings)

		' Written to the field directly, so loading does not raise ActiveClassChanged.
		_activeClass = CInt(MySettings.Get("ActiveClass", 1))
		Me.SnapToPixelCenter = CBool(MySettings.Get("SnapToPixelCenter", False))
		Me.SizeIncrement = CInt(MySettings.Get("SizeIncrement", 1))
		Me.MorphoSize = CInt(MySettings.Get("MorphoSize", 3))
		Me.UseRestrictedGrow = CBool(MySettings.Get("UseRestrictedGrow", True))

        ' The light version replaces the stored selection, short-name and label settings, units
        ' display and default measurements with fixed values, so stored values for these are
        ' ignored there.
        If IsLightVersion() Then
			s = "mAnyClassName,mLnLength,mPtLocationX,mPtLocationY,mPtDensity,mAnAngle"
			SetSelMeasurements(s)
			Me.UseShortNames = True
			Me.LabelType = mcmmltTypes.mcmmltNameAndMeasurement
			Me.LineEndsStyle = mcmmlesTypes.mcmmlesSmallTickMarks

			Me.ShowUnits = True
			Me.ShowAbbreviation = False
			ResetDefaultMeasurements()
		End If
		''  note that some of the action are done in each entity.....
		ShowStats = CBool(MySettings.Get("ShowStats", False))
		m_StatsPaneHeight = CInt(MySettings.Get("StatsHeight", 1000))
		' Enforces a minimum of 500. For example, a stored 300 becomes 500, and the default 1000
		' is kept.
		If m_StatsPaneHeight < 500 Then
			m_StatsPaneHeight = 500
		End If
		Me.StatsField2Dim = CType(MySettings.Get("StatsField", McMMData.mcStatsTypes.mcStatsMean), McMMData.mcStatsTypes)
		Me.ClassColorStart = CType(MySettings.Get("ClassColorStart", Color.Blue), Color)
		Me.ClassColorEnd = CType(MySettings.Get("ClassColorEnd", Color.Red), Color)
		Me.ClassColorSpins = CInt(MySettings.Get("ClassColorSpins", 0))
		' Must follow the three ClassColor reads above; otherwise the palette would be built from
		' the previous colours.
		CreateClassificationPalette()

		' <summary>
		' If true will copy the selection of measurements from the object classifier object to the intensity classifier object. 
		' </summary>
		Me.SyncDCMeasurements = CBool(MySettings.Get("SyncDCMeasurements", True))
		Me.ClearDCBeforeCountAll = CBool(MySettings.Get("ClearDCBeforeCountAll", False))

		' Segmentation loading may run the threshold tool or the recipe command on md's image or
		' on the selected image.
		Segmentation.Load(MySettings, md)
		SortedOptions.Load(MySettings)
		Voronoi.Load(MySettings)
		TableOptions.Load(MySettings)

		HistOptions.Load(MySettings)
		IncrementalDistance.Load(MySettings)
		' If the caller gave no McMMData, the one for the selected image is obtained with GetMD's
		' second argument set to True, so its single-variable classifier also loads from this
		' store.
		If md Is Nothing AndAlso g_pApp.SelectedData.Image IsNot Nothing Then
			md = GetMD(g_pApp.SelectedData.Image, True)
		End If
		If md IsNot Nothing Then
			md.SingleVarClassification.Load(MySettings)
		End If

		If NeedUpdate Then
			' Sends a refresh to any window with fixed change and dirty masks. Callers that load
			' several stores in a row can pass NeedUpdate False to skip it.
			UpdateData(CType(57, Globals.eChangeFlags), Globals.eSource.AnyWindow, CType(430457, McMMData.enumSFDirtyFlags))
		End If
	End Sub

	''' <summary>
	''' Reads the file into a new store and loads from it, always with NeedUpdate True, so a refresh
	''' follows.
	''' </summary>
	Public Sub Load(ByVal FileName As String, Optional md As McMMData = Nothing)
		Dim settings As New McSettings(g_pApp)
		settings.Load(FileName)
		Load(settings, True, md)
	End Sub

	''' <summary>
	''' Writes the keys that Load reads, plus SnapToImage, which Load does not restore. Sub-option
	''' objects then save into the same store, and the selected image's classifier is saved only if
	''' GetMD returns data for it when called with False.
	''' </summary>
	Public Sub Save(ByVal MySettings As McSettings)
		MySettings.Set("ShowBestFitPoints", m_bShowBestFitPoints)
		MySettings.Set("ShowPerpBaseLine", m_bShowPerpBaseLine)
		MySettings.Set("NSignifDigits", m_NSignifDig)
		MySettings.Set("DecimalsElseSignif", m_bDecimalsElseSignif)
		MySettings.Set("NDecimals", m_NDecimals)
		MySettings.Set("NMaxPointsLines", m_NMaxPointsLines)
		MySettings.Set("NMaxPointsCircles", m_NMaxPointsCircles)
		MySettings.Set("NMaxPointsArcs", m_NMaxPointsArcs)
		MySettings.Set("CircleCreationMethod", m_CircleCreationMethod)
		MySettings.Set("LineColor2", m_LineColor)
		MySettings.Set("TextColor2", TextColor)
		MySettings.Set("LineStyle", CInt(LineStyle))
		MySettings.Set("LineWidth", LineWidth)
		MySettings.Set("TextSize", TextSize)
		MySettings.Set("LineEndsStyle", CInt(LineEndsStyle))
		MySettings.Set("LabelType2", CInt(LabelType))
		MySettings.Set("ShowSelMeasurementsOnly", m_ShowSelMeasurementsOnly)
		MySettings.Set("AngleRangeType", CInt(AngleRangeType))
		MySettings.Set("FontName", FontName)
		MySettings.Set("FontBold", FontBold)
		MySettings.Set("FontItalic", FontItalic)
		MySettings.Set("FontUnderline", FontUnderline)
		MySettings.Set("FontStrike", FontStrike)
		MySettings.Set("LabelShadow", LabelShadow)
		MySettings.Set("LabelClassColor", LabelClassColor)
		MySettings.Set("DefLineTool", CInt(DefLineTool))
		MySettings.Set("DefCircleTool", CInt(DefCircleTool))
		MySettings.Set("DefPolygonTool", CInt(DefPolygonTool))
		MySettings.Set("DefRelDistTool", CInt(DefRelDistTool))
		MySettings.Set("DefCenterTool", CInt(DefCenterTool))
		' Both measurement collections are stored as strings in the same comma-separated form that
		' Load passes to FillMeasurementsCollectionFromString.
		Dim s As String = MergeMeasCollToString(m_SelMeasurements)
		MySettings.Set("SelMeasurements", s)
		s = MergeMeasCollToString(m_DefaultMeasNames)
		MySettings.Set("DefMeasurements", s)
		MySettings.Set("LabelPosition", CInt(LabelPosition))
		MySettings.Set("SaveMeasToFile", SaveMeasToFile)
		MySettings.Set("ShowStats", ShowStats)
		MySettings.Set("StatsHeight", m_StatsPaneHeight)
		MySettings.Set("ShowEmptyDataColumns", ShowEmptyDataColumns)
		MySettings.Set("ShowUnits", ShowUnits)
		MySettings.Set("ShowAbbreviation", ShowAbbreviation)
		MySettings.Set("DynamicLabels", DynamicLabels)
		MySettings.Set("AutosizeLabels2", AutosizeLabels)
		MySettings.Set("AllowMousewheelScaling", AllowMousewheelScaling)
		MySettings.Set("ShowOnlySelectedLabels", ShowOnlySelectedLabels)
		MySettings.Set("SelectedLabelAppearance", CInt(SelectedLabelAppearance))
		MySettings.Set("FilledOutlinesOpacity", FilledOutlinesOpacity)
		MySettings.Set("ShowPreviewCrossBars", ShowPreviewCrossBars)
		MySettings.Set("ShowCrosshair", ShowCrosshair)
		MySettings.Set("SnapToImage", CInt(SnapToImage))
		MySettings.Set("DefSnapToImage", CInt(DefSnapToImage))
		MySettings.Set("SnapRadius", SnapRadius)
		MySettings.Set("SnapToEdgeCalipers", SnapToEdgeCalipers)
		MySettings.Set("SnapCircleCalipers", SnapCircleCalipers)
		MySettings.Set("SnapMarkerColor2", SnapMarkerColor)
		MySettings.Set("SnapTimeMs", SnapTimeMs)
		MySettings.Set("CaliperWidth", CaliperWidth)
		MySettings.Set("CaliperMatchLength", CaliperMatchLength)
		MySettings.Set("ShowToolTips", ShowToolTips)
		MySettings.Set("SnapLineOpacity", SnapLineOpacity)
		MySettings.Set("FilledOutlines", FilledOutlines)
		MySettings.Set("CloseThresholdToolAfterCount", CloseThresholdToolAfterCount)
		MySettings.Set("AutoSeparation", AutoSeparation)
		MySettings.Set("AutoSeparationMaxSize", AutoSeparationMaxSize)
		MySettings.Set("AutoSeparationUnlimited", AutoSeparationUnlimited)
		MySettings.Set("AutoSeparationMethod", CInt(AutoSeparationMethod))
		MySettings.Set("StatsField", CInt(StatsField2Dim))
		MySettings.Set("UseShortNames", UseShortNames)
		MySettings.Set("ScrollToObject", ScrollToObject)
		MySettings.Set("AutoTrace", AutoTrace)
		MySettings.Set("SnapToPixelCenter", SnapToPixelCenter)
		MySettings.Set("SizeIncrement", SizeIncrement)
		MySettings.Set("UseRestrictedGrow", UseRestrictedGrow)
		MySettings.Set("MorphoSize", MorphoSize)
		MySettings.Set("ClassColorStart", ClassColorStart)
		MySettings.Set("ClassColorEnd", ClassColorEnd)
		MySettings.Set("ClassColorSpins", ClassColorSpins)
		MySettings.Set("SyncDCMeasurements", SyncDCMeasurements)
		MySettings.Set("ClearDCBeforeCountAll", ClearDCBeforeCountAll)
		Classes.Save(MySettings)
		MySettings.Set("ActiveClass", ActiveClass)
		Segmentation.Save(MySettings)
		SortedOptions.Save(MySettings)
		Voronoi.Save(MySettings)
		TableOptions.Save(MySettings)
		HistOptions.Save(MySettings)
		IncrementalDistance.Save(MySettings)
		If g_pApp.SelectedData.Image IsNot Nothing Then
			' Called with False here, unlike Load's True; when this returns Nothing, the
			' classifier settings are not saved.
			Dim md As McMMData = GetMD(g_pApp.SelectedData.Image, False)
			If md IsNot Nothing Then
				md.SingleVarClassification.Save(MySettings)
			End If
		End If
	End Sub

	''' <summary>
	''' Fills a fresh store and then writes it to the file, so the file holds only what Save puts
	''' in.
	''' </summary>
	Public Sub Save(ByVal FileName As String)
		Dim settings As New McSettings(g_pApp)
		Save(settings)
		settings.Save(FileName)
	End Sub
#End Region


#Region "Number formatting"

	''' <summary>
	''' A string value is returned unchanged. For an array only the first element is formatted. A
	''' missing value becomes a single space. Anything else is written in fixed-point form with the
	''' decimal count from GetNumberOfDecimalPlaces; for example, 3.14159 with 2 decimals uses "F2"
	''' and gives "3.14".
	''' </summary>
	Public Function FormatNumbers(ByVal value As Object, ByVal MeasName As String) As String Implements IMcMOptions.FormatNumbers
		If value IsNot Nothing AndAlso TypeOf value Is String Then ''has a string
			Return CStr(value)
		End If
		Dim decimals As Integer
		Dim v As Double
		Dim s As String
		If IsArray(value) Then ''it is an array! take the first element
			v = CDbl(value(0)) '' for typed data.
		Else
			v = CDbl(value)
		End If


		If OMGlobal.McIsMissingValue(v) Then
			s = " "
		Else
			decimals = Me.GetNumberOfDecimalPlaces(MeasName, v)
			s = v.ToString("F" & decimals.ToString)
		End If
		Return s
	End Function
#End Region

#Region "Measurement Descriptor Collection"

	''' <summary>
	''' Adds flags to the pending mask without clearing others. The default marks only the features
	''' display as dirty.
	''' </summary>
	Public Sub SetDirtyOptions(Optional ByVal Flags As McMMData.enumSFDirtyFlags = McMMData.enumSFDirtyFlags.sfdfFeaturesDisplay)
		m_Dirty = m_Dirty Or Flags
	End Sub

	''' <summary>
	''' Clears only the given bits. For example, a mask of A Or B after ResetDirty(A) still holds B.
	''' </summary>
	Public Sub ResetDirty(ByVal Flags As McMMData.enumSFDirtyFlags)
		m_Dirty = m_Dirty And Not Flags
	End Sub

	''' <summary>
	''' True when any of the given bits is pending, not only when all of them are.
	''' </summary>
	Public Function IsDirty(ByVal Flags As McMMData.enumSFDirtyFlags) As Boolean
		Return ((m_Dirty And Flags) <> 0)

	End Function

	Public Function GetDirty() As McMMData.enumSFDirtyFlags
		Return m_Dirty
	End Function

	Public Property ShowBestFitPoints() As Boolean
		Get
			Return m_bShowBestFitPoints
		End Get
		Set(ByVal Value As Boolean)
			m_bShowBestFitPoints = Value
		End Set
	End Property

	Public Property ShowPerpBaseLine() As Boolean
		Get
			Return m_bShowPerpBaseLine
		End Get
		Set(ByVal Value As Boolean)
			m_bShowPerpBaseLine = Value
		End Set
	End Property

	''' <summary>
	''' Setting the significant-digit count also switches the decimals mode flag to False.
	''' </summary>
	Public Property NSignifDig() As Short
		Get
			Return m_NSignifDig
		End Get
		Set(ByVal Value As Short)
			m_NSignifDig = Value
			m_bDecimalsElseSignif = False
		End Set
	End Property

	''' <summary>
	''' Setting the decimal count also switches the decimals mode flag to True, so the two setters
	''' are mutually exclusive in what they select.
	''' </summary>
	Public Property NDecimals() As Short Implements IMcMOptions.NDecimals
		Get
			Return m_NDecimals
		End Get
		Set(ByVal Value As Short)
			m_NDecimals = Value
			m_bDecimalsElseSignif = True
		End Set
	End Property

	Public Property DecimalsElseSignif() As Boolean
		Get
			Return True
		End Get
        Set(ByVal Value As Boolean)
            m_bDecimalsElseSignif = Value
        End Set
	End Property

	Public Property NMaxPointsLines() As Short
		Get
			Return m_NMaxPointsLines
		End Get
		Set(ByVal Value As Short)
			m_NMaxPointsLines = Value
		End Set
	End Property


	Public Property NMaxPointsCircles() As Short
		Get
			Return m_NMaxPointsCircles
		End Get
		Set(ByVal Value As Short)
			m_NMaxPointsCircles = Value
		End Set
	End Property

	Public Property NMaxPointsArcs() As Short
		Get
			Return m_NMaxPointsArcs
		End Get
		Set(ByVal Value As Short)
			m_NMaxPointsArcs = Value
		End Set
	End Property

	Public ReadOnly Property AllMeasurements() As DescrCollection Implements IMcMOptions.AllMeasurements
		Get
			Return m_AllMeasurements
		End Get
	End Property

	''' <summary>
	''' Returns the descriptor's full type mask when it shares at least one bit with the requested
	''' type, otherwise none. v is filled whenever the name exists, even if the types do not
	''' overlap. Any exception also gives none.
	''' </summary>
	Public Function IsMeasurementSupported(ByVal MeasType As McMMSubFeature.mcmmsfTypes, ByVal MeasName As String, ByRef v As MeasDescriptor) As McMMSubFeature.mcmmsfTypes Implements IMcMOptions.IsMeasurementSupported
		Try
			If (AllMeasurements.ContainsKey(MeasName)) Then
				v = AllMeasurements.Item(MeasName)
				If 0 <> (v.MeasType And MeasType) Then
					Return v.MeasType
				End If
			End If
		Catch ex As Exception
			''	error occured 
		End Try
		Return McMMSubFeature.mcmmsfTypes.mcmmsfNone
	End Function

	''' <summary>
	''' False for unknown names. Otherwise true only when the descriptor's result type is exactly
	''' Double.
	''' </summary>
	Public Function IsMeasurementNumerical(ByVal MeasName As String) As Boolean Implements IMcMOptions.IsMeasurementNumerical
		Return m_AllMeasurements.ContainsKey(MeasName) AndAlso m_AllMeasurements.Item(MeasName).ResultValueType Is GetType(Double)
	End Function

	Public Function GetNumberOfDecimalPlaces(ByVal MeasName As String, ByVal val_Renamed As Object) As Integer
		Dim v As Double
		Dim NDigits As Double
		Dim e As Integer = -1

		If DecimalsElseSignif Then
			Return NDecimals
		End If
		''Need to first examine if the value best reflects ... use e

		On Error Resume Next
		e = CInt(gDecimalPlaces.Item(MeasName))
		If e < 0 Then
			v = 0
			If (v = 0.0) Then
				e = NSignifDig
			Else
				NDigits = CShort(Math.Log(v) / Math.Log(10.0) + 0.5)
				e = CInt(NSignifDig - NDigits)
				If e < 0 Then
					e = 0
				End If
			End If

			gDecimalPlaces.Add(e, MeasName, Nothing, Nothing)
		End If
		Return e
		Err.Clear()
		On Error GoTo 0
	End Function

	''' <summary>
	''' GetsfTypeIndex is 1-based, so its result minus one indexes the seven-entry default list.
	''' </summary>
	Public Function GetDefaultMeasurementName(ByVal ContainerType As McMMSubFeature.mcmmsfTypes) As MeasEntry
		Dim key As Integer = CInt(GetsfTypeIndex(ContainerType))
		Return DefaultMeasNames.Item(key - 1)

	End Function

	''' <summary>
	''' Any lookup failure gives False, as does a descriptor with one dimension or fewer.
	''' </summary>
	Public Function IsMeasMultiDim(ByVal measDB As String) As Boolean
		Dim md As MeasDescriptor
		Try
			md = AllMeasurements.Item(measDB)
			Return md IsNot Nothing AndAlso md.NumberOfDimensions > 1
		Catch ex As Exception

		End Try

		Return False
	End Function

	''' <summary>
	''' An empty string stands for an unknown measurement, because lookup failures are swallowed and
	''' md stays Nothing.
	''' </summary>
	Public Function GetGroupName(ByVal measDB As String) As String
		Dim md As MeasDescriptor = Nothing
		Try
			md = AllMeasurements.Item(measDB)
		Catch ex As Exception

		End Try
		If md IsNot Nothing Then
			Return md.GroupName

		End If
		Return ""
	End Function
#End Region

#Region "Default Measurements Collection"

	''' <summary>
	''' The live collection; SetSelMeasurements refills it and then drops entries that
	''' AllMeasurements does not contain.
	''' </summary>
	Public ReadOnly Property SelMeasurements() As MeasCollection Implements IMcMOptions.SelMeasurements
		Get
			Return m_SelMeasurements
		End Get
	End Property

	Friend ReadOnly Property DefaultMeasNames() As MeasCollection
		Get
			Return m_DefaultMeasNames
		End Get
	End Property

	' Measure Text Color
    Public Property TextColor As Color
		Get
			Return m_lm_TextColor
		End Get
		Set(ByVal Value As Color)
			m_lm_TextColor = Value
		End Set
	End Property

    Public Property LineStyle() As mcmmlsTypes
		Get
			Return m_lm_LineStyle
		End Get
		Set(ByVal Value As mcmmlsTypes)
			m_lm_LineStyle = Value
		End Set
	End Property

	Public Property LineWidth() As Integer
		Get
			Return m_lm_LineWidth
		End Get
		Set(ByVal Value As Integer)
			m_lm_LineWidth = Value
		End Set
	End Property

	Public Property TextSize() As Integer
		Get
			Return m_lm_TextSize
		End Get
		Set(ByVal Value As Integer)
			m_lm_TextSize = Value
		End Set
	End Property
	' Line Terminator Style
	
	Public Property LineEndsStyle() As mcmmlesTypes
		Get
			Return m_lm_LineEndsStyle
		End Get
		Set(ByVal Value As mcmmlesTypes)
			m_lm_LineEndsStyle = Value
		End Set
	End Property
	' Measurement Angle Range

	Public Property AngleRangeType() As mcmmangrTypes
		Get
			Return m_lm_AngleRangeType
		End Get
		Set(ByVal Value As mcmmangrTypes)
			m_lm_AngleRangeType = Value
		End Set
	End Property
	' Live/Paint Measurement Label Text Type
	
	Public Property LabelType() As mcmmltTypes
		Get
			Return m_lm_LabelType
		End Get
		Set(ByVal Value As mcmmltTypes)
			m_lm_LabelType = Value
		End Set
	End Property

	' Live/Paint Measurement Label Text Position
	Public Property LabelPosition() As mcmmlpTypes
		Get
			Return m_lm_LabelPosition
		End Get
		Set(ByVal Value As mcmmlpTypes)
			m_lm_LabelPosition = Value
		End Set
	End Property
	''  ''SaveMeasurementsToFile

	Public Property SaveMeasToFile() As Boolean
		Get
			Return m_bm_bSaveMeasToFile
		End Get
		Set(ByVal Value As Boolean)
			m_bm_bSaveMeasToFile = Value
		End Set
	End Property
	Public Property ShowEmptyDataColumns() As Boolean
		Get
			Return m_bm_bShowEmptyDataColumns
		End Get
		Set(ByVal Value As Boolean)
			m_bm_bShowEmptyDataColumns = Value
		End Set
	End Property

	' Show Statistics
	Public Property ShowStats() As Boolean
		Get
			Return m_bm_bShowStats
		End Get
		Set(ByVal Value As Boolean)
			m_bm_bShowStats = Value
			Dim v As McMMDataTable = CType(GetMeasurementsObject("DataTable", False), McMMDataTable)
			If v IsNot Nothing Then
				v.ShowStats = m_bm_bShowStats
			End If
		End Set
	End Property

	''' <summary>
	''' Friend pane height that Load clamps to at least 500 and Save writes as "StatsHeight".
	''' </summary>
	Friend Property m_StatsPaneHeight() As Integer
		Get
			Return m_lm_StatsPaneHeight
		End Get
		Set(ByVal Value As Integer)
			m_lm_StatsPaneHeight = Value
		End Set
	End Property

	' print selected measurements only
	Friend Property m_ShowSelMeasurementsOnly() As Boolean
		Get
			Return m_bm_bShowSelOnly
		End Get
		Set(ByVal Value As Boolean)
			m_bm_bShowSelOnly = Value
		End Set
	End Property

	Public Property FontName() As String
		Get
			Return m_sm_FontName
		End Get
		Set(ByVal Value As String)
			m_sm_FontName = Value
		End Set
	End Property

	' Font Bold
	Public Property FontBold() As Boolean
		Get
			Return m_bm_FontBold
		End Get
		Set(ByVal Value As Boolean)
			m_bm_FontBold = Value
		End Set
	End Property

	' Font Italic
	Public Property FontItalic() As Boolean
		Get
			Return m_bm_FontItalic
		End Get
		Set(ByVal Value As Boolean)
			m_bm_FontItalic = Value
		End Set
	End Property

	' Font Underline
	Public Property FontUnderline() As Boolean
		Get
			Return m_bm_FontUnderline
		End Get
		Set(ByVal Value As Boolean)
			m_bm_FontUnderline = Value
		End Set
	End Property

	' Font Strike
	Friend Property FontStrike() As Boolean
		Get
			Return m_bm_FontStrike
		End Get
		Set(ByVal Value As Boolean)
			m_bm_FontStrike = Value
		End Set
	End Property
	Public Property LabelShadow As Boolean
	Public Property LabelClassColor As Boolean
	' Circle Creation Method

	Public Property CircleCreationMethod() As mcmmccMethods
		Get
			Return CType(m_CircleCreationMethod, mcmmccMethods)
		End Get
		Set(ByVal Value As mcmmccMethods)
			m_CircleCreationMethod = CShort(Value)
		End Set
	End Property

	Public Property ShowUnits() As Boolean
		Get
			Return m_bShowUnits
		End Get
		Set(ByVal Value As Boolean)
			m_bShowUnits = Value
		End Set
	End Property

	Public Property ShowAbbreviation() As Boolean
		Get
			Return m_bShowAbbreviation
		End Get
		Set(ByVal Value As Boolean)
			m_bShowAbbreviation = Value
		End Set
	End Property

	Public Property DynamicLabels() As Boolean
		Get
			Return m_bDynamicLabels
		End Get
		Set(ByVal Value As Boolean)
			m_bDynamicLabels = Value
		End Set
	End Property

	Public Property AutosizeLabels() As Boolean
		Get
			Return m_bAutosizeLabels
		End Get
		Set(ByVal Value As Boolean)
			m_bAutosizeLabels = Value
		End Set
	End Property

	Public Property AllowMousewheelScaling() As Boolean
		Get
			Return m_bAllowMousewheelScaling
		End Get
		Set(ByVal Value As Boolean)
			m_bAllowMousewheelScaling = Value
		End Set
	End Property

	''this effects how the labels are shown in DrawLabels in McMMFeaturesDisplay
    Public Property ShowOnlySelectedLabels() As Boolean
        Get
            Return m_bShowOnlySelectedLabels
        End Get
        Set(ByVal Value As Boolean)
            m_bShowOnlySelectedLabels = Value
        End Set
    End Property

	''this determines how the selected label is displayed in DrawLabels in McMMFeaturesDisplay
	Public Property SelectedLabelAppearance() As McMMOptions.mcmmSelectedLabelAppearance
		Get
			Return m_SelectedLabelAppearance
		End Get
		Set(ByVal Value As McMMOptions.mcmmSelectedLabelAppearance)
			m_SelectedLabelAppearance = Value
		End Set
	End Property

	Public Property FilledOutlinesOpacity() As Integer
		Get
			Return m_FilledOutlinesOpacity
		End Get
		Set(ByVal Value As Integer)
			m_FilledOutlinesOpacity = Value
		End Set
	End Property

	''this determines if the default cursor (such as crosshairs to show the cursor) 
	Public Property ShowPreviewCrossBars() As Boolean
		Get
			Return m_ShowPreviewCrossBars
		End Get
		Set(ByVal Value As Boolean)
			m_ShowPreviewCrossBars = Value
		End Set
	End Property
	Public Property ShowCrosshair() As Boolean
		Get
			Return m_ShowCrosshair
		End Get
		Set(ByVal Value As Boolean)
			m_ShowCrosshair = Value
		End Set
	End Property
	

	''' <summary>
	''' Any snap method other than none is also remembered as the default. Turning snapping off
	''' keeps the last real method in DefSnapToImage.
	''' </summary>
	Public Property SnapToImage() As mcmmSnapMethods
		Get
			Return m_SnapToImage
		End Get
        Set(ByVal Value As mcmmSnapMethods)
            m_SnapToImage = Value
            If m_SnapToImage <> mcmmSnapMethods.mcmmSnapNone Then
                m_DefSnapToImage = Value
            End If

        End Set
	End Property

	Public Property DefSnapToImage() As mcmmSnapMethods
		Get
			Return m_DefSnapToImage
		End Get
		Set(ByVal Value As mcmmSnapMethods)
				m_DefSnapToImage = Value
		End Set
	End Property

	Public Property SnapRadius() As Short
		Get
			Return m_SnapRadius
		End Get
		Set(ByVal Value As Short)
			 m_SnapRadius = Value
		End Set
	End Property

	Public Property SnapToEdgeCalipers() As Short
		Get
			Return m_SnapToEdgeCalipers
		End Get
		Set(ByVal Value As Short)
			 ' Clamped to at least 2, so a stored or assigned value of 0 or 1 becomes 2.
			 m_SnapToEdgeCalipers = CShort(Math.Max(2, Value))
		End Set
	End Property

	Public Property SnapCircleCalipers() As Short
		Get
			Return m_SnapCircleCalipers
		End Get
		Set(ByVal Value As Short)
			 ' Same minimum of 2 as the edge calipers.
			 m_SnapCircleCalipers = CShort(Math.Max(2 ,Value))
		End Set
	End Property

	Public Property SnapMarkerColor() As Color
		Get
			Return m_SnapMarkerColor
		End Get
		Set(ByVal Value As Color)
			m_SnapMarkerColor = Value
		End Set
	End Property

	Public Property SnapTimeMs() As Integer
		Get
			Return m_SnapTimeMs
		End Get
		Set(ByVal Value As Integer)
			m_SnapTimeMs = Value
		End Set
	End Property

	Public Property CaliperWidth() As Short
		Get
			Return m_CaliperWidth
		End Get
		Set(ByVal Value As Short)
			m_CaliperWidth = Value
		End Set
	End Property

	Public Property CaliperMatchLength() As Short
		Get
			Return m_CaliperMatchLength
		End Get
		Set(ByVal Value As Short)
			m_CaliperMatchLength = Value
		End Set
	End Property

	Public Property ShowToolTips() As Boolean
		Get
			Return m_ShowToolTips
		End Get
		Set(ByVal Value As Boolean)
			m_ShowToolTips = Value
		End Set
	End Property

	Public Property SnapLineOpacity() As Integer
		Get
			Return m_SnapLineOpacity
		End Get
		Set(ByVal Value As Integer)
			' The field is a Short, so the Integer value must fit in the Short range when it is
			' stored.
			m_SnapLineOpacity = CShort(Value)
		End Set
	End Property
#End Region

#Region "General"
	''' <summary>
	''' Marks the features display for refresh in any window and then refreshes the manual
	''' measurements data, so changed display options become visible.
	''' </summary>
	Public Sub Apply()
		UpdateData(Globals.eChangeFlags.View, Globals.eSource.AnyWindow, McMMData.enumSFDirtyFlags.sfdfFeaturesDisplay)
		gManualMeasurements.Data.Refresh()
	End Sub
#End Region

#Region "Selected Measurement Members"
	''' <summary>
	''' Refills the selection from a comma-separated list and then validates it against the known
	''' measurements.
	''' </summary>
	Public Sub SetSelMeasurements(ByVal s As String)
        FillMeasurementsCollectionFromString(s, m_SelMeasurements)
        ValidateSelMeasurements()
	End Sub

	''' <summary>
	''' Walks backwards so that RemoveAt does not shift entries not yet visited. If a removed name
	''' is also one of the default names, the defaults are reset to the built-in seven.
	''' </summary>
	Public Sub ValidateSelMeasurements()
		Dim i, j As Integer

		j = m_SelMeasurements.Count - 1
		For i = j To 0 Step -1
			If Not m_AllMeasurements.ContainsKey(m_SelMeasurements.Item(i).MeasDBName) Then
				''we have to reset..
				If m_DefaultMeasNames.ContainsMeas(m_SelMeasurements.Item(i).MeasDBName) Then
					ResetDefaultMeasurements()
				End If
				m_SelMeasurements.RemoveAt(i)
			End If
		Next i
	End Sub
#End Region

#Region "Threshold Segmenting Members"
	''' <summary>
	''' The same segmentation instance the constructor creates; Load and Save on this class call its
	''' Load and Save.
	''' </summary>
	Public ReadOnly Property Segmentation() As McMMSegmentationOptions Implements IMcMOptions.Segmentation
		Get
			Return m_ThresholdSegmentationOptions

		End Get
	End Property

#End Region

#Region "Sorted Object Image Members"
	Private m_SortedOptions As SortedObjectImageOptions
	Public ReadOnly Property SortedOptions() As SortedObjectImageOptions
		Get
			Return m_SortedOptions

		End Get
	End Property
#End Region

#Region "Voronoi Options"

	Private m_VoronoiOptions As VoronoiOptions
	Public ReadOnly Property Voronoi() As VoronoiOptions
		Get
			Return m_VoronoiOptions
		End Get
	End Property
#End Region

#Region "Incremental Dist"

	Private m_IncrementalDistanceOptions As IncrementalDistanceOptions
	Public ReadOnly Property IncrementalDistance() As IncrementalDistanceOptions
		Get
			Return m_IncrementalDistanceOptions
		End Get
	End Property

	''' <summary>
	''' Public field with no persistence; it is neither read by Load nor written by Save.
	''' </summary>
	Public IgnoreROICalculatingAutoThresholds As Boolean = False

#End Region

	Private _snapToPixelCenter As Boolean
	Public Property SnapToPixelCenter() As Boolean
		Get
			Return _snapToPixelCenter
		End Get
		Set(ByVal value As Boolean)
			_snapToPixelCenter = value
		End Set
	End Property

	''' <summary>
	''' Public fields; Load and Save read and write them under their own names.
	''' </summary>
	Public SizeIncrement As Integer
	Public UseRestrictedGrow As Boolean
	Public MorphoSize As Integer
	Public Property SnapTemplateMode() As Boolean
		Get
			Return m_SnapTemplateMode
		End Get
		Set(ByVal Value As Boolean)
			 m_SnapTemplateMode = Value
		End Set
	End Property
	Public Property FilledOutlines() As Boolean
		Get
			Return m_FilledOutlines
		End Get
		Set(ByVal Value As Boolean)
			 m_FilledOutlines = Value
		End Set
	End Property
	Public Property CloseThresholdToolAfterCount() As Boolean
		Get
			Return _closeThresholdToolAfterCount
		End Get
		Set(ByVal Value As Boolean)
			 _closeThresholdToolAfterCount = Value
		End Set
	End Property
	''UseShortNames()
	Public Property UseShortNames() As Boolean
		Get
			Return _useShortNames
		End Get
		Set(ByVal Value As Boolean)
			 _useShortNames = Value
		End Set
	End Property
	''ScrollToObject as boolean
	Public Property ScrollToObject() As Boolean
		Get
			Return _scrollToObject
		End Get
		Set(ByVal Value As Boolean)
			 _scrollToObject = Value
		End Set
	End Property

	Public Property AutoSeparation() As Boolean
		Get
			Return _autoSeparation
		End Get
		Set(ByVal Value As Boolean)
			_autoSeparation = Value
		End Set
	End Property

	Public Property AutoSeparationMaxSize() As Integer
		Get
			Return _maxSeparationSize
		End Get
		Set(ByVal Value As Integer)
			 _maxSeparationSize = Value
		End Set
	End Property

	Public Property AutoSeparationUnlimited() As Boolean
		Get
			Return _unlimitedSeparationSize
		End Get
		Set(ByVal Value As Boolean)
			_unlimitedSeparationSize = Value
		End Set
	End Property

	''' <summary>
	''' Raised only by the ActiveClass setter, and only when the value actually changes.
	''' </summary>
	Public Event ActiveClassChanged()
	''' <summary>
	''' Assigning the current class again returns early, so listeners see only real changes.
	''' </summary>
	Public Property ActiveClass() As Integer Implements IMcMOptions.ActiveClass
		Get
			Return _activeClass
		End Get
		Set(ByVal Value As Integer)
			If _activeClass = Value Then
				Return
			End If

			_activeClass = Value
			RaiseEvent ActiveClassChanged()
		End Set
	End Property

	''' <summary>
	''' The start, end and spin values feed CreateClassificationPalette; after changing them, the
	''' palette must be rebuilt before ClassPaletteBytes reflects them.
	''' </summary>
	Public Property ClassColorEnd() As Color Implements IMcMOptions.ClassColorEnd
	Public Property ClassColorSpins() As Integer Implements IMcMOptions.ClassColorSpins
	Public Property ClassColorStart() As Color Implements IMcMOptions.ClassColorStart

#End Region
End Class
