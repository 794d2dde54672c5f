' Shows a histogram of one measurement column on a Nevron cartesian chart, with controls for bin
' count, log axes, a statistics field and a pair of min/max filter limits. The panel does not
' count objects itself. Selecting a measurement or changing bins or axes raises events, and
' FillDataToChart then draws externally supplied counts into bar series made by AddChartSeries,
' using the public range fields that GetBin also reads. Filter limits live in the MeasFilterEntry
' returned by the overridable CurrentFilterEntry. The Min/Max inputs and limit dragging both reach
' it through UpdateFilterRange, which redraws the limit lines via DrawFilterRange. m_IgnoreUpdate
' is raised around programmatic control changes so the ValueChanged handlers do not re-enter the
' refill path.
Imports QuavoFen.Controls.Common.Vb
Imports System.ComponentModel
Imports System.Windows.forms.Application
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports QuavoFen.IQL.Application
Imports Nevron
Imports Nevron.Chart
Imports Nevron.Chart.WinForm
Imports Nevron.GraphicsCore
Imports System.Drawing.Drawing2D
''' <summary>
''' Subclasses supply series colours, series names, selection text and the current filter entry
''' through the overridable functions. The base versions return red, the index as text, an empty
''' string and Nothing.
''' </summary>
Public Class McDataHistogramTemplate
    Inherits Controls.Common.Vb.McUserControlPanel

    ''' <summary>
    ''' Created anew by every InitChart call, which also clears the chart control's panels, so
    ''' series, stripes and callouts added to an earlier instance are gone after a colour scheme
    ''' change.
    ''' </summary>
    Private m_nChart As NCartesianChart
    Public m_ds As System.Data.DataSet
    ''' <summary>
    ''' Read by the measurement combo: column 0 is never offered, and for columns 1 onward the part
    ''' of the column name before the first "!" is parsed into a MeasEntry.
    ''' </summary>
    Public m_dt As System.Data.DataTable
    Public m_dtStats As System.Data.DataTable
    ''' <summary>
    ''' While True, the control event handlers return at once, so values set from code do not raise
    ''' HistPropertiesChanged or refill the histogram.
    ''' </summary>
    Public m_IgnoreUpdate As Boolean

    ''' <summary>
    ''' The code that computes the counts sets these; GetBin, GetBinMinMax and the X axis view read
    ''' them. m_HistRange is used as the width of the binned span. The Log pair is a start and width
    ''' in natural-log units, because bin edges are mapped back with Math.Exp.
    ''' </summary>
    Public m_HistRangeMin As Double
    Public m_HistRangeMax As Double
    Public m_HistRange As Double
    Public m_HistRangeMinLog As Double
    Public m_HistRangeLog As Double
    ''' <summary>
    ''' Built in New; its ItemContainerAll becomes the Classify button's drop-down content, and it
    ''' receives Options whenever they are assigned outside design mode.
    ''' </summary>
    Private m_DataHistogramRanges As DataHistogramRanges
    Friend WithEvents mySuperTooltip1 As SuperTooltip
    ''' <summary>
    ''' Backing field for EditRangeMode. When True, mouse clicks only drag limits, and the data is
    ''' refilled after each limit change.
    ''' </summary>
    Private _editRangeMode As Boolean

    ''' <summary>
    ''' Passed with SetFilterRange to tell the handler which of the three buttons was pressed; the
    ''' panel itself applies none of them.
    ''' </summary>
    Enum eFilterSelectionType
        SetRange
        ExcludeMax
        ExcludeMin
    End Enum


#Region "MouseHandling"
    ''' <summary>
    ''' m_SelStart is the X axis value where the left button went down, and m_SelEnd follows the
    ''' mouse, so the two may be in either order until SelectObjectsInRange sorts them.
    ''' </summary>
    Private m_Selecting As Boolean
    Private m_SelStart As Double
    Private m_SelEnd As Double
    ''' <summary>
    ''' Set by FillHistData from the combo selection and Nothing when nothing is selected; the
    ''' filter checkbox handler does nothing while it is Nothing.
    ''' </summary>
    Public m_CurMeasName As MeasEntry

    Private WithEvents m_mcColorScheme As McColorScheme

    ''' <summary>
    ''' The values are distinct bits so MouseMove can test them with And. The Filter variants mean
    ''' the limit was grabbed with the mouse above the plot area rather than inside it.
    ''' </summary>
    Private Enum mcMovingLevel
        mcmlNone = 0
        mcmlMin = 2
        mcmlMax = 4
        mcmlFilterMin = 8
        mcmlFilterMax = 16
        mcmlFilterMask = 8 + 16
    End Enum
    ''' <summary>
    ''' Non-zero only while the left button drags a limit; MouseUp resets it to none.
    ''' </summary>
    Private m_MovingLevel As mcMovingLevel = mcMovingLevel.mcmlNone
    Private _oldMousePos As Point

#End Region

    Private _Options As IMcMOptions
    ''' <summary>
    ''' Goes through Options, so its first use also performs the lazy load from the global options.
    ''' </summary>
    Private ReadOnly Property m_OptionsLoc As IMcMOptions
        Get
            Return Options
        End Get
    End Property
    Public Overloads Property Options() As IMcMOptions
        Get
            ' Loaded lazily from the global gManualMeasurements on first read. In the designer it
            ' stays Nothing, so that design-time code does not touch the global.
            If _Options Is Nothing Then
                If Me.DesignMode Then
                    Return Nothing
                End If
                _Options = gManualMeasurements.Options
            End If
            Return _Options
        End Get
        Set(value As IMcMOptions)
            _Options = value
            ' m_DataHistogramRanges exists from New onward, so this forwarding works for any
            ' assignment made after construction.
            If Not Me.DesignMode AndAlso _Options IsNot Nothing Then
                m_DataHistogramRanges.Options = _Options
            End If
        End Set
    End Property

    Public Property EditRangeMode As Boolean
        Get
            Return _editRangeMode
        End Get
        Set(value As Boolean)
            _editRangeMode = value
            ' Only switching the mode on changes visibility; assigning False leaves the four
            ' controls as they are.
            If value Then
                McResizeBarFormBottom.Visible = False
                ButtonItemClassify.Visible = False
                ButtonSet.Visible = False
                ButtonMore.Visible = False
            End If
        End Set
    End Property


#Region "Printing"
    ''' <summary>
    ''' Renders the chart at the requested pixel size into a new 32-bit ARGB bitmap, which the
    ''' caller then owns and should dispose.
    ''' </summary>
    Public Function GetBitmap(size As System.Drawing.Size) As Bitmap
        ' Export the chart to a bitmap
        Dim bitmap As Bitmap = New Bitmap(size.Width, size.Height, Drawing.Imaging.PixelFormat.Format32bppArgb)

        chtHisto.ImageExporter.RenderToBitmap(bitmap, False)
        Return bitmap
    End Function
#End Region

#Region "User Interface"

    ''' <summary>
    ''' Shows or hides both the toggle button and the filter panel together.
    ''' </summary>
    Public Sub ShowFilters(bShow As Boolean)
        ButtonMore.Visible = bShow
        PanelEx1.Visible = bShow
    End Sub
#End Region
    ' Application Events
    Private WithEvents m_timer As Timer

    Private Sub DataHistogramDlg_ApplicationChanged(ByVal mcApplication As McApplication) Handles MyBase.ApplicationChanged
        If mcApplication IsNot Nothing Then
            MySuperTooltip.AddSuperTooltipToTree(Me, True, My.Resources._sModule) 'urgently renew stile management, anyway here the addin name should be passed
            MySuperTooltip.AddSuperTooltip(ComboBoxMeasNames, My.Resources.Measurements, Nothing, My.Resources.HistogramMeasurements, "")
            MySuperTooltip.AddSuperTooltip(chtHisto, My.Resources.Histogram, Nothing, My.Resources.Data, "")
            MySuperTooltip.AddSuperTooltip(CheckBoxXFilter, My.Resources.Active, Nothing, My.Resources.EnablesDisablesTheMeasurementToBeUsedAsFil, "")
            mySuperTooltip1 = MySuperTooltip.SuperTooltip 'this is used in this form to have more control of tooltip.
            ' Must be assigned before UpdateColorScheme, because InitChart reads the wall and
            ' border colours straight from this scheme.
            m_mcColorScheme = mcApplication.ColorScheme
            UpdateColorScheme()
            'blocks the resizing after that the combobox has been resized for an obscure reason
            m_timer = New Timer()
            ' One-shot: the Tick handler stops the timer and drops it, so this 500 ms delay runs
            ' once per application attach.
            m_timer.Interval = 500
            m_timer.Start()
        Else
            ' On detach the scheme is dropped and any pending timer is stopped before it can tick.
            m_mcColorScheme = Nothing
            If m_timer IsNot Nothing Then
                m_timer.Stop()
                m_timer = Nothing
            End If
        End If

    End Sub

    Private Sub DataHistogramDlg_PanelExpanded() Handles MyBase.PanelExpanded
        ' Expanding the panel re-selects the statistics field and raises FillHistEvent, so a
        ' handler can refill the histogram.
        FillHist()
    End Sub

    ''' <summary>
    ''' Returns True when the combo no longer matches the table. Column 0 is not a measurement, so a
    ''' table of 4 columns must show 3 items whose MeasEntry CombinedName equals columns 1 to 3 in
    ''' order. No selection also counts as changed.
    ''' </summary>
    Private Function IsMeasListChanged() As Boolean
        Dim iIndex As Integer

        If ComboBoxMeasNames.SelectedItem Is Nothing Then
            Return True
        End If
        If m_dt.Columns.Count - 1 <> ComboBoxMeasNames.Items.Count Then
            Return True
        End If

        For iIndex = 1 To m_dt.Columns.Count - 1
            Dim mEntry As MeasEntry = CType(ComboBoxMeasNames.Items(iIndex - 1).Tag, MeasEntry)
            If m_dt.Columns(iIndex).ColumnName <> mEntry.CombinedName Then
                Return True
            End If
        Next

        Return False
    End Function

    Private Sub FillMeasComboHandler()
        Dim col As ComboItem
        Dim mEntry As MeasEntry
        Dim cur As ComboItem = CType(ComboBoxMeasNames.SelectedItem, ComboItem)
        Dim curEntry As MeasEntry = Nothing
        Dim sChannel As String
        Dim iIndex As Integer
        Dim sColumnName As String
        Dim sCaption As String
        Dim f As ComboItem
        Dim stras As String()
        Dim maf As MeasDescriptor

        ' Held True while the items are rebuilt and reselected, so SelectedIndexChanged does not
        ' refill the histogram for each intermediate selection.
        m_IgnoreUpdate = True
        ComboBoxMeasNames.Items.Clear()
        f = Nothing

        For iIndex = 1 To m_dt.Columns.Count - 1
            sColumnName = m_dt.Columns(iIndex).ColumnName
            sCaption = m_dt.Columns(iIndex).Caption

            ' Only the text before the first "!" is passed to MeasEntry, so "MA_0!HS" and "MA_0"
            ' parse the same.
            stras = sColumnName.Split("!"c)
            mEntry = New MeasEntry(stras(0))
            maf = m_OptionsLoc.AllMeasurements.Item(mEntry.MeasDBName)
            '            MA_0! ' MA_0!HS
            If Not m_OptionsLoc.IsMeasurementNumerical(mEntry.MeasDBName) Then
                GoTo NextIndex
            End If
            ' In range-editing mode only measurements whose descriptor allows filtering are
            ' listed.
            If EditRangeMode Then
                If Not maf.CanFilter Then
                    GoTo NextIndex
                End If
            End If
            col = New ComboItem()
            ' Channel measurements show the column caption. Others show the descriptor's text for
            ' the MeasEntry's StatsField2D.
            If mEntry.UseChannel Then
                col.Text = sCaption
            Else
                col.Text = maf(mEntry.StatsField2D)
            End If
            col.Tag = mEntry
            col.Image = GetCartoon(maf, True)

            ' Remembers the new item whose CombinedName matches the previously selected entry, so
            ' the selection survives the rebuild.
            If cur IsNot Nothing Then
                curEntry = CType(cur.Tag, MeasEntry)
                If Not curEntry Is Nothing Then
                    If curEntry.CombinedName = mEntry.CombinedName Then
                        f = col
                    End If
                End If
            End If
            ComboBoxMeasNames.Items.Add(col)
NextIndex:
        Next iIndex
        ' If the previous measurement is gone, the first item is selected; an empty list leaves no
        ' selection.
        If f IsNot Nothing Then
            ComboBoxMeasNames.SelectedItem = f
        Else
            If ComboBoxMeasNames.Items.Count > 0 Then
                ComboBoxMeasNames.SelectedIndex = 0
            End If
        End If
        ' Both selections above happened under the flag, so no histogram refill is triggered here.
        m_IgnoreUpdate = False
    End Sub

    ''' <summary>
    ''' Rebuilds the combo only when IsMeasListChanged reports a difference, which keeps the current
    ''' selection and avoids flicker on repeated calls.
    ''' </summary>
    Public Sub FillMeasCombo()
        If Not IsMeasListChanged() Then
            Return
        End If
        FillMeasComboHandler()
    End Sub
    Private Sub SetColorToScaleConfigurator(nsc As NStandardScaleConfigurator)
        ' Without a colour scheme the configurator keeps the library's default colours.
        If m_mcColorScheme Is Nothing Then
            Return
        End If
        Dim col As Color = m_mcColorScheme.PreferredColors(McColorScheme.McPreferredColors.mcForeground)
        Dim fsColor As New NColorFillStyle(col)


        nsc.Title.TextStyle.FillStyle = fsColor
        nsc.LabelStyle.TextStyle.FillStyle = fsColor
        nsc.RulerStyle.BorderStyle.Color = col
        ' Inner major ticks are hidden; outer ticks and ruler take the foreground colour.
        nsc.InnerMajorTickStyle.Visible = False
        nsc.OuterMajorTickStyle.LineStyle.Color = col
    End Sub

    ''' <summary>
    ''' Builds a fresh chart for the current colour scheme and flags, puts it in the control, resets
    ''' the bins input and refills. It reads m_mcColorScheme without a check, so it needs the scheme
    ''' assigned first, as ApplicationChanged does.
    ''' </summary>
    Private Sub InitChart()
        m_nChart = New NCartesianChart
        m_nChart.Dock = DockStyle.Fill
        m_nChart.BoundsMode = BoundsMode.Stretch

        ' Set a margin to the chart
        m_nChart.DockMargins = New NMarginsL(5, 15, 12, 5)

        Dim nAxis As NAxis

        ' All axes are hidden first, then only left (counts) and bottom (values) are shown again.
        For Each nAxis In m_nChart.Axes
            nAxis.Visible = False
        Next
        SetLogAxesScale()
        m_nChart.Axis(StandardAxis.Left).Visible = True
        m_nChart.Axis(StandardAxis.Bottom).Visible = True
        m_nChart.Wall(ChartWallType.Back).FillStyle = New NColorFillStyle(m_mcColorScheme.PreferredColors(McColorScheme.McPreferredColors.mcBackground))
        ' Removes the previous chart together with its series, stripes and callouts.
        chtHisto.Panels.Clear()
        chtHisto.Panels.Add(m_nChart)
        chtHisto.BackgroundStyle.FillStyle = New NGradientFillStyle(GradientStyle.Horizontal, GradientVariant.Variant1,
           m_mcColorScheme.PreferredColors(McColorScheme.McPreferredColors.mcFirstColorForBorderGradient),
           m_mcColorScheme.PreferredColors(McColorScheme.McPreferredColors.mcSecondColorForBorderGradient))

        ' Keeps IntegerInputBins_ValueChanged from raising HistPropertiesChanged and refilling
        ' while the stored bin count is copied to the input.
        m_IgnoreUpdate = True
        IntegerInputBins.Value = HistogramBins
        m_IgnoreUpdate = False
        InitHistogram()
        FillHist()
    End Sub
    ''' <summary>
    ''' Applies the current log flags to the axes and removes every non-line series, so the min/max
    ''' line series survive.
    ''' </summary>
    Public Sub InitHistogram()

        m_nChart.Axis(StandardAxis.Depth).Visible = False

        SetLogAxesScale()
        DeleteSeries(False)
    End Sub

    Public Event FillHistEvent()
    ''' <summary>
    ''' Fills the statistics combo from cLocStatsShort on first use only, with each item tagged by
    ''' its array index. It then selects the options' StatsField index without triggering the change
    ''' handler and raises FillHistEvent.
    ''' </summary>
    Public Sub FillHist()
        Dim ci As ComboItem
        Dim iIndex As Integer
        If ComboBoxItemStats.Items.Count = 0 Then
            ComboBoxItemStats.Items.Clear()
            For iIndex = 0 To cLocStatsShort.GetUpperBound(0)
                ci = New ComboItem
                ci.Text = cLocStatsShort(iIndex)
                ci.Tag = iIndex
                ComboBoxItemStats.Items.Add(ci)
            Next iIndex
        End If
        m_IgnoreUpdate = True
        ComboBoxItemStats.SelectedIndex = CType(m_OptionsLoc.HistOptions.StatsField, Integer)
        m_IgnoreUpdate = False
        RaiseEvent FillHistEvent()
    End Sub


    ''' <summary>
    ''' Plain storage for the display settings. The axis scales read the log flags only in
    ''' SetLogAxesScale, so a changed flag shows after InitHistogram or InitChart runs.
    ''' </summary>
    Private m_HistogramLogX As Boolean
    Private m_HistogramLogY As Boolean
    Private m_HistogramBins As Integer
    Private m_HistogramColoring As Boolean
    Private m_FilterRangePercent As Boolean
    Private m_ShowFiltersPane As Boolean

    Property HistogramLogX As Boolean
        Get
            Return m_HistogramLogX
        End Get
        Set(Value As Boolean)
            m_HistogramLogX = Value
        End Set
    End Property

    Property HistogramLogY As Boolean
        Get
            Return m_HistogramLogY
        End Get
        Set(value As Boolean)
            m_HistogramLogY = value
        End Set
    End Property

    Property HistogramBins As Integer
        Get
            Return m_HistogramBins
        End Get

        Set(value As Integer)
            m_HistogramBins = value
        End Set
    End Property

    Property HistogramColoring As Boolean
        Get
            Return m_HistogramColoring
        End Get
        Set(value As Boolean)
            m_HistogramColoring = value
        End Set
    End Property

    Property FilterRangePercent As Boolean
        Get
            Return m_FilterRangePercent
        End Get
        Set(value As Boolean)
            m_FilterRangePercent = value
        End Set
    End Property
    Property ShowFiltersPane As Boolean
        Get
            Return m_ShowFiltersPane
        End Get
        Set(value As Boolean)
            m_ShowFiltersPane = value
        End Set
    End Property

    Public Event HistPropertiesChanged()

    ''' <summary>
    ''' Maps a value to a zero-based bin by linear position in the span, or by log position for log
    ''' X. Example: min 10, width 20, 10 bins: value 15 gives Int(5/20*10) = 2, value 30 gives 10
    ''' and value 9 gives -1, both outside 0 to 9. Zero or NaN width, or a NaN value, gives bin 0.
    ''' </summary>
    Function GetBin(ByVal value As Double) As Integer
        If m_HistRange = 0 OrElse Double.IsNaN(value) OrElse Double.IsNaN(m_HistRange) Then
            Return 0
        End If
        If Not HistogramLogX Then
            Return Int((value - m_HistRangeMin) / m_HistRange * HistogramBins)
        Else
            ' A log can only be taken of positive values, so zero and negatives fall into bin 0,
            ' as does a zero log width.
            If value <= 0 OrElse m_HistRangeLog = 0 Then
                Return 0
            Else
                Return Int((Math.Log(value) - m_HistRangeMinLog) / m_HistRangeLog * HistogramBins)
            End If
        End If
    End Function

    ''' <summary>
    ''' Inverse of GetBin: returns the lower and upper edge of a bin. Example: min 10, width 20, 10
    ''' bins, bin 2 gives 14 to 16; for log X, the edges are Exp of the evenly spaced log positions.
    ''' </summary>
    Private Sub GetBinMinMax(ByVal bin As Long, ByRef dMin As Double, ByRef dMax As Double)
        If Not HistogramLogX Then
            dMin = m_HistRangeMin + bin * m_HistRange / HistogramBins
            dMax = m_HistRangeMin + (bin + 1) * m_HistRange / HistogramBins
        Else
            dMin = Math.Exp(m_HistRangeMinLog + bin * m_HistRangeLog / HistogramBins)
            dMax = Math.Exp(m_HistRangeMinLog + (bin + 1) * m_HistRangeLog / HistogramBins)
        End If
    End Sub

    Public Event ClassifyMeasurementsEvent(MeasName As MeasEntry)
    ''' <summary>
    ''' Only raises ClassifyMeasurementsEvent with the selected entry; nothing happens when no
    ''' measurement is selected.
    ''' </summary>
    Public Sub ClassifyMeasurements()
        Dim cur As ComboItem = CType(ComboBoxMeasNames.SelectedItem, ComboItem)
        If cur Is Nothing Then
            Return
        End If
        Dim mEntry As MeasEntry = CType(cur.Tag, MeasEntry)

        RaiseEvent ClassifyMeasurementsEvent(mEntry)
    End Sub

    ''' <summary>
    ''' Index -1 is asked for the selection series colour; non-negative indices are only used when
    ''' HistogramColoring is on.
    ''' </summary>
    Public Overridable Function GetSeriesColor(Index As Integer) As Color
        Return Color.Red
    End Function

    Public Overridable Function GetSeriesName(Index As Integer) As String
        Return Index.ToString
    End Function

    ''' <summary>
    ''' Removes all bar series, keeping the min/max line series.
    ''' </summary>
    Public Sub ResetChartSeries()
        DeleteSeries(False)
    End Sub


    ''' <summary>
    ''' Fills the bar with a vertical gradient that starts at about 70% of each RGB channel of the
    ''' colour and ends at the full colour; alpha is not carried over.
    ''' </summary>
    Public Sub SetBarColor(bar As NBarSeries, col As Color)
        Dim colFrom As Color
        Dim factor As New Double
        factor = 0.7
        colFrom = Color.FromArgb(col.R * factor, col.G * factor, col.B * factor)
        bar.FillStyle = New NGradientFillStyle(GradientStyle.Vertical, GradientVariant.Variant2, colFrom, col)
    End Sub

    ''' <summary>
    ''' Creates an empty, hidden bar series and adds it to the chart; FillDataToChart later fills it
    ''' and makes it visible. A negative index makes the hatched selection series.
    ''' </summary>
    Public Function AddChartSeries(Index As Integer) As NBarSeries
        Dim series As New NBarSeries
        Dim col As Color

        If Index >= 0 Then
            series.Name = GetSeriesName(Index)
            If HistogramColoring Then
                col = GetSeriesColor(Index)
            Else
                col = Color.Red
            End If
            SetBarColor(series, col)
        Else ' this is the selection
            series.Name = "Selection"
            col = GetSeriesColor(-1)
            series.FillStyle = New NHatchFillStyle(HatchStyle.DiagonalCross, Color.White, col)
        End If
        series.BorderStyle.Width = New NLength(0, NGraphicsUnit.Pixel)
        ' Series 0 starts a new bar group and all other indices stack on it, so bars at the same X
        ' add up; FillDataToChart sizes the Y axis from these stacked sums.
        series.MultiBarMode = IIf(Index = 0, MultiBarMode.Series, MultiBarMode.Stacked)
        series.WidthPercent = 80
        series.ShadowStyle.Type = ShadowType.GaussianBlur
        series.ShadowStyle.Offset = New NPointL(3, 1)
        series.ShadowStyle.FadeLength = New NLength(5)

        series.Tag = Index
        series.Visible = False
        series.DataLabelStyle.Visible = False
        series.Values.Clear()
        series.XValues.Clear()

        m_nChart.Series.Add(series)
        Return series

    End Function
    ''' <summary>
    ''' Sets the bottom and left axes to logarithmic or linear scales from the two flags. Automatic
    ''' rounding to ticks is off on the linear scales and on the log X scale, so the axis ends sit
    ''' at the data range.
    ''' </summary>
    Private Sub SetLogAxesScale()
        Dim nAxis As NAxis = m_nChart.Axis(StandardAxis.Bottom)
        Dim nLinScaleConfigurator As NLinearScaleConfigurator
        Dim nLogScaleConfigurator As NLogarithmicScaleConfigurator
        If HistogramLogX Then
            nLogScaleConfigurator = New NLogarithmicScaleConfigurator()
            SetColorToScaleConfigurator(nLogScaleConfigurator)
            ' A custom step of 1 replaces the automatic major tick count on the log scale.
            nLogScaleConfigurator.CustomStep = 1
            nLogScaleConfigurator.MajorTickMode = MajorTickMode.CustomStep
            nLogScaleConfigurator.RoundToTickMin = False
            nLogScaleConfigurator.RoundToTickMax = False

            nAxis.ScaleConfigurator = nLogScaleConfigurator
        Else
            nLinScaleConfigurator = New NLinearScaleConfigurator()
            SetColorToScaleConfigurator(nLinScaleConfigurator)

            nLinScaleConfigurator.RoundToTickMin = False
            nLinScaleConfigurator.RoundToTickMax = False

            nAxis.ScaleConfigurator = nLinScaleConfigurator
        End If
        nAxis = m_nChart.Axis(StandardAxis.Left)
        If HistogramLogY Then
            nLogScaleConfigurator = New NLogarithmicScaleConfigurator()
            SetColorToScaleConfigurator(nLogScaleConfigurator)
            nLogScaleConfigurator.CustomStep = 1
            nLogScaleConfigurator.MajorTickMode = MajorTickMode.CustomStep

            nAxis.ScaleConfigurator = nLogScaleConfigurator
        Else
            nLinScaleConfigurator = New NLinearScaleConfigurator()
            SetColorToScaleConfigurator(nLinScaleConfigurator)

            nLinScaleConfigurator.RoundToTickMin = False
            nLinScaleConfigurator.RoundToTickMax = False

            nAxis.ScaleConfigurator = nLinScaleConfigurator
        End If
        ' By now nAxis is the left axis, so only horizontal grid lines are drawn on the back wall.
        nAxis.ScaleConfigurator.MajorGridStyle.SetShowAtWall(ChartWallType.Back, True)
    End Sub

    Public Event FillHistDataEvent(MeasName As MeasEntry)
    ''' <summary>
    ''' Records the selected measurement in m_CurMeasName and in the histogram options, then raises
    ''' FillHistDataEvent for the data to be counted. With no selection it clears the bars and
    ''' refreshes instead.
    ''' </summary>
    Public Sub FillHistData()
        m_CurMeasName = Nothing
        Dim cur As ComboItem = CType(ComboBoxMeasNames.SelectedItem, ComboItem)
        If cur Is Nothing Then
            InitHistogram()
            UpdateChart()
            Return
        End If
        Dim mEntry As MeasEntry = CType(cur.Tag, MeasEntry)
        m_CurMeasName = mEntry
        Options.HistOptions.Measurement = m_CurMeasName

        RaiseEvent FillHistDataEvent(mEntry)
    End Sub

    ''' <summary>
    ''' Vals is indexed (series, column) and XCoords gives one X per column. Bar series are taken in
    ''' chart order, so at least as many bar series as rows of Vals must already exist, normally
    ''' from AddChartSeries.
    ''' </summary>
    Public Sub FillDataToChart(XCoords As Double(), Vals As Integer(,))
        Dim iRow As Integer
        Dim iCol As Integer
        Dim nRows As Integer
        Dim nCols As Integer
        Dim VSum As Long()
        Dim nMaxSum As Double
        Dim seriesTemp As NBarSeries
        Dim iSeriesNum As Integer
        Dim v As Long
        Dim arSeries As ArrayList
        Dim nAxis As NAxis
        Dim dRange As Double

        nCols = XCoords.GetUpperBound(0) + 1
        ' This is the upper bound, not the count, which is why the loop below runs 0 To nRows
        ' inclusive.
        nRows = Vals.GetUpperBound(0)
        nMaxSum = 0
        ReDim VSum(nCols - 1)
        arSeries = GetBarSeries()

        For iSeriesNum = 0 To nRows
            seriesTemp = arSeries(iSeriesNum)
            For iCol = 0 To nCols - 1
                seriesTemp.XValues.Add(XCoords(iCol))
                v = Vals(iSeriesNum, iCol)
                seriesTemp.Values.Add(v)

                ' VSum holds the stacked height of each column. Example: series 0 has 3 and series
                ' 1 has 4 in a column, so VSum is 7, and the tallest such sum becomes the Y axis
                ' maximum.
                If iSeriesNum = 0 Then
                    VSum(iCol) = v
                Else
                    VSum(iCol) += v
                End If
                If nMaxSum < VSum(iCol) Then
                    nMaxSum = VSum(iCol)
                End If
            Next
            seriesTemp.UseXValues = True
            ' Each bar takes 90/nCols percent of the plot width, e.g. 3% for 30 columns, leaving
            ' gaps between bars.
            seriesTemp.BarWidth = New NLength(CSng(90 / nCols), NRelativeUnit.ParentPercentage) 'In % should be approximately 1 = 90/nCols, nCols = 90 for nTopNumBars=3 => 30 = 90/30
            seriesTemp.Visible = True
        Next
        ' Use a number axis view to specify the exact axis range.
        Dim nVAx As NStandardScaleConfigurator = m_nChart.Axis(StandardAxis.Bottom).ScaleConfigurator
        ' The X axis view is fixed to the histogram range, so bars and limit lines share the same
        ' span.
        m_nChart.Axis(StandardAxis.Bottom).View = New NRangeAxisView()
        Dim nValueAxisView As NRangeAxisView = m_nChart.Axis(StandardAxis.Bottom).View
        nValueAxisView.Range = New NRange1DD(m_HistRangeMin, m_HistRangeMax)
        ' Set Y axis depending on value in %
        ' Use a number axis view to specify the exact axis range.
        If HistogramLogY Then
            ' A log axis cannot start at 0, so 0.1 is the lower end; with all counts 0 the view is
            ' left unchanged.
            If nMaxSum > 0 Then
                Dim nVAy As NLogarithmicScaleConfigurator = m_nChart.Axis(StandardAxis.Left).ScaleConfigurator
                m_nChart.Axis(StandardAxis.Left).View = New NRangeAxisView()
                Dim nValueAxisViewY As NRangeAxisView = m_nChart.Axis(StandardAxis.Left).View
                nValueAxisViewY.Range = New NRange1DD(0.1, nMaxSum)
            End If
        Else
            Dim nVAy As NStandardScaleConfigurator = m_nChart.Axis(StandardAxis.Left).ScaleConfigurator
            m_nChart.Axis(StandardAxis.Left).View = New NRangeAxisView()
            Dim nValueAxisViewY As NRangeAxisView = m_nChart.Axis(StandardAxis.Left).View
            nValueAxisViewY.Range = New NRange1DD(0, nMaxSum)
        End If
        ' Example: a range of 1 to 100 has ratio 100, above 20, so ticks use the custom step; 2 to
        ' 30 has ratio 15 and uses an automatic tick count. A non-positive minimum keeps the
        ' settings from SetLogAxesScale.
        If HistogramLogX Then
            Dim nHAxis As NLogarithmicScaleConfigurator = m_nChart.Axis(StandardAxis.Bottom).ScaleConfigurator
            If m_HistRangeMin > 0 Then
                dRange = m_HistRangeMax / m_HistRangeMin
                If dRange > 20 Then
                    nHAxis.CustomStep = 1
                    nHAxis.MajorTickMode = MajorTickMode.CustomStep
                Else
                    nHAxis.MajorTickMode = MajorTickMode.AutoMaxCount
                End If
            End If
        End If
        ' The X range may have changed, so the limit lines are pulled back inside it before the
        ' refresh.
        ClampFilterRange()
        UpdateChart()
    End Sub
    Public Event SelectObjectsInRangeEvent(MeasName As MeasEntry, dMin As Double, dMax As Double)
    ''' <summary>
    ''' Sorts the selection ends and raises SelectObjectsInRangeEvent with the lower bound first.
    ''' </summary>
    Private Sub SelectObjectsInRange()
        Dim cur As ComboItem = CType(ComboBoxMeasNames.SelectedItem, ComboItem)
        If cur Is Nothing Then
            Return
        End If
        Dim mEntry As MeasEntry = CType(cur.Tag, MeasEntry)
        Dim dMin As Double
        Dim dMax As Double
        If m_SelStart < m_SelEnd Then
            dMin = m_SelStart
            dMax = m_SelEnd
            RaiseEvent SelectObjectsInRangeEvent(mEntry, m_SelStart, m_SelEnd)
        Else
            If m_SelStart > m_SelEnd Then
                RaiseEvent SelectObjectsInRangeEvent(mEntry, m_SelEnd, m_SelStart)
                dMin = m_SelEnd
                dMax = m_SelStart
            Else
                ' Test if it is the same bin or a single click
                Call GetBinMinMax(GetBin(m_SelStart), dMin, dMax)
                RaiseEvent SelectObjectsInRangeEvent(mEntry, dMin, dMax)
            End If
        End If
    End Sub
    Public Sub UpdateChart()
        chtHisto.Refresh()
    End Sub


    Public Event AfterPanelInitialized(mcApplication As McApplication)
    ''' <summary>
    ''' Subscribers run before the chart exists; InitChart follows, and then the height saved by
    ''' PanelTerminated is restored, defaulting to the current height.
    ''' </summary>
    Private Sub DataHistogramDlg_PanelInitialized(ByVal mcApplication As McApplication) Handles MyBase.PanelInitialized
        RaiseEvent AfterPanelInitialized(mcApplication)
        InitChart()
        Me.Height = g_pApp.Settings(g_pApp.Name, "McMeasurements").Get("DataHistogramHeight", Me.Height)
    End Sub

    Public Event SelectedMeasurementChanged()
    ''' <summary>
    ''' Order matters: listeners hear of the change first, then the data is refilled and the filter
    ''' pane is updated.
    ''' </summary>
    Private Sub ComboBoxMeasNames_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxMeasNames.SelectedIndexChanged
        If m_IgnoreUpdate Then
            Exit Sub
        End If
        RaiseEvent SelectedMeasurementChanged()
        FillHistData()
        FillFiltersPane()
    End Sub

    ''' <summary>
    ''' The new bin count is stored before HistPropertiesChanged and the refill, so both see the new
    ''' value.
    ''' </summary>
    Private Sub IntegerInputBins_ValueChanged(sender As Object, e As EventArgs) Handles IntegerInputBins.ValueChanged
        If m_IgnoreUpdate Then
            Exit Sub
        End If
        HistogramBins = IntegerInputBins.Value
        RaiseEvent HistPropertiesChanged()
        FillHistData()
    End Sub

    ''' <summary>
    ''' Converts control pixels to bottom/left axis values through the chart's view-to-scale
    ''' transform. It returns False when the transform fails, leaving the vector untouched. With
    ''' ClampToScale, values outside the visible range are pulled to its nearest end.
    ''' </summary>
    Private Function ConvertMouseToScale(x As Long, y As Long, ClampToScale As Boolean, ByRef vecScalePoint As NVector2DD) As Boolean
        'This function returns false if the point is not in the charting area.
        Dim nValueAxis As NAxis = m_nChart.Axis(StandardAxis.Bottom)
        Dim nBaseAxis As NAxis = m_nChart.Axis(StandardAxis.Left)
        Dim scalePoint As NPointF = New NPointF(x, y)
        Dim transformation As NViewToScale2DTransformation = New NViewToScale2DTransformation(chtHisto.View.Context, m_nChart, StandardAxis.Bottom, StandardAxis.Left)

        If transformation.Transform(scalePoint, vecScalePoint) Then
            If ClampToScale Then
                vecScalePoint.X = nValueAxis.Scale.ViewRange.GetValueInRange(vecScalePoint.X)
                vecScalePoint.Y = nBaseAxis.Scale.ViewRange.GetValueInRange(vecScalePoint.Y)
            End If
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Ensures stripe 0, the blue selection band, and stripe 1, a translucent red band, exist on
    ''' the bottom axis, both hidden; repeated calls add nothing.
    ''' </summary>
    Private Sub AddStripes()
        Dim stripes As NAxisStripeCollection = m_nChart.Axis(StandardAxis.Bottom).Stripes
        Dim stripe As NAxisStripe
        If stripes.Count < 1 Then
            stripe = stripes.Add(0, 0)
            stripe.FillStyle = New NGradientFillStyle(GradientStyle.Horizontal, GradientVariant.Variant2, Color.Azure, Color.LightBlue)
            stripe.SetShowAtWall(ChartWallType.Back, False)
        End If
        If stripes.Count < 2 Then
            stripe = stripes.Add(0, 0)
            stripe.FillStyle = New NColorFillStyle(Color.FromArgb(50, Color.Red))
            stripe.SetShowAtWall(ChartWallType.Back, False)
        End If
    End Sub

    ''' <summary>
    ''' An empty result suppresses the selection callout; RemoveSelectionStripe also calls this with
    ''' -1 and -1.
    ''' </summary>
    Public Overridable Function GetSelectionText(selStart As Double, selEnd As Double) As String
        Return ""
    End Function
    Private selCallout As NRectangularCallout
    ''' <summary>
    ''' Places a callout at the middle of the selection with the subclass text; nothing is drawn
    ''' when the text is empty.
    ''' </summary>
    Private Sub SetupSelectionCallout()
        Dim sSelectionText As String = GetSelectionText(m_SelStart, m_SelEnd)
        If sSelectionText.Length = 0 Then
            Exit Sub
        End If
        ' Works for either order of ends: 10 to 20 and 20 to 10 both give 15.
        Dim xValue As Double = m_SelStart + (m_SelEnd - m_SelStart) / 2
        Dim yValue As Double
        ' The callout is created and styled once per selection; later calls only move its anchor
        ' and change its text.
        If selCallout Is Nothing Then
            selCallout = New NRectangularCallout
            m_nChart.ChildPanels.Add(selCallout)
            With selCallout
                .Orientation = 90.0F
                .ArrowBasePercent = 0
                With m_nChart.MarginsArea
                    ' The arrow spans the margin area's height minus its top and 10 pixels, so the
                    ' box sits above the plot.
                    yValue = CInt(.Height - m_nChart.MarginsArea.Y - 10)
                End With
                .ArrowLength = New NLength(CSng(yValue), NGraphicsUnit.Pixel)
                .UseAutomaticSize = True
                .StrokeStyle.Width = New NLength(0)
            End With
        End If
        With selCallout
            .Anchor = New NAxisValueAnchor(m_nChart.Axis(StandardAxis.Bottom), AxisValueAnchorMode.Clip, xValue)
            .Text = sSelectionText
        End With

    End Sub

    ''' <summary>
    ''' Stripe 0 is the selection band; bAdd makes it visible at the back wall, while later calls
    ''' during the drag only move its ends.
    ''' </summary>
    Private Sub DrawSelectionStripe(bAdd As Boolean)
        AddStripes()
        Dim stripe As NAxisStripe = m_nChart.Axis(StandardAxis.Bottom).Stripes(0)
        If bAdd Then
            stripe.SetShowAtWall(ChartWallType.Back, True)
        End If
        stripe.From = m_SelStart
        stripe.To = m_SelEnd

        SetupSelectionCallout()

        UpdateChart()
    End Sub

    ''' <summary>
    ''' Hides the selection band and removes its callout. The next selection creates a new callout
    ''' because the field is cleared.
    ''' </summary>
    Private Sub RemoveSelectionStripe()
        Dim stripes As NAxisStripeCollection = m_nChart.Axis(StandardAxis.Bottom).Stripes
        If stripes.Count > 0 Then
            stripes.Item(0).SetShowAtWall(ChartWallType.Back, False)
        End If
        If Not selCallout Is Nothing Then
            If m_nChart.ChildPanels.Contains(selCallout) Then
                m_nChart.ChildPanels.Remove(selCallout)
            End If
        End If
        selCallout = Nothing

        ' The returned text is discarded; only what an override does with the -1, -1 pair has an
        ' effect.
        Call GetSelectionText(-1, -1)
        UpdateChart()
    End Sub

    ''' <summary>
    ''' Only the left button acts. In range-editing mode a press away from a limit does nothing;
    ''' otherwise a limit grabbed above the plot is dragged, and any other press inside the chart
    ''' starts a range selection.
    ''' </summary>
    Private Sub chtHisto_MouseDown(sender As Object, e As MouseEventArgs) Handles chtHisto.MouseDown
        Dim vecScalePoint As NVector2DD
        Dim mMovingLevel As mcMovingLevel

        If e.Button <> Windows.Forms.MouseButtons.Left Then
            Exit Sub
        End If
        If EditRangeMode Then
            mMovingLevel = MovingLevel(e.X, e.Y)
            If mMovingLevel = mcMovingLevel.mcmlNone Then
                Exit Sub
            End If
            m_MovingLevel = mMovingLevel
            ' Moving at once makes the limit jump to the click position before any drag.
            chtHisto_MouseMove(sender, e)
        Else
            mMovingLevel = MovingLevel(e.X, e.Y)
            If (mMovingLevel = mcMovingLevel.mcmlFilterMin) Or (mMovingLevel = mcMovingLevel.mcmlFilterMax) Then
                'Doesn't selects stripe
                m_MovingLevel = mMovingLevel
                chtHisto_MouseMove(sender, e)
                Exit Sub
            End If


            vecScalePoint = New NVector2DD

            If ConvertMouseToScale(e.X, e.Y, True, vecScalePoint) Then
                ' Capturing the mouse keeps MouseMove and MouseUp coming while the drag leaves the
                ' control.
                chtHisto.Capture = True
                m_Selecting = True
                m_SelStart = vecScalePoint.X
                m_SelEnd = vecScalePoint.X
                DrawSelectionStripe(True)
            End If
        End If
    End Sub


    ''' <summary>
    ''' function used to understand whether the slide has been selected
    ''' </summary>
    ''' <param name="X"></param>
    ''' <param name="Y"></param>
    ''' <returns></returns>
    Private Function MovingLevel(X As Integer, Y As Integer) As mcMovingLevel
        Dim GApSize As Integer
        Dim vScaleMin As Double
        Dim vScaleMax As Double
        ' Without a filter entry there are no limits to grab.
        Dim fr As MeasFilterEntry = CurrentFilterEntry()
        If fr Is Nothing Then
            Return mcMovingLevel.mcmlNone
        End If
        Dim vScaleY As Double
        Dim vec As NVector2DD
        Dim vec1 As NVector2DD
        Dim nValueAxisX As NAxis = m_nChart.Axis(StandardAxis.Bottom)
        Dim nValueAxisY As NAxis = m_nChart.Axis(StandardAxis.Left)
        vScaleMin = fr.FilterRange.start
        vScaleMax = fr.FilterRange.end

        ' Limits outside the visible X range are treated as lying at its nearest edge, so they can
        ' still be grabbed there.
        vScaleMin = nValueAxisX.Scale.ViewRange.GetValueInRange(vScaleMin)
        vScaleMax = nValueAxisX.Scale.ViewRange.GetValueInRange(vScaleMax)
        vec = New NVector2DD
        vec1 = New NVector2DD
        'X sensitivity: GApSize pixels on each side of the limit.
        GApSize = 5
        ' The scale values 5 pixels left and right of the mouse bracket the hit zone; a limit
        ' strictly between them is under the mouse.
        Call ConvertMouseToScale(X - GApSize, Y, False, vec)
        Call ConvertMouseToScale(X + GApSize, Y, False, vec1)
        ' The minimum is tested first, so when both limits fall in the zone the minimum wins.
        If vScaleMin > vec.X AndAlso vScaleMin < vec1.X Then

            ' A Y value at or above the top of the left axis view means the mouse is above the
            ' plot area, which gives the Filter variant of the level.
            If (vec.Y >= nValueAxisY.ViewRange.End) Then
                Return mcMovingLevel.mcmlFilterMin
            Else
                Return mcMovingLevel.mcmlMin
            End If
        ElseIf vScaleMax > vec.X AndAlso vScaleMax < vec1.X Then
            If (vec.Y >= nValueAxisY.ViewRange.End) Then
                Return mcMovingLevel.mcmlFilterMax
            Else
                Return mcMovingLevel.mcmlMax
            End If
        End If
        Return mcMovingLevel.mcmlNone
    End Function
    Private Sub chtHisto_MouseUp(sender As Object, e As MouseEventArgs) Handles chtHisto.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Left Then
            Exit Sub
        End If
        ' In range-editing mode, or after dragging a filter limit, releasing only ends the drag;
        ' the extra move call with the level cleared resets the cursor.
        If EditRangeMode OrElse (m_MovingLevel = mcMovingLevel.mcmlFilterMin Or m_MovingLevel = mcMovingLevel.mcmlFilterMax) Then
            If m_MovingLevel <> mcMovingLevel.mcmlNone Then
                m_MovingLevel = mcMovingLevel.mcmlNone
                chtHisto_MouseMove(sender, e)
            End If
            Exit Sub
        End If

        If m_Selecting Then
            m_Selecting = False
            chtHisto.Capture = False
            ' The range is reported before the stripe and callout are removed.
            SelectObjectsInRange()
            RemoveSelectionStripe()
        End If
    End Sub

    ''' <summary>
    ''' While a limit is dragged it follows the mouse through the Min or Max input (whose change
    ''' updates the filter range); while a range is selected its end follows the mouse; otherwise
    ''' the cursor shows whether a limit is under the mouse. Attached in New.
    ''' </summary>
    Private Sub chtHisto_MouseMove(sender As Object, e As MouseEventArgs)
        Dim vecScalePoint As New NVector2DD
        If m_MovingLevel <> mcMovingLevel.mcmlNone Then
            If ConvertMouseToScale(e.X, e.Y, True, vecScalePoint) Then
                If (m_MovingLevel And (mcMovingLevel.mcmlMin Or mcMovingLevel.mcmlFilterMin)) <> 0 Then
                    ' Clamping against the other input keeps min ≤ max during the drag; the
                    ' input's ValueChanged handler then writes the filter range.
                    DoubleInputMin.Value = Math.Min(vecScalePoint.X, DoubleInputMax.Value)
                Else
                    DoubleInputMax.Value = Math.Max(vecScalePoint.X, DoubleInputMin.Value)
                End If
            End If
        ElseIf m_Selecting Then
            If ConvertMouseToScale(e.X, e.Y, True, vecScalePoint) Then
                m_SelEnd = vecScalePoint.X
                DrawSelectionStripe(False)
                UpdateChart()
            End If
        Else
            ' A split cursor shows where a press would grab a limit.
            chtHisto.Cursor = If(MovingLevel(e.X, e.Y) = mcMovingLevel.mcmlNone, Cursors.Default, Cursors.VSplit)
        End If
    End Sub

    Public Event FillFiltersPaneEvent()
    ''' <summary>
    ''' Only raises FillFiltersPaneEvent; filling the pane is left to the handler.
    ''' </summary>
    Public Sub FillFiltersPane()
        RaiseEvent FillFiltersPaneEvent()
    End Sub

    ''' <summary>
    ''' Styles a dotted const line at val and adds a transparent callout carrying text, anchored at
    ''' the same X value with an arrow as tall as the margin area.
    ''' </summary>
    Private Sub SetConstLine(cl As NAxisConstLine, text As String, val As Double)
        Dim color As Color = Color.FromArgb(200, Color.Black)
        cl.StrokeStyle.Color = color
        cl.StrokeStyle.Pattern = LinePattern.Dot
        cl.StrokeStyle.Width = New NLength(2.0F)

        ' Create a callout to display the line text.
        Dim mco As New NRectangularCallout
        mco.Anchor = New NAxisValueAnchor(m_nChart.Axis(StandardAxis.Bottom), AxisValueAnchorMode.Clip, val)
        mco.Orientation = 90
        mco.Text = text
        mco.StrokeStyle.Color = color
        mco.StrokeStyle.Pattern = LinePattern.Dot

        mco.ArrowBasePercent = 0

        Dim yValue As Integer
        With m_nChart.MarginsArea
            yValue = CInt(.Height - m_nChart.MarginsArea.Y)
        End With
        mco.ArrowLength = New NLength(yValue, NGraphicsUnit.Pixel)
        mco.UseAutomaticSize = True
        mco.BackgroundFillStyle = New NColorFillStyle(Color.Transparent)
        mco.FillStyle = New NColorFillStyle(Color.Transparent)
        mco.TextStyle.ShadowStyle.Type = ShadowType.GaussianBlur
        mco.TextStyle.ShadowStyle.Color = Color.White
        mco.StrokeStyle.Width = New NLength(0)
        m_nChart.ChildPanels.Add(mco)

        cl.Value = val
    End Sub
    ''' <summary>
    ''' Collects bar series in chart order; the exact type test leaves out series of types derived
    ''' from NBarSeries.
    ''' </summary>
    Private Function GetBarSeries() As ArrayList
        Dim arSeries As ArrayList = New ArrayList()
        For Each nSeries As Nevron.Chart.NSeries In m_nChart.Series
            Dim bar As Boolean = nSeries.GetType() Is GetType(NBarSeries)
            If bar Then
                arSeries.Add(nSeries)
            End If
        Next
        Return arSeries
    End Function

    ''' <summary>
    ''' True removes every line series (the min/max limits); False removes every series that is not
    ''' a line series. Removal is done from a separate list because a collection cannot change while
    ''' it is enumerated.
    ''' </summary>
    Private Sub DeleteSeries(bLinesElseBars As Boolean)
        Dim lstSeriesToRemove As New ArrayList
        For Each nSeries As Nevron.Chart.NSeries In m_nChart.Series
            Dim line As Boolean = nSeries.GetType() Is GetType(NLineSeries)
            Dim iToDel As Integer
            If line And bLinesElseBars Then
                iToDel = 1
            Else
                iToDel = 0
            End If
            Dim ibar As Integer
            If line OrElse bLinesElseBars Then
                ibar = 0
            Else
                ibar = 1
            End If
            If iToDel Or ibar Then
                lstSeriesToRemove.Add(nSeries)
            End If
        Next
        For Each nSeries As Nevron.Chart.NSeries In lstSeriesToRemove
            m_nChart.Series.Remove(nSeries)
        Next
    End Sub

    ''' <summary>
    ''' Replaces any line series with two vertical two-point lines, Min and Max, whose unclamped
    ''' limits are stored in Tag for ClampFilterRange.
    ''' </summary>
    Private Sub InitMinMaxLevels(dMin As Double, dMax As Double)
        DeleteSeries(True)
        Dim series As NLineSeries
        Dim nValueAxis As NAxis = m_nChart.Axis(StandardAxis.Bottom)

        series = New NLineSeries
        series.Tag = dMin
        series.Name = "Min"
        series.UseXValues = True
        series.BorderStyle.Color = Color.DarkCyan
        series.BorderStyle.Pattern = LinePattern.Dot
        series.BorderStyle.Width = New NLength(3, NGraphicsUnit.Pixel)
        series.Legend.TextStyle.FillStyle = New NColorFillStyle(m_mcColorScheme.PreferredColors(McColorScheme.McPreferredColors.mcForeground))
        series.DataLabelStyles(0) = New NDataLabelStyle()
        series.DataLabelStyle.ArrowStrokeStyle.Width = New NLength(0)
        series.DataLabelStyle.TextStyle.BackplaneStyle.Visible = False
        series.DataLabelStyle.TextStyle.FillStyle = New NColorFillStyle(m_mcColorScheme.PreferredColors(McColorScheme.McPreferredColors.mcForeground))
        series.DataLabelStyle.Format = My.Resources.Min
        ' The per-point marker style at index 1 puts the triangle on the upper point of the line
        ' only.
        series.MarkerStyles(1) = New NMarkerStyle()
        CType(series.MarkerStyles(1), NMarkerStyle).FillStyle = New NColorFillStyle(Color.DarkCyan)
        CType(series.MarkerStyles(1), NMarkerStyle).PointShape = PointShape.Triangle
        CType(series.MarkerStyles(1), NMarkerStyle).Width = New NLength(7)
        CType(series.MarkerStyles(1), NMarkerStyle).Height = New NLength(7)
        CType(series.MarkerStyles(1), NMarkerStyle).Visible = True
        ' Both points share the same X, and Y runs 0 to 1, so the line is vertical.
        series.Values.Add(0)
        series.XValues.Add(dMin)
        series.Values.Add(1)
        series.XValues.Add(dMin)
        m_nChart.Series.Add(series)
        ' Drawn against the right axis, so the 0 to 1 Y values are independent of the left axis
        ' counts.
        series.DisplayOnAxis(StandardAxis.Left, False)
        series.DisplayOnAxis(StandardAxis.Right, True)

        ' New series
        series = New NLineSeries
        series.Tag = dMax
        series.Name = "Max"
        series.UseXValues = True
        series.BorderStyle.Color = Color.DarkMagenta
        series.BorderStyle.Pattern = LinePattern.Dot
        series.BorderStyle.Width = New NLength(3, NGraphicsUnit.Pixel)
        series.Legend.TextStyle.FillStyle = New NColorFillStyle(m_mcColorScheme.PreferredColors(McColorScheme.McPreferredColors.mcForeground))
        series.DataLabelStyles(0) = New NDataLabelStyle()
        series.DataLabelStyle.ArrowStrokeStyle.Width = New NLength(0)
        series.DataLabelStyle.TextStyle.BackplaneStyle.Visible = False
        series.DataLabelStyle.TextStyle.FillStyle = New NColorFillStyle(m_mcColorScheme.PreferredColors(McColorScheme.McPreferredColors.mcForeground))
        series.DataLabelStyle.Format = My.Resources.Max
        series.MarkerStyles(1) = New NMarkerStyle()

        CType(series.MarkerStyles(1), NMarkerStyle).FillStyle = New NColorFillStyle(Color.DarkMagenta)
        CType(series.MarkerStyles(1), NMarkerStyle).PointShape = PointShape.Triangle
        CType(series.MarkerStyles(1), NMarkerStyle).Width = New NLength(7)
        CType(series.MarkerStyles(1), NMarkerStyle).Height = New NLength(7)
        CType(series.MarkerStyles(1), NMarkerStyle).Visible = True
        series.Values.Add(0)
        series.XValues.Add(dMax)
        series.Values.Add(1)
        series.XValues.Add(dMax)

        m_nChart.Series.Add(series)
        series.DisplayOnAxis(StandardAxis.Left, False)
        series.DisplayOnAxis(StandardAxis.Right, True)

        ' The right axis was used only for the limit lines, so its grid is kept off the back wall.
        CType(m_nChart.Axis(StandardAxis.Right).ScaleConfigurator, NLinearScaleConfigurator).MajorGridStyle.SetShowAtWall(ChartWallType.Back, False)

    End Sub

    ''' <summary>
    ''' Redraws the limits: all child panels, including any callouts, are removed, and then the
    ''' min/max lines are rebuilt only if bShow is True and the filters pane is shown; otherwise
    ''' they are deleted.
    ''' </summary>
    Public Sub DrawFilterRange(bShow As Boolean, Optional dMin As Double = 0, Optional dMax As Double = 0)
        Dim cl As NAxisConstLineCollection
        Dim nMinMax As NRange1DD
        Dim dScaleMin As Double
        Dim dScaleMax As Double

        AddStripes()
        cl = m_nChart.Axis(StandardAxis.Bottom).ConstLines
        m_nChart.ChildPanels.Clear()
        If bShow AndAlso m_ShowFiltersPane Then
            InitMinMaxLevels(dMin, dMax)
            ClampFilterRange()
        Else
            DeleteSeries(True)
        End If
        ' Maybe we need a refresh to write the values correctly in string
        chtHisto.Refresh()
    End Sub
    ''' <summary>
    ''' For every line series, moves both points to the Tag limit clamped into the X view. Example:
    ''' view 10 to 30 and limit 40 draw the line at 30, while Tag keeps 40.
    ''' </summary>
    Public Sub ClampFilterRange()
        Dim bLine As Boolean
        Dim dScaleMin As Double
        Dim nIndex As Integer
        Dim lnSeries As Nevron.Chart.NSeries
        For Each lnSeries In m_nChart.Series
            bLine = lnSeries.GetType() Is GetType(NLineSeries)
            If bLine Then
                Dim nValueAxis As NAxis = m_nChart.Axis(StandardAxis.Bottom)
                Dim line As NLineSeries = lnSeries

                Dim dMin As Double = lnSeries.Tag

                ' FillDataToChart sets a range view; before that, the scale's view range is used
                ' only once the chart has a laid-out margin area.
                If TypeOf nValueAxis.View Is NRangeAxisView Then
                    Dim nMinMax As NRange1DD = CType(nValueAxis.View, NRangeAxisView).Range
                    dScaleMin = nMinMax.GetValueInRange(dMin)
                Else
                    If m_nChart.MarginsArea.Width > 0 Then
                        dScaleMin = nValueAxis.Scale.ViewRange.GetValueInRange(dMin)
                    Else
                        dScaleMin = dMin
                    End If
                End If
                line.XValues(0) = dScaleMin
                line.XValues(1) = dScaleMin

            End If
        Next

    End Sub

    'To be overridden for every measurement
    Public Overridable Function CurrentFilterEntry() As MeasFilterEntry
        ' The base returns Nothing, so MovingLevel finds no limits, UpdateFilterRange writes
        ' nothing and SetSelToFilter exits until a subclass overrides this.
        Return Nothing
    End Function

    ''' <summary>
    ''' Copies the Min/Max inputs into the current filter entry and redraws the limits. bRangeOnly
    ''' stops after the copy, which lets the timer store values without redrawing.
    ''' </summary>
    Private Sub UpdateFilterRange(Optional bRangeOnly As Boolean = False)
        Dim mf As MeasFilterEntry = CurrentFilterEntry()
        If Not (mf Is Nothing) Then
            mf.FilterRange.start = DoubleInputMin.Value
            mf.FilterRange.end = DoubleInputMax.Value
            If Not bRangeOnly Then
                DrawFilterRange(True, mf.FilterRange.start, mf.FilterRange.end)
            End If
        End If
        If bRangeOnly Then
            Exit Sub
        End If
        ' In range-editing mode the data is refilled, and the limits are drawn again afterwards so
        ' they appear over whatever the refill produced.
        If EditRangeMode Then
            FillHistData() 'To update values only in case of "range'
            If Not (mf Is Nothing) Then
                DrawFilterRange(True, mf.FilterRange.start, mf.FilterRange.end)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the inputs ordered: a new min becomes the max input's Minimum, and a new max becomes
    ''' the min input's Maximum. The old flag is restored rather than cleared, so calls made under
    ''' the flag keep it raised.
    ''' </summary>
    Private Sub UpdateInputLimits(bMinElseMax As Boolean)
        Dim bOldIgnore As Boolean
        bOldIgnore = m_IgnoreUpdate
        m_IgnoreUpdate = True
        If bMinElseMax Then
            DoubleInputMax.Minimum = DoubleInputMin.Value
        Else
            DoubleInputMin.Maximum = DoubleInputMax.Value
        End If
        m_IgnoreUpdate = bOldIgnore
    End Sub

    ''' <summary>
    ''' Limits are tightened before the range is written, so the max input cannot be set below the
    ''' new min.
    ''' </summary>
    Private Sub DoubleInputMin_ValueChanged(sender As Object, e As EventArgs) Handles DoubleInputMin.ValueChanged
        If m_IgnoreUpdate Then
            Exit Sub
        End If
        UpdateInputLimits(True)
        UpdateFilterRange()
    End Sub

    Private Sub DoubleInputMax_ValueChanged(sender As Object, e As EventArgs) Handles DoubleInputMax.ValueChanged
        If m_IgnoreUpdate Then
            Exit Sub
        End If
        UpdateInputLimits(False)
        UpdateFilterRange()

    End Sub


    Public Event SetFilterRange(fr As MeasFilterEntry, eTypeSel As eFilterSelectionType)
    ''' <summary>
    ''' Like the exclude buttons, this only raises SetFilterRange through SetSelToFilter with its
    ''' selection type.
    ''' </summary>
    Private Sub ButtonSet_Click(sender As Object, e As EventArgs) Handles ButtonSet.Click
        SetSelToFilter(eFilterSelectionType.SetRange)
    End Sub


    ''' <summary>
    ''' Fills the tooltip just before it shows: measurement details for the combo, and bin details
    ''' for the chart. Exceptions are swallowed so a failed update does not stop the tooltip.
    ''' </summary>
    Private Sub mySuperTooltip1_BeforeTooltipDisplay(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperTooltipEventArgs) Handles mySuperTooltip1.BeforeTooltipDisplay
        Try
            'sender control, e.source control
            If e.Source Is ComboBoxMeasNames Then
                'control in the specific case, not tooltip.
                SetTooltipInfo(CType(m_OptionsLoc, McMMOptions), mySuperTooltip1, m_CurMeasName, ComboBoxMeasNames, False, Nothing)
            ElseIf e.Source Is chtHisto Then
                SetHistTooltip(mySuperTooltip1, chtHisto)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the header and body for the bin under the cursor. It returns True when the cursor is
    ''' outside the chart or the header changed while hidden. It returns False when the header is
    ''' unchanged, when the tooltip was reshown, or on error.
    ''' </summary>
    Function SetHistTooltip(ByVal mSuperTooltip As SuperTooltip, ByRef sender As Object) As Boolean
        Try
            Dim SuperTooltipInfo1 As SuperTooltipInfo
            SuperTooltipInfo1 = mSuperTooltip.GetSuperTooltip(sender)
            Dim myPoint As System.Drawing.Point
            myPoint = sender.PointToClient(Cursor.Position)
            Dim vecScalePoint As New NVector2DD 'Margin up and down
            Dim dTopValue As Double
            Dim dBottomValue As Double
            Dim arSeries As ArrayList
            arSeries = GetBarSeries()

            If ConvertMouseToScale(myPoint.X, myPoint.Y, False, vecScalePoint) Then
                Dim sHeader As String
                If m_Selecting Then
                    sHeader = "Selecting"
                    SuperTooltipInfo1.BodyText = ""
                    SuperTooltipInfo1.FooterText = ""
                Else
                    Dim iBin As Integer = GetBin(vecScalePoint.X)
                    ' GetBin can give -1 or HistogramBins at the range ends, so those bins are
                    ' reported as out of range.
                    If iBin < 0 OrElse iBin >= HistogramBins Then
                        sHeader = ""
                        SuperTooltipInfo1.BodyText = My.Resources.OutOfRange
                    Else
                        sHeader = My.Resources.Bin & " " & (iBin + 1).ToString
                        'Calculate the range interval
                        GetBinMinMax(iBin, dBottomValue, dTopValue)
                        ' Body text is built only with two or more bar series: the stacked total
                        ' of all series in the bin, then the last series' count in parentheses.
                        If arSeries.Count > 1 Then
                            Dim iCount As Integer = 0
                            Dim iValue As Integer = 0
                            For iCount = 0 To arSeries.Count - 1
                                Dim nBar As NBarSeries = arSeries(iCount)
                                If nBar.Values.Count > iBin Then
                                    iValue += nBar.Values(iBin)
                                End If
                            Next


                            Dim nBarFiltered As NBarSeries = arSeries(arSeries.Count - 1)
                            If nBarFiltered.Values.Count > iBin Then
                                Dim iObjets As Integer = nBarFiltered.Values(iBin)
                                SuperTooltipInfo1.BodyText = dBottomValue.ToString("F2") & "-" & dTopValue.ToString("F2") _
                                        & "<br/>" + My.Resources.Objects + ": " + iValue.ToString + " (" + iObjets.ToString + ")"
                            End If
                        End If
                    End If
                End If
                ' The tooltip is updated and reshown only when the header changes, which keeps it
                ' from flickering while the mouse stays in one bin.
                If SuperTooltipInfo1.HeaderText <> sHeader Then
                    SuperTooltipInfo1.HeaderText = sHeader
                    mSuperTooltip.CheckTooltipPosition = False
                    mSuperTooltip.PositionBelowControl = False
                    If mSuperTooltip.IsTooltipVisible Then
                        mSuperTooltip.ShowTooltip(sender) 'sender
                        Exit Function
                    End If
                Else
                    Exit Function
                End If
            End If
            Return True
        Catch ex As Exception
            g_pApp.ShowError(" Error in procedure SetHistTooltip of MeasurementsListFilter", ex, "", 0, 0)
        End Try
    End Function

    Public Sub New()
        Dim nLicense As NLicense

        ' Obtain and lock an instance of the license manager
        Dim licManager As NLicenseManager = NLicenseManager.Instance
        ' The Nevron license manager is unlocked to set the license, then locked again, before
        ' InitializeComponent creates the chart control.
        licManager.LockLicense = False

        ' Set the license that the license manager will use
        nLicense = New NLicense("YOUR-NEVRON-LICENSE-KEY")
        licManager.SetLicense(nLicense)
        ' Lock the license manager
        licManager.LockLicense = True

        ' This call is required by the Windows Form Designer.

        m_IgnoreUpdate = True
        ' Values set by the designer code would otherwise run the change handlers before the chart
        ' exists.
        Me.InitializeComponent()
        m_IgnoreUpdate = False

        ' Add any initialization after the InitializeComponent() call.
        m_DataHistogramRanges = New DataHistogramRanges
        ' The ranges object's container becomes the Classify button's drop-down content.
        ButtonItemClassify.SubItems.AddRange(New BaseItem() {m_DataHistogramRanges.ItemContainerAll})
        AddHandler chtHisto.MouseMove, AddressOf chtHisto_MouseMove
    End Sub

    Private Sub IntegerInputRange_ValueChanged(sender As Object, e As EventArgs) Handles IntegerInputRange.ValueChanged
        If m_IgnoreUpdate Then
            Exit Sub
        End If
        ' Any non-zero value in the range input turns percent mode on.
        FilterRangePercent = IntegerInputRange.Value <> 0
        RaiseEvent HistPropertiesChanged()
    End Sub

    Private Sub PanelEx1_Resize(sender As Object, e As EventArgs) Handles PanelEx1.Resize
        ' Below 235 pixels the layout is left as designed. Example: panel 300 and button 60 wide
        ' put the button at 300 − 60 − 2 − 4 = 234, and the inputs stretch to 2 pixels short of
        ' it.
        If PanelEx1.Width < 235 Then
            Exit Sub
        End If
        Dim dShift As Integer = 2
        SuspendLayout()
        ButtonSet.Location = New Point(PanelEx1.Width - ButtonSet.Width - dShift - 4, ButtonSet.Location.Y)
        ButtonXRemeasure.Location = New Point(ButtonSet.Location.X, ButtonXRemeasure.Location.Y)
        DoubleInputMin.Width = ButtonSet.Location.X - DoubleInputMin.Location.X - dShift
        DoubleInputMax.Width = DoubleInputMin.Width
        ResumeLayout()
    End Sub

    Private Sub DataHistogramDlg_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub


    ''' <summary>
    ''' Saved under the same key that PanelInitialized reads back.
    ''' </summary>
    Private Sub DataHistogramDlg_PanelTerminated(mcApplication As McApplication) Handles MyBase.PanelTerminated
        'Save module data
        g_pApp.Settings(g_pApp.Name, "McMeasurements").Set("DataHistogramHeight", Me.Height)
    End Sub

    ''' <summary>
    ''' Handles CheckedChanged despite its name: stores the pane flag, raises HistPropertiesChanged
    ''' and asks for the pane to be refilled.
    ''' </summary>
    Private Sub ButtonToggleFilters_Click(sender As Object, e As EventArgs) Handles ButtonMore.CheckedChanged
        If m_IgnoreUpdate Then
            Exit Sub
        End If
        ShowFiltersPane = ButtonMore.Checked
        RaiseEvent HistPropertiesChanged()
        FillFiltersPane()
    End Sub

    Public Event ActivateFilter(bActivate As Boolean)
    ''' <summary>
    ''' ActivateFilter is raised before the check. For a measurement that cannot filter, the box is
    ''' unchecked again under the flag and the segmentation filters are not touched.
    ''' </summary>
    Private Sub CheckBoxXFilter_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxXFilter.CheckedChanged
        If m_IgnoreUpdate Then
            Exit Sub
        End If
        If m_CurMeasName Is Nothing Then
            Exit Sub
        End If
        RaiseEvent ActivateFilter(CheckBoxXFilter.Checked)
        Dim mf As MeasDescriptor = m_OptionsLoc.AllMeasurements.Item(m_CurMeasName.MeasDBName)
        If Not mf.CanFilter Then
            m_IgnoreUpdate = True
            CheckBoxXFilter.Checked = False
            m_IgnoreUpdate = False
            Exit Sub
        End If
        If CheckBoxXFilter.Checked Then
            m_OptionsLoc.Segmentation.AddMeasurementToFilters(m_CurMeasName)
        Else
            m_OptionsLoc.Segmentation.RemoveMeasurementFromFilters(m_CurMeasName)
        End If

    End Sub

    Public Event Remeasure()
    Private Sub ButtonXRemeasure_Click(sender As Object, e As EventArgs) Handles ButtonXRemeasure.Click
        RaiseEvent Remeasure()
    End Sub

    Public Event ResetFilter()
    Private Sub ButtonXReset_Click(sender As Object, e As EventArgs) Handles ButtonXReset.Click
        RaiseEvent ResetFilter()
    End Sub

    Private Sub ButtonItemClassify_Click(sender As Object, e As EventArgs) Handles ButtonItemClassify.Click
        ClassifyMeasurements()
    End Sub


    Public Sub CopyToClipboard()
        chtHisto.ImageExporter.CopyToClipboard(NImageFormat.CreateImageFormat("image/bmp"))
    End Sub

    Public Event CopyToClipboardEvent()
    Private Sub ButtonItemCopy_Click(sender As Object, e As EventArgs) Handles ButtonItemCopy.Click
        RaiseEvent CopyToClipboardEvent()
    End Sub

    ''' <summary>
    ''' UpdateData(True) runs when the Classify drop-down opens; when UpdateData(False) returns True
    ''' on close, the histogram is refilled.
    ''' </summary>
    Private Sub ButtonItemClassify_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles ButtonItemClassify.PopupOpen
        m_DataHistogramRanges.UpdateData(True)
    End Sub

    Private Sub ButtonItemClassify_PopupClose(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemClassify.PopupClose
        If m_DataHistogramRanges.UpdateData(False) Then
            FillHistData()
        End If
    End Sub

    ''' <summary>
    ''' A scheme change rebuilds the whole chart, because InitChart bakes the colours into new style
    ''' objects.
    ''' </summary>
    Private Sub UpdateColorScheme()
        InitChart()
    End Sub

    Private Sub m_mcColorScheme_PreferredColorsChanged(preferredColors As Dictionary(Of McColorScheme.McPreferredColors, System.Drawing.Color)) _
    Handles m_mcColorScheme.PreferredColorsChanged
        UpdateColorScheme()
    End Sub

    ''' <summary>
    ''' Pushes the stored settings into the controls without firing their handlers, restoring the
    ''' previous flag afterwards.
    ''' </summary>
    Public Sub EnableControls()
        Dim bOldIgnore As Boolean
        bOldIgnore = m_IgnoreUpdate
        m_IgnoreUpdate = True
        ButtonItemLogX.Checked = HistogramLogX
        ButtonItemLogY.Checked = HistogramLogY
        IntegerInputBins.Value = HistogramBins
        ComboBoxItemStats.SelectedIndex = CType(m_OptionsLoc.HistOptions.StatsField, Integer)
        m_IgnoreUpdate = bOldIgnore
    End Sub

    ''' <summary>
    ''' The flag is stored before listeners and the refill see it; the axis scale changes only when
    ''' InitHistogram or InitChart runs.
    ''' </summary>
    Private Sub ButtonItemLogX_Click(sender As Object, e As EventArgs) Handles ButtonItemLogX.Click
        If m_IgnoreUpdate Then
            Exit Sub
        End If
        HistogramLogX = ButtonItemLogX.Checked
        RaiseEvent HistPropertiesChanged()
        FillHistData()
    End Sub

    Private Sub ButtonItemLogY_Click(sender As Object, e As EventArgs) Handles ButtonItemLogY.Click
        If m_IgnoreUpdate Then
            Exit Sub
        End If
        HistogramLogY = ButtonItemLogY.Checked
        RaiseEvent HistPropertiesChanged()
        FillHistData()
    End Sub

    Public Event StatsFieldChanged()
    Private Sub ComboBoxItemStats_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxItemStats.SelectedIndexChanged
        If m_IgnoreUpdate Then
            Exit Sub
        End If
        'IQL_STATS_AVG, IQL_STATS_MIN, IQL_STATS_MAX, IQL_STATS_SUM,  IQL_STATS_STDDEV P,  IQL_MAX
        If m_OptionsLoc.HistOptions.StatsField = ComboBoxItemStats.SelectedIndex Then
            Exit Sub
        End If
        ' The combo index doubles as the stats enum value, because the items were added in array
        ' order with their index as tag.
        m_OptionsLoc.HistOptions.StatsField = CType(ComboBoxItemStats.SelectedIndex, McMMData.mcStatsTypes)
        FillHistData()
        RaiseEvent StatsFieldChanged()

    End Sub

    ''' <summary>
    ''' Ignored during programmatic updates or without a filter entry; otherwise the handler of
    ''' SetFilterRange applies the change.
    ''' </summary>
    Private Sub SetSelToFilter(f As eFilterSelectionType)
        If m_IgnoreUpdate Then
            Exit Sub
        End If
        Dim mf As MeasFilterEntry = CurrentFilterEntry()
        If mf Is Nothing Then
            Exit Sub
        End If
        RaiseEvent SetFilterRange(mf, f)
    End Sub

    Private Sub ButtonExcludeMax_Click(sender As Object, e As EventArgs) Handles ButtonExcludeMax.Click
        SetSelToFilter(eFilterSelectionType.ExcludeMax)
    End Sub

    Private Sub ButtonExcludeMin_Click(sender As Object, e As EventArgs) Handles ButtonExcludeMin.Click
        SetSelToFilter(eFilterSelectionType.ExcludeMin)
    End Sub

    Private Sub mySuperTooltip1_TooltipClosed(sender As Object, e As EventArgs) Handles mySuperTooltip1.TooltipClosed

    End Sub

    ''' <summary>
    ''' A resize changes the margin area that callout arrows are sized from, so the limits are
    ''' stored and redrawn. Before the panel is initialised there is no chart to redraw.
    ''' </summary>
    Private Sub chtHisto_Resize(sender As Object, e As EventArgs) Handles chtHisto.Resize
        If m_IgnoreUpdate OrElse m_nChart Is Nothing Then
            Exit Sub
        End If
        UpdateFilterRange()
    End Sub

    ''' <summary>
    ''' Runs once: the timer is stopped and dropped first. The range is stored only when the chart
    ''' exists and its margin area has been laid out with a positive height.
    ''' </summary>
    Private Sub m_timer_Tick(sender As Object, e As EventArgs) Handles m_timer.Tick
        m_timer.Stop()
        m_timer = Nothing
        If m_nChart Is Nothing Then
        Else
            If (m_nChart.MarginsArea.Height <= 0) Then
            Else
                UpdateFilterRange(True)
            End If
        End If
    End Sub
End Class
