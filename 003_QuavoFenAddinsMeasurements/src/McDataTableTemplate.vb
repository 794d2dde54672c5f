' Hosts two Janus GridEX grids, one for measurement data and one for statistics, beneath a
' DotNetBar toolbar, and keeps the statistics grid's layout, column widths, column order and
' horizontal scroll in step with the data grid. Most toolbar clicks and grid events are not acted
' on here but re-raised as public events, so a host or derived class fills the grids
' (FillGridEvent, FillStatsEvent) and performs the actions. Display state lives in TableOptions,
' which is loaded from application settings on panel initialization and identity change, saved on
' termination, and mirrored onto the toolbar by SetToolButtons. m_IgnoreButtonChange stops click
' handlers from reacting while the code sets check states itself, and m_bInitialized keeps several
' handlers idle until InitializePanel has finished.
Imports DevComponents.DotNetBar
Imports QuavoFen.IQL.Application
Imports Janus.Windows.GridEX

Partial Public Class McDataTableTemplate
    Inherits Global.QuavoFen.Controls.Common.Vb.McUserControlPanel

    Const _TableDataValues As String = "DataValues"
    Const _TableStatValues As String = "StatsValues"
    ''' <summary>
    ''' Key of the feature-name column; SetStatsColWidth widens its statistics counterpart by the
    ''' group indent so the columns after it line up.
    ''' </summary>
    Const _ColFeatureNameName As String = "sFeatureName"

    ' ---------------------------------------------------------------------------------------------------------  
    '   MMDataTable
    '
    '   Description
    '       Used to view measurement tables
    ' ---------------------------------------------------------------------------------------------------------  
    Private WithEvents m_App As McApplication
    ''' <summary>
    ''' Settings section name, passed with the application name to m_App.Settings; change it through
    ''' SettingsName before the panel initializes to load from another section.
    ''' </summary>
    Private m_DataWindowName As String = "MMDataTable"
    ''' <summary>
    ''' Set while SetToolButtons assigns Checked states, so click handlers that test it ignore those
    ''' programmatic changes instead of treating them as user actions.
    ''' </summary>
    Private m_IgnoreButtonChange As Boolean
    Public TableOptions As New DataTableOptions
    ''' <summary>
    ''' Starts False, so GridEXData_SelectionChanged forwards nothing until a caller sets it True;
    ''' it is cleared during forwarding so nested selection changes are not re-raised.
    ''' </summary>
    Public AllowChangeSel As Boolean

    '   Color scheme
    Public WithEvents m_mcColorScheme As McColorScheme

    Public Event EnableToolButtonsEvent()
    Public Event FillStatsEvent()
    Public Event DataCellUpdated(sender As Object, e As ColumnActionEventArgs)
    Public Event ShowContextMenu(grid As GridEX, col As GridEXColumn, row As Integer)
    Public Event SelectMinMax(grid As GridEX, col As GridEXColumn, row As GridEXRow)
    Public Event DataSelectionChanged(sender As [Object], e As EventArgs)
    Public Event AfterInitializePanel(mcApplication As McApplication)
    ''' <summary>
    ''' Localized aggregate names in a fixed order; the combo box is filled in this order, so the
    ''' index sent by TotalsAggregateChangedEvent is a position in this array.
    ''' </summary>
    Public TotalsAggregateNames As String()
    Private m_bInitialized As Boolean = False
    Public Event AfterPanelTerminated(mcApplication As McApplication)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The names are joined with commas and split again, so a localized name that contains a
        ' comma would become extra entries and shift every later index.
        TotalsAggregateNames = (My.Resources.None & "," & My.Resources.Count & "," & My.Resources.Sum & "," & My.Resources.Average & "," & My.Resources.Min & "," & My.Resources.Max & "," & My.Resources.StdDev).Split(CChar(","))

        ' Commands are bound only outside the designer and when g_pApp exists; otherwise the
        ' report and export buttons keep no command.
        If Not HostedDesignMode() AndAlso Not g_pApp Is Nothing Then
            ButtonItemShowExportOptions.Command = g_pApp.Commands("Application.ShowOptions.Export").Command
            biReport.Command = g_pApp.Commands("Share.Report.CreateDefault").Command
            biReport.Tooltip = My.Resources.SendToDefaultReportDescription
            biReport2.Command = g_pApp.Commands("Share.Report.CreateDefault").Command
            biReport2.Tooltip = My.Resources.SendToDefaultReportDescription
            biSetReport.Command = g_pApp.Commands("Share.Report.SetDefault").Command
            biSetReport.Tooltip = g_pApp.Commands("Share.Report.SetDefault").Description
        End If
    End Sub

    ''' <summary>
    ''' A control's own DesignMode reflects only its own site, so the parent chain is walked to
    ''' detect being placed on a form open in the designer, falling back to DesignMode when no
    ''' parent is in design mode.
    ''' </summary>
    Public Function HostedDesignMode() As Boolean
        Dim c As Control = Parent
        While c IsNot Nothing
            If c.Site IsNot Nothing AndAlso c.Site.DesignMode Then Return True
            c = c.Parent
        End While
        Return DesignMode
    End Function

#Region "   Toolbar buttons update"

    '   Update toolbar buttons 
    Public Sub SetToolButtons(Optional ByVal bFillStats As Boolean = True)
        ' Any error jumps to L0, which only clears the guard, so the remaining updates are skipped
        ' but the flag is never left set and the buttons do not stay blocked.
        On Error GoTo L0
        ' A nested call made while an update is running returns at once.
        If m_IgnoreButtonChange Then Exit Sub
        m_IgnoreButtonChange = True
        '   Check flags for buttons
        ButtonItemStats.Checked = TableOptions.ShowStatistics
        ButtonItemStatsOnly.Checked = TableOptions.ShowStatisticsOnly
        ButtonItemGrouping.Checked = TableOptions.EnableGrouping
        ButtonItemShowGroupStatistics.Checked = TableOptions.ShowGroupStatistics
        ' Classify-by-group is available only when grouping is on and the data grid already has at
        ' least one group.
        ButtonItemClassifyByGroup.Enabled = TableOptions.EnableGrouping AndAlso GridEXData.RootTable IsNot Nothing AndAlso GridEXData.RootTable.Groups.Count > 0

        '   Enable/disable tools
        EnableToolButtons()

        '   Update stats
        If bFillStats Then UpdateStatWindow()

        m_IgnoreButtonChange = False
        On Error GoTo 0
        Exit Sub
L0:
        m_IgnoreButtonChange = False
    End Sub
#End Region

#Region "   Update statistics"

    ''' <summary>
    ''' Only raises the event; enabling or disabling tools beyond the check states is left to its
    ''' handlers.
    ''' </summary>
    Public Sub EnableToolButtons()
        RaiseEvent EnableToolButtonsEvent()
    End Sub

    '   Hide or show statistics window
    Friend Sub UpdateStatWindow()

        ' Change view depend on buttons
        Dim bShowBoth As Boolean = TableOptions.ShowStatistics AndAlso TableOptions.ShowStatisticsOnly
        ' The current layout is read from the data grid's visibility: a hidden data grid means the
        ' stats-only layout is active.
        Dim bShowStats As Boolean = Not GridEXData.Visible
        ' Docking is changed only when the wanted layout differs from the current one. Example:
        ' ShowStatistics and ShowStatisticsOnly both True give bShowBoth True; with the data grid
        ' still visible bShowStats is False, so the data grid is hidden and the stats grid fills
        ' the panel.
        Dim bShowBothChanged = Not (bShowBoth = bShowStats)

        If bShowBothChanged Then
            GridEXData.Dock = IIf(bShowBoth, DockStyle.Top, DockStyle.Fill)
            GridEXData.Visible = Not bShowBoth
            GridEXStats.Dock = IIf(bShowBoth, DockStyle.Fill, DockStyle.Bottom)
        End If

        ' FillStatsEvent runs before DataSource is checked, so its handler is expected to bind the
        ' stats grid; if it leaves DataSource Nothing, the stats grid and splitter are hidden.
        If TableOptions.ShowStatistics Then
            RaiseEvent FillStatsEvent()
            If GridEXStats.DataSource IsNot Nothing Then
                GridEXStats.Visible = True
                ' In the stats-only layout there is no data grid above, so the splitter is hidden.
                If bShowBoth Then
                    ExpandableSplitterStats.Visible = False
                Else
                    ExpandableSplitterStats.Expanded = True
                    ExpandableSplitterStats.Visible = True
                End If
                ' After the splitter is shown, its position is clamped to the current control
                ' height.
                CheckSplitterHeight()
            Else
                ExpandableSplitterStats.Expanded = False
                ExpandableSplitterStats.Visible = False
                GridEXStats.Visible = False
            End If
        Else
            ExpandableSplitterStats.Expanded = False
            ExpandableSplitterStats.Visible = False
            GridEXStats.Visible = False
        End If

    End Sub
#End Region

#Region "   Show/Hide window component"
#End Region

#Region "   Cell alignment after column/row change"

    Public Sub GridEXData_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXData.CellUpdated
        RaiseEvent DataCellUpdated(sender, e)
    End Sub


#End Region

#Region "   Handle right and left (min,max) mouse button click in XnGridEx"

    ''' <summary>
    ''' Shared by both grids and Overridable, so a derived class can replace the click handling for
    ''' data and statistics together.
    ''' </summary>
    Public Overridable Sub GridEXData_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GridEXStats.MouseUp, GridEXData.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            '   Show menu
            Dim grid As GridEX = DirectCast(sender, GridEX)
            Dim rowPosition = grid.RowPositionFromPoint()
            Dim row As GridEXRow = grid.GetRow(rowPosition)
            ' When the click is not on a row, such as on a header or empty space, the raw row
            ' position is sent instead of a row index.
            If row Is Nothing Then
                RaiseEvent ShowContextMenu(grid, grid.ColumnFromPoint(), rowPosition)
            Else
                RaiseEvent ShowContextMenu(grid, grid.ColumnFromPoint(), row.RowIndex)
            End If
        ElseIf e.Button = System.Windows.Forms.MouseButtons.Left AndAlso sender Is GridEXStats Then
            Dim grid As GridEX = DirectCast(sender, GridEX)
            Dim rowPosition = grid.RowPositionFromPoint()
            Dim row As GridEXRow = grid.GetRow(rowPosition)
            If row IsNot Nothing Then RaiseEvent SelectMinMax(grid, grid.ColumnFromPoint(), row)
        End If

    End Sub
#End Region

#Region "   Data window was activated or deactivated"

    Private Sub GridEXData_SelectionChanged(sender As [Object], e As EventArgs) Handles GridEXData.SelectionChanged
        ' Re-entrancy guard: selection changes made by DataSelectionChanged handlers are not
        ' forwarded again.
        If Not AllowChangeSel Then Exit Sub
        AllowChangeSel = False
        RaiseEvent DataSelectionChanged(sender, e)
        AllowChangeSel = True
    End Sub

    ''' <summary>
    ''' The scheme is stored in a WithEvents field so later PreferredColorsChanged events arrive;
    ''' here it is applied without refilling the grid.
    ''' </summary>
    Private Sub McMMDataTable_ApplicationChanged(mcApplication As McApplication) Handles MyBase.ApplicationChanged
        If mcApplication IsNot Nothing Then
            m_mcColorScheme = mcApplication.ColorScheme
            UpdateColorScheme(False)
        Else
            m_mcColorScheme = Nothing
        End If
    End Sub

#End Region

#Region "   Initialize Panel"


    '   Description
    '       Handle load window
    ' ---------------------------------------------------------------------------------------------------------  
    Private Sub InitializePanel(mcApplication As McApplication) Handles MyBase.PanelInitialized

        '   Assign mcApp member
        m_App = mcApplication

        ' m_App must be assigned first because LoadTableSettings reads m_App.Settings.
        m_App.LocalizeGrid(GridEXData, My.Resources.ResourceManager)

        ' Raised before settings are loaded, so handlers see the previous TableOptions and can
        ' subscribe before LoadTableSettings triggers FillGridEvent.
        RaiseEvent AfterInitializePanel(mcApplication)

        LoadTableSettings()

        ' The combo box is filled while m_bInitialized is still False, so selection changes during
        ' filling raise no TotalsAggregateChangedEvent.
        ComboBoxItemTotalFunction.Items.Clear()
        For Each s As String In TotalsAggregateNames
            ComboBoxItemTotalFunction.Items.Add(s)
        Next
        ' Pushes the loaded grouping option onto the group-by box; m_bInitialized is set last so
        ' guarded handlers wake only after everything is in place.
        EnableGrouping = TableOptions.EnableGrouping
        m_bInitialized = True
    End Sub


    ''' <summary>
    ''' Settings are saved before m_App is cleared, since SaveTableSettings reads m_App.Settings.
    ''' </summary>
    Private Sub PanelTerminated1(mcApplication As McApplication) Handles MyBase.PanelTerminated

        '   Save settings
        SaveTableSettings()
        m_App = Nothing
        RaiseEvent AfterPanelTerminated(mcApplication)

    End Sub
#End Region

#Region "   Active (current) identity was changed  "

    ''' <summary>
    ''' A new identity may have its own settings, so options are reloaded and the grid is refilled.
    ''' </summary>
    Private Sub m_App_AfterActivateIdentity(NewIdentity As McIdentity) Handles m_App.AfterActivateIdentity
        LoadTableSettings()
    End Sub
#End Region

#Region "   Resize columns"

    ''' <summary>
    ''' Statistics columns are matched to data columns by Key; a data column missing from the
    ''' statistics grid is skipped.
    ''' </summary>
    Private Sub SetStatsColWidth(col As GridEXColumn, newWidth As Integer)
        If Not GridEXStats.RootTable.Columns.Contains(col.Key) Then Exit Sub
        Dim statCol = GridEXStats.RootTable.Columns(col.Key)
        If (col.Key = _ColFeatureNameName) Then
            ' Grouped data rows are indented, so the feature column absorbs the difference.
            ' Example: GroupIndent 20, data grid 2 groups, stats grid 0 groups gives 40; a feature
            ' width of 100 becomes 140 in the stats grid.
            Dim colIndent As Integer = GridEXData.GroupIndent * (GridEXData.RootTable.Groups.Count - GridEXStats.RootTable.Groups.Count)
            statCol.Width = colIndent + newWidth
        Else
            If (statCol.Width <> newWidth) Then statCol.Width = newWidth
        End If
    End Sub

    ''' <summary>
    ''' Copies every data column width to the statistics grid, used after grouping changes alter the
    ''' indent.
    ''' </summary>
    Public Sub ResizeStatsColumns()
        Dim col As GridEXColumn
        For Each col In GridEXData.RootTable.Columns
            SetStatsColWidth(col, col.Width)
        Next
    End Sub
#End Region

#Region "   Set settings to grid component (used mostly in DataTable Options (mask, XnGridEx))"

    ''' <summary>
    ''' RetrieveStructure builds the columns from the data source, so it must run before
    ''' FrozenColumns and the header tooltips are set.
    ''' </summary>
    Public Sub SetDefaultsToGrid(ByVal grid As GridEX)
        Dim col As Janus.Windows.GridEX.GridEXColumn
        With grid
            .BoundMode = Janus.Windows.GridEX.BoundMode.Bound
            .ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            .SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
            .CellSelectionMode = Janus.Windows.GridEX.CellSelectionMode.EntireRow
            .RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            .NewRowFormatStyle.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            .HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
            .CellToolTip = Janus.Windows.GridEX.CellToolTip.ToolTip
            .RetrieveStructure()
            .FrozenColumns = 1
            If Not .RootTable Is Nothing Then
                For Each col In .RootTable.Columns
                    col.HeaderToolTip = col.Caption
                Next
            End If
        End With
        SetCellAlignmentToGrid(grid)
    End Sub

    Private ReadOnly Property m_OptionsLoc As McMMOptions
        Get
            Return Options
        End Get
    End Property

    ''' <summary>
    ''' Falls back lazily to m_Options on first read when nothing was assigned; assigning Nothing
    ''' makes the next read fall back again.
    ''' </summary>
    Public Property Options As McMMOptions
        Get
            If _Options Is Nothing Then
                _Options = m_Options
            End If
            Return _Options
        End Get
        Set(ByVal value As McMMOptions)
            _Options = value
        End Set
    End Property
    Dim _Options As McMMOptions


    Private Sub SetCellAlignmentToGrid(ByVal grid As GridEX)
        With grid
            ' Grids with 1000 or more columns are left unformatted.
            If (Not .RootTable Is Nothing) AndAlso .RootTable.Columns.Count < 1000 Then
                ' Example: NDecimals 3 gives mask "F3", so 2.5 is shown as 2.500.
                Dim mask As String = String.Format("F{0}", m_OptionsLoc.NDecimals)
                For Each col As GridEXColumn In .RootTable.Columns
                    ' Only Double columns are right-aligned and formatted; every other column type
                    ' is left-aligned.
                    Dim bDouble As Boolean = col.Type Is GetType(Double)
                    If bDouble Then
                        col.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                        col.FormatString = mask
                    Else
                        col.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
                    End If
                Next col
            End If
        End With
    End Sub
#End Region

#Region "   Fill table"

    Public Event FillGridEvent()
    '   Description
    '       Fill table depend on current set of tools 
    Public Sub FillGrid()
        RaiseEvent FillGridEvent()
    End Sub

    Public Sub CreateOutputDataTable()
        FillGrid()
    End Sub

    '   Update grid cell selection depend on Xn selection or UpdateOutputDataTable 
    Public Overridable Sub SetSelectionToRows()
    End Sub

    ''' <summary>
    ''' Requires m_mcColorScheme to be set; both grids get the scheme and then the alignment, and
    ''' the data is refilled only when bFillGrid is True.
    ''' </summary>
    Private Sub UpdateColorScheme(ByVal bFillGrid As Boolean)
        '   PlotGrids
        m_mcColorScheme.UpdateGridEXColorScheme(GridEXData)
        SetCellAlignmentToGrid(GridEXData)
        m_mcColorScheme.UpdateGridEXColorScheme(GridEXStats)
        SetCellAlignmentToGrid(GridEXStats)
        If bFillGrid Then FillGrid()
    End Sub

    '   Handle changes in color scheme
    Private Sub m_mcColorScheme_PreferredColorsChanged(preferredColors As Dictionary(Of McColorScheme.McPreferredColors, System.Drawing.Color)) Handles m_mcColorScheme.PreferredColorsChanged
        ' Color changes before initialization are ignored.
        If Not m_bInitialized Then Exit Sub
        UpdateColorScheme(True)
    End Sub

#End Region

#Region "   Load/save class settings in settings config file "

    ''' <summary>
    ''' Requires m_App to be set, so it can run only after InitializePanel has assigned it.
    ''' </summary>
    Private Sub LoadTableSettings(Optional ByVal NeedUpdate As Boolean = True)
        Dim MySettings As McSettings = m_App.Settings(m_App.Name, m_DataWindowName)
        LoadSettingsRaw(MySettings, NeedUpdate)
    End Sub

    Public Property SettingsName As String
        Get
            Return m_DataWindowName
        End Get
        Set(ByVal value As String)
            m_DataWindowName = value
        End Set
    End Property

    Private Sub SaveTableSettings()
        Dim MySettings As McSettings = m_App.Settings(m_App.Name, m_DataWindowName)
        SaveSettingsRaw(MySettings)
    End Sub


    ''' <summary>
    ''' With no settings object nothing changes, not even the toolbar; otherwise options are loaded,
    ''' the toolbar and statistics area are synced, and the grid is refilled when NeedUpdate is
    ''' True.
    ''' </summary>
    Public Sub LoadSettingsRaw(MySettings As McSettings, Optional ByVal NeedUpdate As Boolean = True)
        If MySettings Is Nothing Then Exit Sub
        TableOptions.Load(MySettings)
        SetToolButtons(True)
        If NeedUpdate Then
            CreateOutputDataTable()
        End If
    End Sub

    Public Sub SaveSettingsRaw(MySettings As McSettings)
        If MySettings Is Nothing Then Exit Sub
        TableOptions.Save(MySettings)

    End Sub
#End Region

#Region "   Send table to Excel/clipboard/files "

    '   Get table from current window
    '   that can be send to Excel/clipboard or saved into file
    Public Function GetData(ByVal DVWindowData As McMeasurements.enumDVTypes)
        GetData = ""
    End Function

    Public Event SendToClipboardEvent()

    Private Function TablesToStr(ByVal TableFormat As modGlobals.enumTableFormat) As String
        TablesToStr = ""
        ' Statistics are left out when they are hidden, and data is left out in the stats-only
        ' layout, so the export matches what is on screen.
        Dim bData = True, bStats = True
        If Not TableOptions.ShowStatistics Then bStats = False
        If TableOptions.ShowStatistics AndAlso TableOptions.ShowStatisticsOnly Then bData = False
        Select Case TableFormat
            Case modGlobals.enumTableFormat.tfTabDelimited, modGlobals.enumTableFormat.tfCommaDelimited
                ' A left-out grid is passed as Nothing; the separator is a tab for tab-delimited
                ' output and a comma otherwise.
                TablesToStr = Globals.GridEXTablesToString(IIf(bData, GridEXData, Nothing), IIf(bStats, GridEXStats, Nothing), CChar(IIf(TableFormat = modGlobals.enumTableFormat.tfTabDelimited, vbTab, ","c)))
            Case Else
                TablesToStr = GetData(McMeasurements.enumDVTypes.mcmmDataTableActive)
        End Select
    End Function

    '   Get table from current window
    Public Function GetTableData(Flags As McMeasurements.mcDataExportFlags) As String
        GetTableData = ""
        ' CSV maps to comma-delimited text and Text to tab-delimited text; any other flag leaves
        ' the result an empty string.
        Select Case Flags
            Case McMeasurements.mcDataExportFlags.mcdeCSV
                GetTableData = TablesToStr(modGlobals.enumTableFormat.tfCommaDelimited)
            Case McMeasurements.mcDataExportFlags.mcdeText
                GetTableData = TablesToStr(modGlobals.enumTableFormat.tfTabDelimited)
            Case McMeasurements.mcDataExportFlags.mcdeHTML
        End Select
    End Function

    Public Property ShowStats As Boolean
        Get
            Return TableOptions.ShowStatistics
        End Get
        Set(ByVal value As Boolean)
            ' The toolbar and statistics area are refreshed only when the value actually changes.
            Dim bChanged = TableOptions.ShowStatistics <> value
            TableOptions.ShowStatistics = value
            If bChanged Then
                SetToolButtons(True)
                UpdateStatWindow()
            End If
        End Set
    End Property
    Public Property ShowStatsOnly As Boolean
        Get
            Return TableOptions.ShowStatisticsOnly
        End Get
        Set(ByVal value As Boolean)
            Dim bChanged = TableOptions.ShowStatisticsOnly <> value
            TableOptions.ShowStatisticsOnly = value
            If bChanged Then
                SetToolButtons(True)
                UpdateStatWindow()
            End If
        End Set
    End Property

#End Region

#Region "   Table was dock and undocked"

    ''' <summary>
    ''' Lets a caller suspend row-formatting forwarding; calls should be paired with
    ''' AddHandler_FormattingRow.
    ''' </summary>
    Friend Sub RemoveHandler_FormattingRow()
        RemoveHandler GridEXData.FormattingRow, AddressOf GridEXData_FormattingRow
    End Sub

    Friend Sub AddHandler_FormattingRow()
        AddHandler GridEXData.FormattingRow, AddressOf GridEXData_FormattingRow
    End Sub
#End Region

#Region "   FormattingRow for day and stats "

    Public Event DataFormattingRow(sender As Object, e As RowLoadEventArgs)
    Public Event StatsFormattingRow(sender As Object, e As RowLoadEventArgs)

    Private Sub GridEXData_FormattingRow(sender As Object, e As RowLoadEventArgs) Handles GridEXData.FormattingRow
        RaiseEvent DataFormattingRow(sender, e)
    End Sub

    Private Sub GridEXStats_FormattingRow(sender As Object, e As RowLoadEventArgs) Handles GridEXStats.FormattingRow
        RaiseEvent StatsFormattingRow(sender, e)
    End Sub

#End Region

#Region "   ColumnHeaderClick"
    Public Event DataColumnHeaderClick(sender As Object, e As ColumnActionEventArgs)
    Private Sub GridEXData_ColumnHeaderClick(sender As Object, e As ColumnActionEventArgs) Handles GridEXData.ColumnHeaderClick
        RaiseEvent DataColumnHeaderClick(sender, e)
    End Sub
#End Region

#Region "     Show stats button "

    Public Event ShowStatsChanged()

    ''' <summary>
    ''' Ignored while SetToolButtons sets check states; otherwise it toggles statistics through
    ''' ShowStats and then notifies listeners.
    ''' </summary>
    Private Sub ButtonItemStats_Click(sender As Object, e As EventArgs) Handles ButtonItemStats.Click
        If m_IgnoreButtonChange Then Exit Sub
        ShowStats = Not ShowStats
        RaiseEvent ShowStatsChanged()
    End Sub

#End Region

#Region "     Hide selected/show all buttons "

    Public Event HideSelected()

    Private Sub ButtonItemHideSel_Click(sender As Object, e As EventArgs) Handles ButtonItemHideSel.Click
        RaiseEvent HideSelected()
    End Sub

    Public Event ShowSelected()

    Private Sub ButtonItemShowSel_Click(sender As Object, e As EventArgs) Handles ButtonItemShowSel.Click
        RaiseEvent ShowSelected()
    End Sub

    Public Event ShowAll()

    Private Sub ButtonItemShowAll_Click(sender As Object, e As EventArgs) Handles ButtonItemShowAll.Click
        RaiseEvent ShowAll()
    End Sub
#End Region

#Region "    Import/export/save buttons"

    Public Event SaveData()

    Private Sub ButtonItemExport_Click(sender As Object, e As EventArgs) Handles ButtonItemExport.Click
        RaiseEvent SaveData()
    End Sub

    Public Event LoadData()

    Private Sub ButtonItemImport_Click(sender As Object, e As EventArgs) Handles ButtonItemImport.Click
        RaiseEvent LoadData()
    End Sub

    Public Event SendDataToExcel()

    Private Sub ButtonItemSave_Click(sender As Object, e As EventArgs) Handles ButtonItemSave.Click
        RaiseEvent SendDataToExcel()
    End Sub

    Public Event SaveTablesEvent()

    Private Sub ButtonItemSaveToFile_Click(sender As Object, e As EventArgs) Handles ButtonItemSaveToFile.Click
        RaiseEvent SaveTablesEvent()
    End Sub

    Private Sub ButtonItemSendToExcel_Click(sender As Object, e As EventArgs) Handles ButtonItemSendToExcel.Click
        RaiseEvent SendDataToExcel()
    End Sub
#End Region

#Region "   Column was moved"

    ''' <summary>
    ''' Mirrors a data column move in the statistics grid so both grids keep the same column order;
    ''' the catch swallows cases such as the column being absent from the statistics grid.
    ''' </summary>
    Private Sub GridEXData_MovingColumn(sender As Object, e As MovingColumnEventArgs) Handles GridEXData.MovingColumn
        Try
            Dim colStat = GridEXStats.RootTable.Columns(e.Column.Key)
            ' Removing the column first shifts later indices down by one. Example: moving from
            ' index 1 to proposed position 4 inserts at 3.
            If colStat.Index < e.ProposedPosition Then
                GridEXStats.RootTable.Columns.RemoveAt(colStat.Index)
                GridEXStats.RootTable.Columns.Insert(e.ProposedPosition - 1, colStat)
            Else
                GridEXStats.RootTable.Columns.RemoveAt(colStat.Index)
                GridEXStats.RootTable.Columns.Insert(e.ProposedPosition, colStat)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Applied while the user drags, using the proposed width, so the statistics columns follow
    ''' live.
    ''' </summary>
    Private Sub GridEXData_SizingColumn(sender As Object, e As SizingColumnEventArgs) Handles GridEXData.SizingColumn
        SetStatsColWidth(e.Column, e.ProposedWidth)
    End Sub


    ''' <summary>
    ''' Keeps the statistics grid scrolled horizontally with the data grid.
    ''' </summary>
    Private Sub GridEXData_Scroll(sender As Object, e As EventArgs) Handles GridEXData.Scroll
        GridEXStats.HorizontalScrollPosition = GridEXData.HorizontalScrollPosition
    End Sub


    Public Event DataColumnMoved(sender As Object, e As ColumnActionEventArgs)
    Private Sub GridEXData_ColumnMoved(sender As Object, e As ColumnActionEventArgs) Handles GridEXData.ColumnMoved
        RaiseEvent DataColumnMoved(sender, e)
    End Sub

#End Region

#Region "   Enable/disable grouping"

    Public Event RefreshGroupingEvent(ByVal bEnable As Boolean)
    Public Property EnableGrouping As Boolean
        Get
            Return TableOptions.EnableGrouping
        End Get
        Set(ByVal value As Boolean)
            ' Exits only when both the option and the group-by box already match, so the event
            ' still fires when only the box is out of step, which is how InitializePanel pushes a
            ' loaded value.
            If TableOptions.EnableGrouping = value AndAlso (GridEXData.GroupByBoxVisible = value) Then Exit Property
            TableOptions.EnableGrouping = value
            GridEXData.GroupByBoxVisible = TableOptions.EnableGrouping
            RaiseEvent RefreshGroupingEvent(TableOptions.EnableGrouping)

        End Set
    End Property

    Private Sub ButtonItemGrouping_Click(sender As Object, e As EventArgs) Handles ButtonItemGrouping.Click
        If m_IgnoreButtonChange Then Exit Sub
        EnableGrouping = ButtonItemGrouping.Checked
        DataTableOptionsCommand.FromObject(TableOptions).RecordProperty(DataTableOptionsCommand.Properties.EnableGrouping)
    End Sub
#End Region

#Region "   Check all group keys by classes"

    Public Event FillDataColumnEvent(col As GridEXColumn)

    ''' <summary>
    ''' Raised with the column being grouped before the grouping applies, so a handler can fill that
    ''' column's values first.
    ''' </summary>
    Private Sub GridEXData_GroupsChanging(sender As Object, e As GroupsChangingEventArgs) Handles GridEXData.GroupsChanging
        RaiseEvent FillDataColumnEvent(e.Group.Column)
    End Sub
    Public Event ClassifyByGroup(grid As GridEX)

    Private Sub ButtonItemClassifyByGroup_Click(sender As Object, e As EventArgs) Handles ButtonItemClassifyByGroup.Click
        RaiseEvent ClassifyByGroup(GridEXData)
    End Sub

#End Region

#Region "   Others"

    ''' <summary>
    ''' Refreshes the check states each time the grouping popup opens.
    ''' </summary>
    Private Sub ButtonItemGrouping_PopupOpen(sender As Object, e As PopupOpenEventArgs) Handles ButtonItemGrouping.PopupOpen
        SetToolButtons(True)
    End Sub


    Private Sub ButtonItemCopyToClipboard_Click(sender As Object, e As EventArgs) Handles ButtonItemCopyToClipboard.Click
        RaiseEvent SendToClipboardEvent()
    End Sub

#End Region

#Region "   Refresh statistics grouping"
    Public Event GroupingChangedEvent()

    Private Sub GridEXData_GroupsChanged(sender As Object, e As GroupsChangedEventArgs) Handles GridEXData.GroupsChanged
        ' Skipped while m_IgnoreDataTableUpdate is set; otherwise listeners run first, then
        ' statistics widths are realigned because the group count changes the feature column
        ' indent.
        If m_IgnoreDataTableUpdate Then Exit Sub
        RaiseEvent GroupingChangedEvent()
        ResizeStatsColumns()
    End Sub

#End Region

#Region "   Group by class"

    Public Event GroupByClassEvent()
    Private Sub ButtonItemGroupByClass_Click(sender As Object, e As EventArgs) Handles ButtonItemGroupByClass.Click
        RaiseEvent GroupByClassEvent()
    End Sub

#End Region

#Region "   Show collapsed grouping"

    Public Event ShowCollapsedEvent(bCollapsed As Boolean)
    Private Sub ButtonItemShowCollapsed_Click(sender As Object, e As EventArgs) Handles ButtonItemShowCollapsed.Click
        RaiseEvent ShowCollapsedEvent(ButtonItemShowCollapsed.Checked)
    End Sub

#End Region

#Region "   Change stats function "

    Public Event TotalsAggregateChangedEvent(ind As Integer)
    ''' <summary>
    ''' Ignored before initialization and during programmatic updates; the index follows the order
    ''' of TotalsAggregateNames.
    ''' </summary>
    Private Sub ComboBoxItemTotalFunction_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxItemTotalFunction.SelectedIndexChanged
        If Not m_bInitialized Then Exit Sub
        If m_IgnoreButtonChange Then Exit Sub
        RaiseEvent TotalsAggregateChangedEvent(ComboBoxItemTotalFunction.SelectedIndex)
    End Sub

#End Region

#Region "   Group by Peak  "
    Public Event GroupByParentEvent()
    Private Sub ButtonItemGroupByParent_Click(sender As Object, e As EventArgs) Handles ButtonItemGroupByParent.Click
        RaiseEvent GroupByParentEvent()
    End Sub

#End Region

#Region "   Delete key in Grid  "
    Public Event DeleteKeyEvent()
    Private Sub GridEXData_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles GridEXData.KeyUp
        ' Delete is forwarded only when the grid has focus and no cell is being edited, so
        ' pressing Delete inside a cell editor does not raise the event.
        If e.KeyData = Keys.Delete AndAlso GridEXData.Focused AndAlso GridEXData.EditMode = Janus.Windows.GridEX.EditMode.EditOff Then
            RaiseEvent DeleteKeyEvent()
        End If
    End Sub

#End Region

#Region "   Show group statistics "

    Public Event ShowGroupStatisticsChangedEvent()
    Private Sub ButtonItemShowGroupStatistics_Click(sender As Object, e As EventArgs) Handles ButtonItemShowGroupStatistics.Click
        If Not m_bInitialized Then Exit Sub
        If m_IgnoreButtonChange Then Exit Sub
        TableOptions.ShowGroupStatistics = ButtonItemShowGroupStatistics.Checked
        RaiseEvent ShowGroupStatisticsChangedEvent()
    End Sub
#End Region

#Region "   Reset statistics area"

    ''' <summary>
    ''' Keeps the statistics splitter from moving past the bottom of the control. Example: Height
    ''' 300 gives a limit of 250, so a position of 280 becomes 250; with Height 40 the limit is -10
    ''' and the position is clamped to 5.
    ''' </summary>
    Protected Sub CheckSplitterHeight()
        If ExpandableSplitterStats.Visible Then
            Dim splitPosLoc = ExpandableSplitterStats.SplitPosition
            Dim maxHeight As Integer = Me.Height - 50
            If splitPosLoc > 0 AndAlso splitPosLoc > maxHeight Then
                ExpandableSplitterStats.SplitPosition = Math.Max(5, maxHeight)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resizes before initialization or during toolbar updates do not re-clamp the splitter.
    ''' </summary>
    Private Sub McDataTableTemplate_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Not m_bInitialized Then Exit Sub
        If m_IgnoreButtonChange Then Exit Sub
        CheckSplitterHeight()
    End Sub
#End Region

#Region "   Setup grouped statistics"

    Public Event SetupGroupStatistics()

    Private Sub ButtonItemSetGroupStats_Click(sender As Object, e As EventArgs) Handles ButtonItemSetGroupStats.Click
        If Not m_bInitialized Then Exit Sub
        If m_IgnoreButtonChange Then Exit Sub
        RaiseEvent SetupGroupStatistics()
    End Sub

    Public Event SortKeysChangedEvent(sortKeys As GridEXSortKeyCollection)
    Private Sub GridEXData_SortKeysChanged(sender As Object, e As EventArgs) Handles GridEXData.SortKeysChanged
        ' A single sort key on a column whose key contains "FeatureName" is cleared, so sorting by
        ' feature name alone is dropped; listeners still get the now empty collection.
        If GridEXData.RootTable.SortKeys.Count = 1 AndAlso GridEXData.RootTable.SortKeys(0).Column.Key.Contains("FeatureName") Then
            GridEXData.RootTable.SortKeys.Clear()
        End If
        RaiseEvent SortKeysChangedEvent(GridEXData.RootTable.SortKeys)
    End Sub


#End Region

#Region "   Report feature name "

    ''' <summary>
    ''' All three report buttons get the same parameter string, with the feature inserted between
    ''' single quotes as given.
    ''' </summary>
    Protected Sub SetFeatureName(feature As String)
        biReport.CommandParameter = String.Format("Feature='{0}' ReadOnly='False'", feature)
        biReport2.CommandParameter = String.Format("Feature='{0}' ReadOnly='False'", feature)
        biSetReport.CommandParameter = String.Format("Feature='{0}' ReadOnly='False'", feature)
    End Sub

#End Region

#Region "   Show Statistics Only "

    ''' <summary>
    ''' Unlike the ShowStatsOnly property, this updates the option from the button's check state
    ''' without calling SetToolButtons, then notifies listeners and re-lays out the grids.
    ''' </summary>
    Private Sub ButtonItemStatsOnly_Click(sender As Object, e As EventArgs) Handles ButtonItemStatsOnly.Click
        If Not m_bInitialized Then Exit Sub
        If m_IgnoreButtonChange Then Exit Sub
        TableOptions.ShowStatisticsOnly = ButtonItemStatsOnly.Checked
        RaiseEvent ShowStatsChanged()
        UpdateStatWindow()
    End Sub

#End Region


End Class
