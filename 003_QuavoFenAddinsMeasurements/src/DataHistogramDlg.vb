' Draws a histogram of one measurement and lets the user classify, select and filter objects by
' value range. In normal mode, FillHistHandler loads m_MMData into a DataSet and then fills the
' combo box, the bar data and the filters pane, in that order. In edit-range mode it skips GetMD,
' and the bars come from preview values that PreviewFilterObject computes and caches per
' measurement. Both paths set m_HistRangeMin, m_HistRangeMax and m_HistRange before CreateXCoords
' and GetBin run, and CreateXCoords reads these fields. Filter edits change Options.Segmentation
' and record commands, and gLocalEvents carries change notices back into UpdateData.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.ObjectManager

Partial Public Class DataHistogramDlg
    Inherits McDataHistogramTemplate

    ''' <summary>
    ''' Hooked to the shared gLocalEvents in PanelInitialized and set to Nothing in PanelTerminated,
    ''' so UpdateData is handled only between those two events.
    ''' </summary>
    Private WithEvents mLocalEvents As LocalEvents

    ''' <summary>
    ''' Set by FillHistHandler from GetMD. When it is Nothing, the classify, select, range-lookup
    ''' and set-filter handlers exit at once or return an empty result.
    ''' </summary>
    Private m_MMData As McMMData
    ''' <summary>
    ''' Holds the cached preview values with their minimum, maximum, count and owning measurement
    ''' name, plus ObjectsInRange and the display to mask. Setting Values to Nothing forces
    ''' FillDataFromRegions to rebuild the cache.
    ''' </summary>
    Public PreviewFilterObject As PreviewDataObject

    ''' <summary>
    ''' Because of the ElseIf, a Data change takes priority: when both flag bits are set, only
    ''' FillHist runs and the filters pane is not refilled here.
    ''' </summary>
    Private Sub mLocalEvents_UpdateData(ByVal Flag As Globals.eChangeFlags, ByVal DataFrom As Globals.eSource, ByVal DirtyFlags As McMMData.enumSFDirtyFlags) Handles mLocalEvents.UpdateData

        If (Flag And Globals.eChangeFlags.Data) Then

            ' The Boolean HistogramColoring becomes -1 (all bits set) when True and 0 when False,
            ' so the And keeps the class-changed bit only while coloring is on. A class change
            ' alone redraws the bars only when the bars are colored by class.
            If (DirtyFlags And McMMData.enumSFDirtyFlags.sfdfDataChanged) _
                Or (Options.HistOptions.HistogramColoring And (DirtyFlags And McMMData.enumSFDirtyFlags.sfdfSFClassChanged)) _
                Then
                FillHist()
            End If

        ElseIf (Flag And Globals.eChangeFlags.PanelControls) Then

            FillFiltersPane()

        End If

    End Sub

#Region "Creating Data for Meas Histogram constructs data from regions in current document"
    ''' <summary>
    ''' Builds preview features for meas and reads the measurement whose name is NameForDB. A
    ''' one-dimensional Double value is taken whole; any other value is reduced to one mean per
    ''' element. Basic statistics of the result then fill PreviewFilterObject. The lookup uses
    ''' m_CurMeasName, which FillDataFromRegions also passes as meas.
    ''' </summary>
    Private Sub CreateHistDataFromRegions(ByVal meas As MeasEntry)

        Dim basicStat As BASIC_STATISTICS
        Dim constructedFeatures As QuavoFen.IQL.Features.McFeatures = PreviewFilterObject.GeneratePreviewFeatures(Options, meas)
        Dim measures As QuavoFen.IQL.Features.McMeasures = constructedFeatures.Measures

        Dim MD As MeasDescriptor = Options.AllMeasurements(m_CurMeasName.MeasDBName)
        Dim value As Object = Nothing

        Try
            Dim frMeas As QuavoFen.IQL.Features.McMeasure = CType(measures.Item(MD.NameForDB), QuavoFen.IQL.Features.McMeasure)
            Dim DType As Object = frMeas.Attributes(QuavoFen.IQL.Features.mcMeasurementAttributeID.mcMeasAttributeDataType)
            ' Only a Double, one-dimensional measurement takes the direct path; every other type
            ' or dimension count goes through the shape-based loop below.
            Dim bIsDouble As Boolean = (DType = VariantType.Double)
            If MD.NumberOfDimensions = 1 Then
                If bIsDouble Then
                    ' Missing.Value stands for an omitted optional argument in this late-bound
                    ' call, so the whole value is read rather than one element.
                    value = measures(MD.NameForDB).value(System.Reflection.Missing.Value)
                    ' Exit Try skips the per-element loop, and execution goes on to the statistics
                    ' step with value already set.
                    Exit Try
                End If
            End If

            Dim measShape As Object = frMeas.ValueMcObject.Shape(mcobjShapeInfoControl.fptShape)
            ' Math.Abs makes a negative shape entry usable as a count. For example, a first
            ' dimension of 5 gives Size 5.
            Dim Size As Object = Math.Abs(measShape(0))
            Dim i As Integer
            ' VB array bounds are upper bounds, so Size - 1 gives exactly Size elements. A Size of
            ' 5 gives indexes 0 to 4.
            Dim values(CInt(Size - 1)) As Double

            For i = 0 To values.GetUpperBound(0)
                ' Each element is reduced to its Mean statistic, so a multi-valued measurement
                ' adds one value per element to the histogram.
                values(i) = Globals.GetStatValueFromArray(frMeas.value(i), mcmmStatField.Mean)
            Next
            value = values
        Catch e As Exception
            PreviewFilterObject.Values = Nothing
        End Try


        ' Any exception above leaves value Nothing and clears the preview values, so no data of another measurement is drawn.
        If Not value Is Nothing Then
            ' McBasicStatistics supplies the minimum, maximum and count that FillDataFromRegions
            ' later uses for the bar range and the mask threshold.
            basicStat = OMGlobal.McBasicStatistics(value)
            With PreviewFilterObject
                .Minimum = basicStat.Minimum
                .Maximum = basicStat.Maximum
                .Count = CInt(basicStat.Count)
                .Values = CType(value, Double())
            End With
            ' FillDataFromRegions compares this name with m_CurMeasName to decide whether the
            ' cached Values can be reused.
            PreviewFilterObject.MeasName = m_CurMeasName.MeasDBName
        End If


    End Sub

#End Region

#Region "Create Data for Meas Histogram constructs list of meas values from features"
    ''' <summary>
    ''' Used in edit-range mode in place of loading m_MMData. It builds only the columns of m_dt,
    ''' with no rows: a MeasName string column and one Double column per selected measurement whose
    ''' type has the blob bit. It then fills the combo box and picks up the current measurement.
    ''' </summary>
    Private Sub CreateDataFromRegions()

        m_dt = New DataTable()

        m_dt.Columns.Add("MeasName", GetType(String))

        For Each mea As MeasEntry In Options.SelMeasurements
            Dim MD As MeasDescriptor = Options.AllMeasurements(mea.MeasDBName)
            If (MD.MeasType And McMMSubFeature.mcmmsfTypes.mcmmsfBlob) > 0 Then
                ' Each column is keyed by CombinedName, and its caption comes from indexing the
                ' descriptor with the entry's StatsField2D.
                m_dt.Columns.Add(mea.CombinedName, GetType(Double)).Caption = MD(mea.StatsField2D)
            End If
        Next

        FillMeasCombo()
        If Not ComboBoxMeasNames.SelectedItem Is Nothing Then
            ' m_CurMeasName must be set before FillFiltersPane, because CurrentFilterEntry looks
            ' up the filter by it.
            m_CurMeasName = CType(ComboBoxMeasNames.SelectedItem.Tag, MeasEntry)
            FillFiltersPane()
        End If

    End Sub
#End Region

    Private Sub DataHistogramDlg_CopyToClipboardEvent() Handles MyBase.CopyToClipboardEvent
        ' The clipboard copy is handled by a command that takes the active document as its input.
        Dim cmd As New HistogramToClipboardCommand
        cmd.Input.Value = g_pApp.ActiveDocument
        cmd.Execute()
        cmd = Nothing
    End Sub

#Region "Filling Histogram Data. FILLING from features or constructing from data"
    ''' <summary>
    ''' Edit-range mode never calls GetMD, so m_MMData keeps its earlier value there. In normal mode
    ''' the DataSet tables are assigned before FillMeasCombo and FillHistData run, and
    ''' FillHistDataHandler reads its range from m_dtStats.
    ''' </summary>
    Private Sub FillHistHandler() Handles MyBase.FillHistEvent
        Dim bInvalidate As Boolean = False

        If EditRangeMode Then
            EnableControls()
            CreateDataFromRegions()
            Exit Sub
        End If

        m_MMData = GetMD(Nothing, False)
        ' OrElse short-circuits, so Count is not read when GetMD returned Nothing.
        bInvalidate = (m_MMData Is Nothing) OrElse (m_MMData.Count = 0)
        EnableControls()

        If (bInvalidate) Then
            InitHistogram()         ' reinitialize display
            UpdateChart()           ' remove all data
            m_CurMeasName = Nothing ' clean up references to fields and filters of the removed data
            FillFiltersPane()       ' clean up reference to filters of the current field
            Exit Sub
        End If

        m_ds = New DataSet()
        m_MMData.Fill(m_ds)
        ' m_dt is taken from the table named DataValues and m_dtStats from StatsValues.
        ' FillHistDataHandler reads rows 2 and 3 of StatsValues.
        m_dt = m_ds.Tables("DataValues")
        m_dtStats = m_ds.Tables("StatsValues")
        FillMeasCombo()
        FillHistData()
        FillFiltersPane()

    End Sub
#End Region

    ''' <summary>
    ''' Series index i belongs to class i + 1 because the class list is read from 1 (index 0 reads
    ''' Classes(1)). The selection series is added with -1, so any negative index gets the selection
    ''' color.
    ''' </summary>
    Public Overrides Function GetSeriesColor(ByVal Index As Integer) As System.Drawing.Color
        If Index >= 0 Then
            Return Options.Classes(Index + 1).LineColor
        End If

        Return Options.HistOptions.SelectionColor
    End Function

    ''' <summary>
    ''' A negative index has no class, so its own number is returned as the name; for example -1
    ''' gives "-1".
    ''' </summary>
    Public Overrides Function GetSeriesName(ByVal Index As Integer) As String
        If Index >= 0 Then
            Return Options.Classes(Index + 1).DisplayName
        End If

        Return Index.ToString
    End Function

    ''' <summary>
    ''' Gives each shown object whose value falls in a bin the class bin + 1, so classes run from 1
    ''' to nBins. When coloring is on, it then spreads the class colors across the palette. Finally
    ''' it pushes line-property and data updates and records a HistogramClassifyCommand.
    ''' </summary>
    Private Sub ClassifyMeasurementsHandler(ByVal MeasName As MeasEntry) Handles MyBase.ClassifyMeasurementsEvent
        If m_MMData Is Nothing Then Exit Sub

        If MeasName Is Nothing Then Exit Sub
        m_CurMeasName = MeasName

        Dim i As Integer
        Dim MD As MeasDescriptor = Nothing
        Dim nBins As Integer = Options.HistOptions.HistogramBins
        Dim Rows As Integer = m_MMData.Rows
        Dim bin As Integer
        Dim meas As Object
        ' this assumes the first row of the data table is the first blob
        If m_MMData.IsSingleBlob(MeasName.MeasDBName, True) Then
            Dim SubFt As McMMSubFeature = m_MMData(0)
            Dim value As Object = SubFt.GetValueObject(MeasName)

            If IsArray(value) Then
                Dim llB As Integer = value.GetLowerBound(0)
                Dim ulB As Integer = value.GetUpperBound(0)

                ' Row i and array element i are taken as the same object. The result is written to
                ' the row's sub-feature, not to m_MMData(0).
                For i = llB To ulB
                    SubFt = m_MMData(i)
                    If SubFt.Show Then
                        meas = value(i)
                        If Not OMGlobal.McIsMissingValue(meas) Then
                            bin = GetBin(CDbl(meas))
                            ' Only this array path clamps out-of-range bins to the first or last
                            ' class; the other paths skip such values. For example, with nBins 10
                            ' a bin of 12 becomes 9, which is class 10.
                            If bin < 0 Then bin = 0
                            If bin >= nBins Then bin = nBins - 1
                            SubFt.SfClassInt = bin + 1
                        End If
                    End If
                Next
            Else
                meas = value
                If Not OMGlobal.McIsMissingValue(meas) Then
                    bin = GetBin(CDbl(meas))
                    ' A bin outside 0 to nBins - 1 leaves the object's previous class unchanged.
                    If bin >= 0 AndAlso bin < nBins Then
                        SubFt.SfClassInt = bin + 1
                    End If
                End If

            End If

        Else

            ' Each shown row reads its own value by MeasName. Missing values and out-of-range bins
            ' keep the class the row already had.
            For i = 0 To Rows - 1
                Dim p As McMMSubFeature = m_MMData(i)
                If p.Show Then
                    meas = p(MeasName)
                    If Not OMGlobal.McIsMissingValue(meas) Then
                        bin = GetBin(CDbl(meas))
                        If bin >= 0 AndAlso bin < nBins Then
                            p.SfClassInt = bin + 1
                        End If
                    End If
                End If
            Next

        End If

        If Options.HistOptions.HistogramColoring Then
            Options.Classes.Reset()
            For i = 0 To nBins - 1
                ' Spreads the bins evenly over palette bands 0 to 255. With nBins 5, i from 0 to 4
                ' gives bands 0, 64, 128, 191 and 255. The IIf avoids dividing by zero when nBins
                ' is 1, which gives band 0.
                Dim colorIdx As Integer = CInt(255 * i / IIf(nBins > 1, nBins - 1, 1))
                Options.Classes(i + 1).LineColor = Options.ClassificationPalette.ColorBands(colorIdx).Color
            Next
        End If

        UpdateDataWindowsIfNecessary(Options, McMMData.enumSFDirtyFlags.sfdfLineProperties)

        ' A full-data update is fired only when the data contains class measures, since only then
        ' do the new class numbers change measured values.
        If m_MMData.ContainsClassMeasures Then
            gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.Data, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)
        End If

        Dim cmd = New HistogramClassifyCommand()
        cmd.Input.Value = g_pApp.ActiveDocument
        cmd.Record()
        cmd = Nothing

    End Sub

    ''' <summary>
    ''' Both ends of the range are inclusive. With no filter entry, or with the filter box
    ''' unchecked, every value counts as in range.
    ''' </summary>
    Private Function IsInFilterRange(ByVal v As Double, ByVal fr As MeasFilterEntry) As Boolean
        If fr Is Nothing OrElse CheckBoxXFilter.Checked = False Then
            Return True
        End If
        If v >= fr.FilterRange.start AndAlso v <= fr.FilterRange.[end] Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The edit-range counterpart of FillHistDataHandler. It counts the preview values into two bar
    ''' series, one in the filter range and one outside it. It then masks the preview display with
    ''' the objects that are in range.
    ''' </summary>
    Private Sub FillDataFromRegions()

        If Me.Application Is Nothing Then Exit Sub

        InitHistogram()
        If PreviewFilterObject Is Nothing Then Exit Sub

        ' The cache is rebuilt when it is empty or belongs to another measurement. If the rebuild
        ' fails, Values stays Nothing and nothing is drawn.
        If PreviewFilterObject.Values Is Nothing OrElse (PreviewFilterObject.MeasName <> m_CurMeasName.MeasDBName) Then
            CreateHistDataFromRegions(m_CurMeasName)
            If PreviewFilterObject.Values Is Nothing Then Exit Sub
        End If

        Dim nBins As Integer = Options.HistOptions.HistogramBins
        ' A single-valued set is widened by 1 on each side; for example, min = max = 3 gives a
        ' range of 2 to 4 and m_HistRange 2.000001.
        If PreviewFilterObject.Minimum = PreviewFilterObject.Maximum Then
            m_HistRangeMax = PreviewFilterObject.Minimum + 1
            m_HistRangeMin = PreviewFilterObject.Minimum - 1
        Else
            m_HistRangeMin = PreviewFilterObject.Minimum
            m_HistRangeMax = PreviewFilterObject.Maximum
        End If
        ' Adding 0.000001 keeps the span above zero; for example, min 0 and max 10 give 10.000001.
        m_HistRange = m_HistRangeMax - m_HistRangeMin + 0.000001
        Dim xData() As Double = CreateXCoords(nBins)
        Dim N As Integer = 1

        ' delete all series
        ResetChartSeries()

        'add required series
        ' selected
        Dim serSel As Nevron.Chart.NBarSeries, c As Color, saveC As Color
        Dim a As Integer
        c = System.Drawing.Color.Red

        ' add column for non filtered areas in filter
        a = 200
        ' Each channel of red is raised by 200 and capped at 255, so (255, 0, 0) becomes (255,
        ' 200, 200). This lighter shade marks values outside the filter.
        saveC = Color.FromArgb(Math.Min(255, c.R + a), Math.Min(255, c.G + a), Math.Min(255, c.B + a))
        serSel = AddChartSeries(0)
        SetBarColor(serSel, c)

        ' add column for filtered areas in filter
        serSel = AddChartSeries(1)
        SetBarColor(serSel, saveC)

        Dim bin As Integer
        Dim val As Double

        Dim fr As MeasFilterEntry = CurrentFilterEntry()
        ' collect values
        Dim vals(N, nBins - 1) As Integer    ' sers, bins
        Dim inRangeFr As List(Of Integer) = Nothing, bDoRange As Boolean = True
        ' accumulate inRangeFr only if range should be used
        If fr Is Nothing OrElse Not CheckBoxXFilter.Checked OrElse (PreviewFilterObject.Minimum >= fr.FilterRange.start AndAlso _
               PreviewFilterObject.Maximum <= fr.FilterRange.[end]) Then
            bDoRange = False
        End If
        If bDoRange Then inRangeFr = New List(Of Integer)()

        Dim indx As Integer = 0
        ' indx advances for every value, including those whose bin is out of range, so the indexes
        ' in inRangeFr match positions in Values and in the preview regions.
        For Each val In PreviewFilterObject.Values
            bin = GetBin(val)
            If bin >= 0 AndAlso bin < nBins Then
                If Not bDoRange Then
                    vals(0, bin) += 1

                ElseIf IsInFilterRange(val, fr) Then
                    vals(0, bin) += 1
                    inRangeFr.Add(indx)
                Else
                    vals(1, bin) += 1
                End If
            End If
            indx += 1
        Next

        FillDataToChart(xData, vals)

        ' mask image
        If Not inRangeFr Is Nothing Then
            PreviewFilterObject.ObjectsInRange = inRangeFr.Count
        Else
            PreviewFilterObject.ObjectsInRange = PreviewFilterObject.Count
        End If

        If PreviewFilterObject.Display IsNot Nothing Then
            With PreviewFilterObject.Display
                ' With more than 1000 objects, the features are rebuilt and every region is
                ' masked, without per-object indexes. With fewer objects, only the in-range
                ' indexes are masked when a range split was done.
                If PreviewFilterObject.Count > 1000 Then
                    PreviewFilterObject.GeneratePreviewFeatures(Options, Nothing)
                    .MaskingImage = PreviewFilterObject.PreviewRegions.CreateFeatureMask(0)
                Else
                    If inRangeFr Is Nothing Then
                        .MaskingImage = PreviewFilterObject.PreviewRegions.CreateFeatureMask(0)
                    Else
                        .MaskingImage = PreviewFilterObject.PreviewRegions.CreateFeatureMask(0, inRangeFr.ToArray())
                    End If
                End If
                ' The mask color is the same red as the in-range series, converted to an OLE color
                ' value.
                .MaskingLUT = ColorTranslator.ToOle(c)
            End With
        End If

    End Sub

    ''' <summary>
    ''' Returns the x coordinate of the center of each bin, using the linear or log scale. On the
    ''' log path it also stores m_HistRangeMinLog and m_HistRangeLog as a side effect.
    ''' </summary>
    Private Function CreateXCoords(ByVal NBins As Integer) As Double()
        Dim xData(NBins - 1) As Double
        Dim bisLog As Boolean = False
        Dim LogStart As Double
        Dim LogEnd As Double
        Dim b As Integer

        If Not Options.HistOptions.HistogramLogX Then
            For b = 0 To NBins - 1
                ' Linear centers sit in the middle of equal-width bins. For example, min 0, span
                ' about 10 and 5 bins give about 1, 3, 5, 7 and 9.
                xData(b) = m_HistRangeMin + (b + 0.5) * m_HistRange / NBins
            Next

        Else
            ' A minimum at or below zero has no logarithm, so the log scale then starts at 0 (x =
            ' 1). Likewise the end falls back to 1 when min + span is not positive.
            LogStart = CType(IIf(m_HistRangeMin > 0, Math.Log(m_HistRangeMin), 0), Double)
            m_HistRangeMinLog = LogStart
            LogEnd = CType(IIf((m_HistRangeMin + m_HistRange) > 0, _
                               Math.Log(m_HistRangeMin + m_HistRange), _
                               1), Double)
            m_HistRangeLog = LogEnd - LogStart
            Dim rv1, rv2 As Double
            For b = 0 To NBins - 1

                rv1 = LogStart + b * m_HistRangeLog / NBins
                rv2 = LogStart + (b + 1) * m_HistRangeLog / NBins

                ' Each center is the arithmetic mean of the bin's two edges after they are mapped
                ' back from log space. For example, a log span from 0 to 2 in 2 bins gives (1 +
                ' e)/2 ≈ 1.86 and (e + e²)/2 ≈ 5.05.
                xData(b) = (Math.Exp(rv1) + Math.Exp(rv2)) / 2
            Next
        End If

        Return xData
    End Function

    ' 700 ms delay before updating after filter has been changed
    Private WithEvents _FillHistTimer As Timer


    ''' <summary>
    ''' When False, the refill runs at once. FillFiltersPane clears it around its own refill and
    ''' then sets it, so later filter edits in edit-range mode are debounced.
    ''' </summary>
    Private _bUseDelay As Boolean = False
    Private Sub DelayedFillDataFromRegions()
        If Not _bUseDelay Then
            FillDataFromRegions()
            Exit Sub
        End If

        If _FillHistTimer Is Nothing Then
            _FillHistTimer = New Timer()
            _FillHistTimer.Interval = 700
        End If

        ' Restarting on each call means only the last change in a 700 ms burst triggers a refill.
        _FillHistTimer.Stop()
        _FillHistTimer.Start()
    End Sub

    Private Sub _FillHistTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _FillHistTimer.Tick

        ' The timer is stopped first, so each burst causes exactly one refill.
        _FillHistTimer.Stop()
        FillDataFromRegions()

    End Sub

#Region "Filling Histogram data"
    ''' <summary>
    ''' Sets m_CurMeasName and, in edit-range mode, hands off to the preview path. Otherwise it
    ''' builds one series per class in the class span plus a selection series, then counts each
    ''' object into row N if it is selected, or else into its class row.
    ''' </summary>
    Private Sub FillHistDataHandler(ByVal MeasName As MeasEntry) Handles MyBase.FillHistDataEvent
        m_CurMeasName = MeasName

        If EditRangeMode Then
            DelayedFillDataFromRegions()
            Exit Sub
        End If

        InitHistogram()

        ' classes
        Dim MD As MeasDescriptor = Nothing

        Dim nBins As Integer = Options.HistOptions.HistogramBins
        Dim Rows As Integer = m_MMData.Rows
        Dim i As Integer

        ' Determine max and min of histo
        Dim hmax As Double
        Dim hmin As Double
        If Options.HistOptions.HistogramRangeAuto Then
            ' With auto range on, rows 2 and 3 of the StatsValues table for this column set the
            ' low and high ends of the histogram.
            hmin = CDbl(m_dtStats.Rows(2).Item(MeasName.CombinedName))
            hmax = CDbl(m_dtStats.Rows(3).Item(MeasName.CombinedName))
        Else
            ' Min and Max let a reversed manual range work; for example, start 10 and end 2 give 2
            ' to 10.
            hmin = Math.Min(Options.HistOptions.HistogramRangeStart, Options.HistOptions.HistogramRangeEnd)
            hmax = Math.Max(Options.HistOptions.HistogramRangeStart, Options.HistOptions.HistogramRangeEnd)
        End If

        'range of measurements
        If (hmin = hmax) Then
            m_HistRangeMax = hmax + 1
            m_HistRangeMin = hmin - 1
        Else
            m_HistRangeMin = hmin
            m_HistRangeMax = hmax
        End If

        m_HistRange = m_HistRangeMax - m_HistRangeMin + 0.000001

        ' Classes
        Dim N As Integer = 1

        ' The span starts at 0 to 0, so it always includes 0. If the shown classes are 3 to 5
        ' (indexes 2 to 4), the span is 0 to 4 and N is 5. Without coloring, N is 1.
        Dim FirstSClass As LONGRANGE
        FirstSClass.start = 0
        FirstSClass.[end] = 0
        Dim bColorize As Boolean = Options.HistOptions.HistogramColoring

        ' Determine range of SClasses to be used to colorize segmented objects
        If bColorize Then
            For i = 0 To Rows - 1
                Dim p As McMMSubFeature = m_MMData(i)

                If p.Show Then

                    ' Subtracting 1 maps class 1 to index 0, matching GetSeriesColor's Index + 1.
                    Dim clc As Long = p.SfClass - 1
                    FirstSClass.start = CInt(Math.Min(FirstSClass.start, clc))
                    FirstSClass.[end] = CInt(Math.Max(FirstSClass.[end], clc))

                End If

            Next
        End If

        N = FirstSClass.[end] - FirstSClass.start + 1

        ' delete all series
        ResetChartSeries()
        ' Adding series for sclasses
        For i = FirstSClass.start To FirstSClass.[end]
            AddChartSeries(i)
        Next

        ' The selection series comes last and uses counts row N, one past the last class row.
        AddChartSeries(-1) ' Adding sel series


        Dim bin As Integer
        Dim ClassIndex As Long

        Dim xData() As Double = CreateXCoords(nBins)

        ' collect values
        Dim vals(N, nBins - 1) As Integer    ' sers, bins

        ' Using Blob feature
        If m_MMData.IsSingleBlob(MeasName.MeasDBName, True) AndAlso Rows > 0 Then
            Dim SubFt As McMMSubFeature = m_MMData(0)
            Dim value As Object = SubFt.GetValueObject(MeasName)

            If IsArray(value) Then
                Dim pp As McMMData.CollectionSf = m_MMData.SubFeatures
                Dim i2 As Integer
                Dim meas As Object

                ' Here the array element is chosen by each sub-feature's FeatureIndex, not by its
                ' position in the loop.
                For Each SubFt In pp
                    meas = value(SubFt.FeatureIndex)
                    If OMGlobal.McIsMissingValue(meas) Then Continue For
                    i2 = GetBin(CDbl(meas))
                    If i2 >= 0 AndAlso i2 < nBins Then

                        If SubFt.Selected Then
                            vals(N, i2) += 1
                        Else

                            ' With coloring, the class row is SfClass - start - 1; for example,
                            ' with start 0, class 3 goes to row 2. Without coloring, every
                            ' unselected object goes to row 0.
                            ClassIndex = CLng(IIf(bColorize, SubFt.SfClass - FirstSClass.start - 1, 0))
                            vals(ClassIndex, i2) += 1
                        End If
                    End If
                Next
            Else
                Dim meas As Object = value
                If Not OMGlobal.McIsMissingValue(meas) Then
                    Dim bin2 As Integer = GetBin(CDbl(meas))
                    If bin2 >= 0 AndAlso bin2 < nBins Then
                        If SubFt.Selected Then
                            vals(N, bin2) += 1
                        Else
                            ClassIndex = CLng(IIf(bColorize, SubFt.SfClass - FirstSClass.start - 1, 0))
                            vals(ClassIndex, bin2) += 1
                        End If
                    End If
                End If
            End If


        Else
            For i = 0 To Rows - 1
                Dim SubFt As McMMSubFeature = m_MMData(i)
                If SubFt.Show Then
                    Dim meas As Object = SubFt(MeasName)
                    If Not OMGlobal.McIsMissingValue(meas) Then
                        bin = GetBin(CDbl(meas))
                        If bin >= 0 AndAlso bin < nBins Then
                            If SubFt.Selected Then
                                vals(N, bin) += 1
                            Else
                                ClassIndex = CLng(IIf(bColorize, SubFt.SfClass - FirstSClass.start - 1, 0))
                                vals(ClassIndex, bin) += 1
                            End If
                        End If
                    End If
                End If
            Next
        End If

        FillDataToChart(xData, vals)

    End Sub
#End Region

#Region "GetObjectsInRange from current sclass"
    ''' <summary>
    ''' Returns every sub-feature whose value for MeasName lies between rMin and rMax inclusive.
    ''' Support is checked only when FeatureType differs from the last supported type, so adjacent
    ''' objects of one type share one lookup. Objects of an unsupported type are skipped, and each
    ''' one is checked again.
    ''' </summary>
    Private Function GetObjectsInRange(ByVal MeasName As MeasEntry, ByVal rMin As Double, ByVal rMax As Double, Optional ByVal maxLimit As Long = -1) As McMMData.CollectionSf
        If m_MMData Is Nothing Then Return New McMMData.CollectionSf()

        Dim sfType As McMMSubFeature.mcmmsfTypes = McMMSubFeature.mcmmsfTypes.mcmmsfNone
        Dim MD As MeasDescriptor
        Dim coll As New McMMData.CollectionSf()
        MD = Nothing
        For Each SubFt As McMMSubFeature In m_MMData.SubFeatures

            If sfType <> SubFt.FeatureType Then
                If Options.IsMeasurementSupported(SubFt.FeatureType, MeasName.MeasDBName, MD) = McMMSubFeature.mcmmsfTypes.mcmmsfNone Then
                    Continue For
                End If
                sfType = SubFt.FeatureType
            End If

            Dim val As Object
            val = SubFt(MeasName, MD)
            ' val is an Object, so the comparison is late-bound on whatever value type the
            ' sub-feature returns.
            If val >= rMin And val <= rMax Then
                coll.Add(SubFt)
            End If

        Next
        Return coll
    End Function
#End Region

    Private Sub SelectObjectsInRangeHandler(ByVal MeasName As MeasEntry, ByVal rMin As Double, ByVal rMax As Double) Handles MyBase.SelectObjectsInRangeEvent
        If m_MMData Is Nothing Then Exit Sub

        Dim coll As McMMData.CollectionSf = GetObjectsInRange(MeasName, rMin, rMax)

        ' Holding Ctrl adds the range to the current selection; otherwise the selection is reset
        ' to just the range.
        Dim addCtrl As Boolean = (Control.ModifierKeys = Keys.Control)
        If Not EditRangeMode Then                    ' Cannot toggle selection while editing range
            m_MMData.UpdateSelection(coll, 1, CType(IIf(addCtrl, McMeasurements.enumMMSelTypes.mcmmsfAdd, McMeasurements.enumMMSelTypes.mcmmsfAddWithReset), McMeasurements.enumMMSelTypes))
        End If

    End Sub

    ''' <summary>
    ''' Pushes the stored options into the dialog and fires a PanelControls-only update. UpdateData
    ''' routes that update to FillFiltersPane, because the Data bit is not set.
    ''' </summary>
    Private Sub DataHistogramDlg_PanelInitialized(ByVal application As QuavoFen.IQL.Application.McApplication) Handles MyBase.AfterPanelInitialized

        If g_pApp Is Nothing Then g_pApp = application

        mLocalEvents = gLocalEvents

        Dim tool As Object = gManualMeasurements.ActiveTool

        UpdateHistProperties(True)
        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)

    End Sub
#Region "Udpate Hist Properties"

    ''' <summary>
    ''' Runs when the dialog's histogram properties change, and copies them back into the options.
    ''' </summary>
    Private Sub _HistPropertiesChanged() Handles MyBase.HistPropertiesChanged
        UpdateHistProperties(False)
    End Sub


    ''' <summary>
    ''' True copies the options into the dialog. False copies the dialog into the options, sets each
    ''' changed property on a command built beforehand from the options, and records that command.
    ''' </summary>
    Public Sub UpdateHistProperties(ByVal bSetToDialog As Boolean)
        Dim histOpt As HistogramOptions = Options.HistOptions

        If bSetToDialog Then
            HistogramLogX = histOpt.HistogramLogX
            HistogramLogY = histOpt.HistogramLogY
            HistogramBins = histOpt.HistogramBins
            HistogramColoring = histOpt.HistogramColoring
            ' The dialog holds only a Boolean for the filter-range percent: any nonzero stored
            ' percent shows as checked.
            FilterRangePercent = histOpt.FilterRangePercent <> 0
            ShowFiltersPane = histOpt.ShowFiltersPane

        Else
            Dim cmd As HistogramOptionsCommand = HistogramOptionsCommand.FromObject(Options.HistOptions)
            histOpt.HistogramLogX = HistogramLogX
            If cmd.HistogramLogX <> histOpt.HistogramLogX Then
                cmd.HistogramLogX = histOpt.HistogramLogX
            End If

            histOpt.HistogramLogY = HistogramLogY
            If cmd.HistogramLogY <> histOpt.HistogramLogY Then
                cmd.HistogramLogY = histOpt.HistogramLogY
            End If

            histOpt.HistogramBins = HistogramBins
            If cmd.HistogramBins <> histOpt.HistogramBins Then
                cmd.HistogramBins = histOpt.HistogramBins
            End If

            histOpt.HistogramColoring = HistogramColoring
            If cmd.HistogramColoring <> histOpt.HistogramColoring Then
                cmd.HistogramColoring = histOpt.HistogramColoring
            End If

            ' A checked box keeps the stored percent, or takes the range input when none is stored; an unchecked box stores 0.
            If FilterRangePercent <> (histOpt.FilterRangePercent <> 0) Then
                histOpt.FilterRangePercent = CInt(IIf(FilterRangePercent, IntegerInputRange.Value, 0))
            End If
            If cmd.FilterRangePercent <> histOpt.FilterRangePercent Then
                cmd.FilterRangePercent = histOpt.FilterRangePercent
            End If


            histOpt.ShowFiltersPane = ShowFiltersPane
            If cmd.ShowFiltersPane <> histOpt.ShowFiltersPane Then
                cmd.ShowFiltersPane = histOpt.ShowFiltersPane
            End If

            cmd.Record()

        End If
        histOpt = Nothing
    End Sub
#End Region

    ''' <summary>
    ''' When the filters pane is hidden, this returns Nothing, so IsInFilterRange and
    ''' FillDataFromRegions treat every value as in range.
    ''' </summary>
    Public Overrides Function CurrentFilterEntry() As MeasFilterEntry
        If Options.HistOptions.ShowFiltersPane = False Then Return Nothing
        Return Options.Segmentation.GetFilterByName(m_CurMeasName)
    End Function


    ''' <summary>
    ''' Objects selected by the last live range drag. A new drag deselects those that fall outside
    ''' its range.
    ''' </summary>
    Private liveSelColl As McMMData.CollectionSf = Nothing

    ''' <summary>
    ''' Builds "start..end (count)" text for the range being dragged, swapping ends given in
    ''' reverse; for example, 5 and 2 give "2..5 (n)". With fewer than 1000 rows and Ctrl not held,
    ''' it also makes the selection follow the range.
    ''' </summary>
    Public Overrides Function GetSelectionText(ByVal selStart As Double, ByVal selEnd As Double) As String
        ' The pair -1, -1 forgets the previous live selection, so the next drag does not deselect
        ' objects from the last one.
        If selStart = -1.0 AndAlso selEnd = -1.0 Then
            liveSelColl = Nothing
        End If
        If m_CurMeasName Is Nothing Then Return ""

        If selStart > selEnd Then
            Dim t As Double = selStart
            selStart = selEnd
            selEnd = t
        End If

        Dim sel As String = Options.FormatNumbers(selStart, m_CurMeasName.CombinedName)
        sel &= ".." & Options.FormatNumbers(selEnd, m_CurMeasName.CombinedName)
        If Not m_MMData Is Nothing AndAlso m_MMData.Rows < 1000 Then
            Dim nroOfObjs As Integer = 0, coll As McMMData.CollectionSf
            coll = Nothing
            ' A zero-width range counts no objects and leaves coll Nothing, so the selection is
            ' not touched.
            If selStart <> selEnd Then
                coll = GetObjectsInRange(m_CurMeasName, selStart, selEnd)
                nroOfObjs = coll.Count
            End If
            sel &= " (" & nroOfObjs & ")"
            Dim addCtrl As Boolean = (Control.ModifierKeys = Keys.Control)

            If Not addCtrl AndAlso Not coll Is Nothing Then

                Dim oldIgnore = modGlogbals2.m_IgnoreSelectionChange
                ' m_IgnoreSelectionChange is set during the per-object changes and then restored
                ' to its earlier value, not forced to False, so an outer caller's setting
                ' survives.
                modGlogbals2.m_IgnoreSelectionChange = True

                If (Not liveSelColl Is Nothing) Then
                    For Each p As McMMSubFeature In liveSelColl
                        If Not coll.Contains(p) AndAlso p.Selected Then
                            p.Selected = False
                        End If
                    Next
                End If

                For Each p As McMMSubFeature In coll
                    If Not p.Selected Then
                        p.Selected = True
                    End If
                Next

                liveSelColl = coll
                modGlogbals2.m_IgnoreSelectionChange = oldIgnore

            End If

        End If
        Return sel

    End Function

#Region "Filter"

#Region "Fill FiltersPane"

    Private Sub FillFiltersPaneHandler() Handles MyBase.FillFiltersPaneEvent
        ' m_IgnoreUpdate stays True while the controls are set, so their change handlers do not
        ' write back into the options. It is cleared at the end.
        m_IgnoreUpdate = True
        Dim FR As MeasFilterEntry = CurrentFilterEntry()
        CheckBoxXFilter.Enabled = Not m_CurMeasName Is Nothing
        ButtonXRemeasure.Enabled = CheckBoxXFilter.Enabled
        If CheckBoxXFilter.Enabled AndAlso Not FR Is Nothing Then
            CheckBoxXFilter.Checked = True

            DoubleInputMin.Enabled = True
            DoubleInputMax.Enabled = True
            DoubleInputMin.DigitsAfterDecimal = CInt(Options.NDecimals)
            DoubleInputMax.DigitsAfterDecimal = CInt(Options.NDecimals)

            ' The Min spinner is capped at the lower of the default end and the filter end, and
            ' the Max spinner starts at the higher of the default start and the filter start, so
            ' the two bounds cannot pass each other.
            DoubleInputMin.Minimum = FR.DefaultRange.start
            ' make sure numeric up/down control still displays min value even if min > max i.e min = max = 0
            DoubleInputMin.Maximum = Math.Min(FR.DefaultRange.[end], FR.FilterRange.[end])

            ' The slider uses a log scale only when both of its bounds are positive.
            DoubleInputMin.SliderLog = DoubleInputMin.Minimum > 0 AndAlso DoubleInputMin.Maximum > 0
            DoubleInputMax.Minimum = Math.Max(FR.DefaultRange.start, FR.FilterRange.start)
            ' make sure numeric up/down control still displays min value even if min > max i.e min = max = 0
            DoubleInputMax.Maximum = FR.DefaultRange.[end]
            DoubleInputMax.SliderLog = DoubleInputMax.Minimum > 0 AndAlso DoubleInputMax.Maximum > 0

            DoubleInputMin.Value = FR.FilterRange.start
            DoubleInputMax.Value = FR.FilterRange.[end]

            ButtonSet.Enabled = True
            ButtonSet.Enabled = True
            ButtonXReset.Enabled = True
            DrawFilterRange(True, FR.FilterRange.start, FR.FilterRange.[end])


        Else
            DoubleInputMin.Text = Nothing
            DoubleInputMax.Text = Nothing
            CheckBoxXFilter.Checked = False

            DoubleInputMin.Enabled = False
            DoubleInputMax.Enabled = False
            ButtonSet.Enabled = False
            ButtonXReset.Enabled = False
            DrawFilterRange(False, 0.0, 0.0)

        End If

        ' Set while m_IgnoreUpdate is True, so IntegerInputRange_ValueChanged does not store the
        ' value back.
        IntegerInputRange.Value = Options.HistOptions.FilterRangePercent

        If IsAutoCountEnabled() Then
            ButtonMore.Checked = Options.HistOptions.ShowFiltersPane
            SuspendLayout()
            PanelEx1.Visible = Options.HistOptions.ShowFiltersPane   ' Collapse panel / right pane
            Dim surPlusH As Integer = RibbonBarButtons.Height + chtHisto.Height + ButtonMore.Height + McResizeBarFormBottom.Height
            ' The form height is the sum of the fixed parts, plus PanelEx1's height when the
            ' filters pane is shown.
            Height = CInt(IIf(Options.HistOptions.ShowFiltersPane, surPlusH + PanelEx1.Height, surPlusH))
            ResumeLayout()

        End If

        ' In edit-range mode this refill is done at once, and the delay is then switched on for
        ' later filter changes.
        If EditRangeMode Then
            _bUseDelay = False
            FillHistData()
            _bUseDelay = True
        End If
        m_IgnoreUpdate = False
    End Sub
#End Region

#Region "Set Filters"
    ''' <summary>
    ''' Takes the lowest and highest values of the shown, selected objects, widened by
    ''' FilterRangePercent. It applies them as a new range or as an exclusion bound, then refills
    ''' the pane and records the filter ranges. With nothing selected, it shows a message instead.
    ''' </summary>
    Private Sub ButtonSet_Click(ByVal fr As MeasFilterEntry, ByVal eTypeSel As eFilterSelectionType) Handles MyBase.SetFilterRange
        If fr Is Nothing Then Exit Sub

        ' find min,max of selected
        ' check we have measument
        If m_MMData Is Nothing Then
            Exit Sub
        End If
        Dim rows As Integer = m_MMData.Rows
        ' Starting at MaxValue and MinValue lets the first value set both ends. If minv is still
        ' MaxValue afterwards, no selected object had a value.
        Dim i As Integer, minv As Double = Double.MaxValue, maxv As Double = Double.MinValue
        Dim MD As MeasDescriptor
        MD = Nothing
        For i = 0 To rows - 1
            Dim p As McMMSubFeature = m_MMData(i)
            If p.Show AndAlso p.Selected Then
                Dim val As Object
                val = p(m_CurMeasName)
                If Not OMGlobal.McIsMissingValue(val) Then
                    If val > maxv Then maxv = CDbl(val)
                    If val < minv Then minv = CDbl(val)
                End If
            End If
        Next


        If minv <> Double.MaxValue Then
            Dim val As Double, pc As Double
            ' Dividing by pc lowers min and multiplying by pc raises max. For example, a percent
            ' of 10 with values 20 to 50 gives pc 1.1 and a range of about 18.18 to 55.
            pc = (100 + Options.HistOptions.FilterRangePercent) / 100
            minv = minv / pc
            maxv = maxv * pc
            val = 0.0000000001
            Select Case eTypeSel
                Case eFilterSelectionType.SetRange
                    fr.FilterRange.start = minv
                    fr.FilterRange.[end] = maxv

                Case eFilterSelectionType.ExcludeMax
                    ' The end is moved just below the reference minimum only if the range start
                    ' stays below it, so the range never turns empty or reversed.
                    If fr.FilterRange.start < (minv - val) Then
                        fr.FilterRange.[end] = minv - val
                    End If

                Case eFilterSelectionType.ExcludeMin
                    If fr.FilterRange.[end] > (maxv + val) Then
                        fr.FilterRange.start = maxv + val
                    End If

            End Select

            FillFiltersPane()
            Dim cmd As SegmentationOptionsCommand = OptionsCommandFromObject(Options).Segmentation()
            cmd.RecordProperty(SegmentationOptionsCommand.Properties.FilterRanges)

            ' Applying filters is switched on when it is off, and a panel update is fired so that
            ' other views notice the change.
            If Not Options.Segmentation.ApplyFilters Then
                Options.Segmentation.ApplyFilters = True
                gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)
            End If

        Else
            DevComponents.DotNetBar.MessageBoxEx.Show(My.Resources.NoObjectsAreSelectedPleaseSelectSomeObjectsThatYouWantToUseAsReferenceAndClickTheButtonAgain, My.Resources.SelectReference, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

#End Region

#End Region

    Public Sub New()
        ' m_IgnoreUpdate is True while the designer code sets control values, so their change
        ' handlers do nothing. ShowFilters runs only at run time.
        m_IgnoreUpdate = True
        InitializeComponent()
        m_IgnoreUpdate = False
        If Not Me.DesignMode Then
            ShowFilters(IsAutoCountEnabled())
        End If
    End Sub

    Private Sub IntegerInputRange_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles IntegerInputRange.ValueChanged
        ' Skipped while FillFiltersPane is setting the control, so that only user edits reach the
        ' options.
        If m_IgnoreUpdate Then Exit Sub
        Options.HistOptions.FilterRangePercent = CInt(IntegerInputRange.Value)
    End Sub

    Private Sub PanelEx1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelEx1.Resize
        If PanelEx1.Width < 235 Then Exit Sub
    End Sub

    Private Sub DataHistogramDlg_PanelTerminated(ByVal mcApplication As QuavoFen.IQL.Application.McApplication) Handles MyBase.PanelTerminated
        mLocalEvents = Nothing
    End Sub

    ''' <summary>
    ''' Stores and records whether the pane is shown. FillFiltersPane then shows or hides the panel
    ''' and resizes the form.
    ''' </summary>
    Private Sub ButtonToggleFilters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonMore.CheckedChanged
        If m_IgnoreUpdate Then Exit Sub
        Options.HistOptions.ShowFiltersPane = ButtonMore.Checked
        HistogramOptionsCommand.FromObject(Options.HistOptions).RecordProperty(HistogramOptionsCommand.Properties.ShowFiltersPane)
        FillFiltersPane()
    End Sub

    Private Sub CheckBoxXFilter_CheckedChanged(ByVal bActivate As Boolean) Handles MyBase.ActivateFilter
        If m_IgnoreUpdate Then Exit Sub
        If m_CurMeasName Is Nothing Then Exit Sub

        Dim MD As MeasDescriptor = Options.AllMeasurements(m_CurMeasName.MeasDBName)
        ' For a measurement that cannot be filtered, the checkbox is unchecked under
        ' m_IgnoreUpdate, so this handler does not re-enter.
        If Not MD.CanFilter Then
            m_IgnoreUpdate = True
            CheckBoxXFilter.Checked = False
            m_IgnoreUpdate = False
            Exit Sub
        End If

        If bActivate Then
            Options.Segmentation.AddMeasurementToFilters(m_CurMeasName)
        Else
            Options.Segmentation.RemoveMeasurementFromFilters(m_CurMeasName)
        End If
        FillFiltersPane()
    End Sub

    ''' <summary>
    ''' Switches on filter application, fires a full panel update and then runs
    ''' ApplyFilterRangesCommand.
    ''' </summary>
    Private Sub ButtonXRemeasure_Click() Handles MyBase.Remeasure
        If Not Options.Segmentation.ApplyFilters Then
            Options.Segmentation.ApplyFilters = True
        End If
        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)

        Dim cmd As New ApplyFilterRangesCommand
        cmd.Execute()
        cmd = Nothing
    End Sub

    Private Sub ButtonXReset_Click() Handles MyBase.ResetFilter
        ' The reset range is shown in the pane before the FilterRanges property is recorded.
        Options.Segmentation.ResetFilterRange(m_CurMeasName)
        FillFiltersPane()
        OptionsCommandFromObject(Options).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.FilterRanges)
    End Sub

    ''' <summary>
    ''' Picks the combo box item whose CombinedName matches Meas and stores Meas in the options. If
    ''' no item matches, neither the selection nor the options change.
    ''' </summary>
    Public Sub SetMeasurement(ByVal Meas As MeasEntry)
        For Each item As DevComponents.Editors.ComboItem In ComboBoxMeasNames.Items
            Dim entry As MeasEntry = CType(item.Tag, MeasEntry)
            If entry IsNot Nothing AndAlso entry.CombinedName = Meas.CombinedName Then
                Options.HistOptions.Measurement = Meas
                ComboBoxMeasNames.SelectedItem = item
            End If
        Next
    End Sub

    Private Sub DataHistogramDlg_SelectedMeasurementChanged() Handles MyBase.SelectedMeasurementChanged
        ' Clearing the cached preview values makes FillDataFromRegions rebuild them for the newly
        ' selected measurement.
        If PreviewFilterObject IsNot Nothing Then
            PreviewFilterObject.Values = Nothing
        End If

        Dim item As DevComponents.Editors.ComboItem = CType(ComboBoxMeasNames.SelectedItem, DevComponents.Editors.ComboItem)
        If item Is Nothing Then
            ' With no item selected, an empty MeasEntry is stored, so the options never hold
            ' Nothing for the measurement.
            Options.HistOptions.Measurement = New MeasEntry()
        Else
            Options.HistOptions.Measurement = CType(item.Tag, MeasEntry)
        End If
        HistogramOptionsCommand.FromObject(Options.HistOptions).RecordProperty(HistogramOptionsCommand.Properties.Measurement)
    End Sub

End Class
