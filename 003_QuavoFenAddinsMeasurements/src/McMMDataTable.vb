' Shows the measurement sub-features of the current image in a Janus data grid, with a statistics
' grid beside it. It keeps the grid selection and the measurement selection in step, and it runs
' grouping, totals and per-group statistics. FillGridHandler gets the data from GetMD, fills a
' DataSet, and binds its "DataValues" table to the data grid. It then runs RefreshGrouping, which
' rebuilds m_TableRows and calls FillStats, and SetSelectionToRows after that. Measurement columns
' are filled lazily by FillDataColumnEx, which marks each filled column with a Tag of 1.
' mLocalEvents_UpdateData reacts to changes raised elsewhere, and most user actions are handed to
' command objects instead of being done here.
Imports System.Runtime.InteropServices
Imports Janus.Windows.GridEX
Imports QuavoFen.IQL.Application
Imports Nevron
Imports QuavoFen.Commands
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Framework
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Filters

<ProgId("QuavoFen.Addins.Measurements.McMMDataTable"), ClassInterface(ClassInterfaceType.None), Guid("61A4A8A4-3AA7-3172-82F7-F9ECC1A0340D")> Partial Public Class McMMDataTable
Inherits McDataTableTemplate

    ''' <summary>
    ''' Maps a record's RowIndex (its index in the bound table, which is also its sub-feature index)
    ''' to the GridEXRow currently showing it. SetSelectionToRows uses it to turn a feature index
    ''' into a visible grid position once grouping has reordered the rows.
    ''' </summary>
    Private Class RowDict
        Inherits Dictionary(Of Integer, GridEXRow)
    End Class

    ''' <summary>
    ''' Name of the DataSet table that m_MMData.Fill produces for per-feature values; GridEXData is
    ''' bound to it.
    ''' </summary>
    Private Const _TableDataValues As String = "DataValues"
    ''' <summary>
    ''' Name of the DataSet table that holds statistics rows; FillStats binds it directly, and
    ''' UpdateGroupStatsTable clones its schema.
    ''' </summary>
    Private Const _TableStatValues As String = "StatsValues"
    ''' <summary>
    ''' Column key of the feature-name column. Statistics and re-filling skip it, and in the totals
    ''' row it carries the aggregate caption.
    ''' </summary>
    Const _ColFeatureNameName As String = "sFeatureName"
    ''' <summary>
    ''' Declared WithEvents so that mLocalEvents_UpdateData receives UpdateData. InitializePanel
    ''' sets it from gLocalEvents and PanelTerminated1 clears it.
    ''' </summary>
    Private WithEvents mLocalEvents As LocalEvents
    ''' <summary>
    ''' Refreshed from GetMD on every fill and every UpdateData. When it is Nothing there is no
    ''' data, and most handlers below return at once.
    ''' </summary>
    Private m_MMData As McMMData
    ''' <summary>
    ''' Nothing when there are more than 1000 rows and after each refill until UpdateRowsTable runs
    ''' again; SetSelectionToRows then uses the feature index itself as the grid position.
    ''' </summary>
    Private m_TableRows As RowDict
    ''' <summary>
    ''' Row index under the cursor when the context menu opened; the menu click handlers read it,
    ''' and a negative value means no row.
    ''' </summary>
    Private mMenuRow As Integer
    ''' <summary>
    ''' Column key captured with mMenuRow. Show_ContextMenu clears it to "" when the menu is not
    ''' over a measurement column, so the calibrate and set-default handlers do nothing.
    ''' </summary>
    Private mMenuColStr As String
    ''' <summary>
    ''' When True, the short-names and scroll-to-object menu handlers return without changing
    ''' options.
    ''' </summary>
    Private m_IgnoreButtonChange As Boolean

    ''' <summary>
    ''' Attaches each grid's context menu. The grouping and group-statistics buttons are made
    ''' visible for every product code except 2 and 3.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ContextMenuStrip1.SetContextMenuEx(GridEXData, buttonItemMenu1)
        ContextMenuStrip2.SetContextMenuEx(GridEXStats, buttonItemMenu2)
        If g_pApp.Info.ProductCode <> 2 AndAlso g_pApp.Info.ProductCode <> 3 Then
            ButtonItemGrouping.Visible = True
            ButtonItemShowGroupStatistics.Visible = True
            ButtonItemSetGroupStats.Visible = True
            ButtonItemStatsOnly.Visible = True
        End If
        Me.MySuperTooltip.AddSuperTooltipToTree(Me, True, My.Resources._sModule)
    End Sub

    ''' <summary>
    ''' Gives each sub-feature the class number of the group it appears under. Group header rows are
    ''' counted in grid order, so the first header becomes class 1, the second class 2, and so on.
    ''' For example, if features 0 and 2 sit under the first header and feature 1 under the second,
    ''' features 0 and 2 get SfClassInt 1 and feature 1 gets 2. Each class display name is taken
    ''' from its header caption.
    ''' </summary>
    Public Sub ClassifyObjectsByGroup(Optional ByVal grid As GridEX = Nothing)
        If grid Is Nothing Then grid = GridEXData

        If grid.RootTable.Groups.Count = 0 Then Exit Sub
        Dim iGroup As Integer
        Dim GroupsLevel1 As New List(Of String)

        ' Get the name of the groups to sort by
        Dim group As GridEXGroup
        For Each group In grid.RootTable.Groups
            GroupsLevel1.Add(group.Column.Key)
        Next

        Dim nR As Integer
        Dim collSf As McMMData.CollectionSf
        Dim col As Integer
        collSf = m_MMData.SubFeatures
        col = collSf.Count
        ' With no sub-features there is nothing to classify, and class names are left untouched.
        If col = 0 Then Exit Sub

        Dim gridRows() As GridEXRow = grid.GetRows()
        Dim parentRow As GridEXRow
        iGroup = 0

        ' The class list is reset first; each class is then renamed by its 1-based group number as
        ' the headers are met.
        m_Options.Classes.Reset()
        ' Iterate ALL rows in grid
        For Each parentRow In gridRows
            If Not parentRow.Group Is Nothing Then
                iGroup = iGroup + 1
                'this is a parent row, get group header text and set the class description
                m_Options.Classes(iGroup).DisplayName = Globals.FormatGroupCaption(parentRow, True, False, False)


                Dim sfRow As GridEXRow
                For Each sfRow In parentRow.GetChildRecords
                    nR = sfRow.RowIndex
                    ' Child records whose RowIndex lies outside the sub-feature collection are
                    ' skipped rather than indexed.
                    If nR >= 0 AndAlso nR < col Then
                        Dim subFeature As McMMSubFeature
                        subFeature = collSf.Item(nR)

                        subFeature.SfClassInt = iGroup
                    End If
                Next
            End If
        Next

        ' Class changes always redraw line properties. A full data update is fired only when the
        ' data holds class-dependent measurements, because only those values change with the new
        ' class numbers.
        UpdateDataWindowsIfNecessary(m_Options, McMMData.enumSFDirtyFlags.sfdfLineProperties)
        If m_MMData.ContainsClassMeasures Then
            gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.Data, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)
        End If
    End Sub

    ''' <summary>
    ''' Runs ClassifyByGroupCommand instead of calling ClassifyObjectsByGroup directly. It returns
    ''' early when there is no data or the grid is not grouped, since then there are no groups to
    ''' classify by.
    ''' </summary>
    Private Sub McMMDataTable_ClassifyByGroup(ByVal grid As GridEX) Handles Me.ClassifyByGroup
        If m_MMData Is Nothing OrElse grid Is Nothing Then Exit Sub
        If grid.RootTable.Groups.Count = 0 Then Exit Sub
        Dim c As New ClassifyByGroupCommand()
        c.Execute()
        c = Nothing
    End Sub

    ''' <summary>
    ''' Brings the toolbar in line with the options and the data. The totals combo is set only when
    ''' TotalRowFunction is a valid index into its items. With no data, only Import can be enabled,
    ''' and only when the active window holds an image. Any error is shown through ShowError.
    ''' </summary>
    Private Sub EnableToolButtonsHandler() Handles MyBase.EnableToolButtonsEvent
        On Error GoTo ErrH
        If ComboBoxItemTotalFunction.Items.Count > m_Options.TableOptions.TotalRowFunction Then
            ComboBoxItemTotalFunction.SelectedIndex = m_Options.TableOptions.TotalRowFunction
        End If
        ButtonItemShowCollapsed.Checked = m_Options.TableOptions.CollapseGroups

        If m_MMData Is Nothing Then
            ButtonItemImport.Enabled = (GetImageFromWindow(g_pApp.ActiveWindow) IsNot Nothing)
            ButtonItemShowAll.Enabled = False
            ButtonItemShowSel.Enabled = False
            ButtonItemHideSel.Enabled = False
            ButtonItemSave.Enabled = False
            ButtonItemExport.Enabled = False

            ButtonItemStats.Enabled = False
            ButtonItemGrouping.Enabled = False
            biReport.Enabled = False
            biReport2.Enabled = False
        Else
            ' Marks the tool-button state as dirty before the IsToolEnabled queries below are
            ' made.
            m_MMData.SetDirtySf(McMMData.enumSFDirtyFlags.sfdfToolButtons)
            ButtonItemImport.Enabled = True
            ButtonItemShowAll.Enabled = m_MMData.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtShowAll)
            ButtonItemShowSel.Enabled = m_MMData.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtShowSel)
            ButtonItemHideSel.Enabled = m_MMData.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtHideSel)
            ButtonItemSave.Enabled = m_MMData.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtSend)
            ButtonItemExport.Enabled = m_MMData.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtSave)

            ' Stats, grouping and both report items follow the state of the mmtSave tool, the same
            ' tool that drives Export.
            ButtonItemStats.Enabled = m_MMData.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtSave)
            ButtonItemGrouping.Enabled = ButtonItemStats.Enabled
            biReport.Enabled = ButtonItemExport.Enabled
            biReport2.Enabled = ButtonItemExport.Enabled
            If Not gManualMeasurements Is Nothing Then
                gManualMeasurements.UpdateToolBarButtons(m_MMData)
            End If
        End If
        On Error GoTo 0
        Exit Sub
ErrH:
        g_pApp.ShowError("Error in procedure EnableToolButtons of User Control DataTable", Err)
    End Sub

    ''' <summary>
    ''' Handles an edit of a feature name in the data grid. The new text is stored only if no other
    ''' feature already has that name; otherwise a message is shown and the cell is reset to the
    ''' stored name.
    ''' </summary>
    Private Sub GridEXDataCellUpdated(ByVal sender As Object,
                                      ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) _
                                      Handles MyBase.DataCellUpdated
        Dim nR As Integer
        nR = GridEXData.GetRow().RowIndex
        If nR >= 0 AndAlso nR < m_MMData.Rows Then
            Dim Value As String
            Value = GridEXData.GetRow().Cells(e.Column).Text
            ' An unchanged name returns here, so IsSfNameUnique is never asked about the feature's
            ' own current name.
            If m_MMData.SubFeature(nR).Name = Value Then Exit Sub
            If m_MMData.IsSfNameUnique(Value) Then
                m_MMData.SubFeature(nR).Name = Value
                m_MMData.SetDirtySf(McMMData.enumSFDirtyFlags.sfdfShownRows)
            Else
                IQL.Application.Globals.MsgBox("The feature """ & Value & """ already exists, " &
                              "use another name.", MsgBoxStyle.Exclamation _
                              , "Name exists")
                GridEXData.GetRow().Cells(e.Column).Value = m_MMData.SubFeature(nR).Name
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prepares the data grid's context menu from the clicked row and column. The statistics grid
    ''' gets no menu state. Items that act on one measurement are enabled only when a row and a
    ''' measurement column are under the cursor.
    ''' </summary>
    Public Sub Show_ContextMenu(ByVal grid As GridEX, ByVal col As GridEXColumn, ByVal row As Integer) Handles MyBase.ShowContextMenu
        Dim bGrouping As Boolean = (grid.RootTable.Groups.Count > 0)
        If grid Is GridEXStats Then Exit Sub
        If Not col Is Nothing Then
            mMenuColStr = col.Key
        Else
            mMenuColStr = ""
        End If
        mMenuRow = row

        mUseShortNames.Checked = m_Options.UseShortNames
        mScrollToObject.Checked = m_Options.ScrollToObject
        mCollapseAll.Visible = bGrouping
        mExpandAll.Visible = bGrouping
        mCollapseOne.Visible = bGrouping
        mExpandOne.Visible = bGrouping
        ' Because mMenuColStr is "" whenever col is Nothing, the Length test (with AndAlso)
        ' ensures col exists before col.Index is read. Column index 0 is excluded.
        If mMenuRow >= 0 AndAlso mMenuColStr.Length > 0 AndAlso col.Index > 0 Then
            Dim subFeature As McMMSubFeature
            subFeature = m_MMData.SubFeature(mMenuRow)
            ' Calibration is offered only for a measurement whose spatial unit exponent is exactly
            ' 1.
            mCalibrateByMeas.Enabled = (subFeature.SpatialUnitExponent(mMenuColStr) = 1)
            mSetDefault.Enabled = True
            mUseShortNames.Enabled = False
            mUseShortNames.Visible = False
        Else
            mSetDefault.Enabled = False
            mCalibrateByMeas.Enabled = False
            mUseShortNames.Visible = True
            mUseShortNames.Enabled = True
            mMenuColStr = ""
        End If
        mSetAsXAxis.Enabled = False
        If mMenuRow >= 0 Then
            Dim subFeature As McMMSubFeature
            subFeature = m_MMData.SubFeature(mMenuRow)
            ' Set As X Axis is enabled only when the feature type has the line bit set.
            mSetAsXAxis.Enabled = (subFeature.FeatureType And McMMSubFeature.mcmmsfTypes.mcmmsfLine)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the measurement selection with the features of the selected record rows. Group
    ''' headers and other non-record rows are skipped, and so are indexes outside the data. Nothing
    ''' is pushed while m_IgnoreSelectionChange is set.
    ''' </summary>
    Private Sub Data_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) _
                                      Handles MyBase.DataSelectionChanged
        If m_MMData Is Nothing Then Exit Sub
        If m_IgnoreSelectionChange Then
            Exit Sub
        End If
        On Error GoTo ErrH
        Dim i, nRows As Integer
        Dim collSfSelected As New McMMData.CollectionSf
        nRows = m_MMData.Rows
        For Each rowValues As GridEXSelectedItem In GridEXData.SelectedItems
            If rowValues.GetRow().RowType = RowType.Record Then
                i = rowValues.GetRow().RowIndex
                If i >= 0 AndAlso i < nRows Then
                    collSfSelected.Add(m_MMData.SubFeature(i))
                End If
            End If
        Next
        ' The mcmmsfAddWithReset mode is used, so the data selection becomes exactly the grid
        ' selection.
        m_MMData.UpdateSelection(collSfSelected, 0, McMeasurements.enumMMSelTypes.mcmmsfAddWithReset)
        EnableToolButtons()
        On Error GoTo 0
        Exit Sub
ErrH:
        g_pApp.ShowError("Error in procedure fxDataTable_SelChange of User Control DataTable",
                         Err)
    End Sub

    ''' <summary>
    ''' Calibrates using the clicked feature's measurement. The exponent is checked again here so
    ''' that a click can never calibrate from a measurement whose exponent is not 1.
    ''' </summary>
    Public Sub mCalibrateByMeas_Click(ByVal eventSender As System.Object,
                                      ByVal eventArgs As System.EventArgs) _
                                      Handles mCalibrateByMeas.Click
        Try
            If mMenuRow >= 0 And mMenuColStr.Length > 0 Then
                Dim subFeature As McMMSubFeature
                subFeature = m_MMData.SubFeature(mMenuRow)
                If Not subFeature.SpatialUnitExponent(mMenuColStr) = 1 Then Exit Sub
                gManualMeasurements.CalibrateByFeature(subFeature, mMenuColStr, m_MMData.Image, True, False)
            End If
        Catch ex As Exception
            g_pApp.ShowError("Error in procedure mCalibrateByMeas_Click of User Control DataTable",
                             ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the clicked column the default measurement for the clicked feature's type, then runs
    ''' LabelMeasurementsCommand for that type so the labels pick up the new default.
    ''' </summary>
    Public Sub mSetDefault_Click(ByVal eventSender As System.Object,
                                 ByVal eventArgs As System.EventArgs) _
                                 Handles mSetDefault.Click
        Try
            If mMenuRow >= 0 And mMenuColStr.Length > 0 Then
                Dim subFeature As McMMSubFeature
                subFeature = m_MMData.SubFeature(mMenuRow)
                Dim sfType As MeasTypeIndex
                sfType = GetsfTypeIndex(subFeature.FeatureType)
                m_Options(sfType) = New MeasEntry(mMenuColStr)
                LabelMeasurementsCommand.FromObject(m_Options, sfType).Execute()
            End If
        Catch ex As Exception
            g_pApp.ShowError("Error in procedure mSetDefault_Click of User Control DataTable",
                             ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once the panel is set up. It subscribes to the shared local events, registers this
    ''' control as g_DataTable, and takes the table options from m_Options. It then fires a
    ''' PanelControls update so other listeners see the panel.
    ''' </summary>
    Private Sub InitializePanel(ByVal mcApplication As McApplication) Handles MyBase.AfterInitializePanel
        On Error GoTo ErrH
        mLocalEvents = gLocalEvents
        g_DataTable = Me
        If g_pApp Is Nothing Then
            g_pApp = mcApplication
        End If
        Dim activeTool As Object
        activeTool = gManualMeasurements.ActiveTool
        Me.TableOptions = m_Options.TableOptions

        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls,
                                     Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)

        ' The report-preview handler is attached here; McMMDataTable_PanelTerminated makes a
        ' matching RemoveHandler call for each AddHandler.
        AddHandler biReport.Command.PreviewExecuted, AddressOf SetMeasureOrCountSizeReport
        AddHandler biReport.Command.PreviewExecuted, AddressOf SetMeasureOrCountSizeReport
        AddHandler biReport.Command.PreviewExecuted, AddressOf SetMeasureOrCountSizeReport
        Exit Sub
ErrH:
        g_pApp.ShowError(LocalString("Error while initializing Measurements Dialog"),
                         Err)
    End Sub

    Private Sub McMMDataTable_PanelTerminated(ByVal mcApplication As Interop.McApplication) _
                                              Handles MyBase.PanelTerminated
        RemoveHandler biReport.Command.PreviewExecuted, AddressOf SetMeasureOrCountSizeReport
        RemoveHandler biReport.Command.PreviewExecuted, AddressOf SetMeasureOrCountSizeReport
        RemoveHandler biReport.Command.PreviewExecuted, AddressOf SetMeasureOrCountSizeReport
    End Sub

    ''' <summary>
    ''' Names the report after the ribbon tab: "Count Size" when the selected tab is named
    ''' CountSize, otherwise "Measurements".
    ''' </summary>
    Private Sub SetMeasureOrCountSizeReport(sender As Object, e As ComponentModel.CancelEventArgs)
        If Not g_pApp.Ribbon.SelectedRibbonTabItem Is Nothing AndAlso g_pApp.Ribbon.SelectedRibbonTabItem.Name = "CountSize" Then
            SetFeatureName("Count Size")
        Else
            SetFeatureName("Measurements")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the RowIndex-to-row map after grouping or sorting has moved rows.
    ''' </summary>
    Private Sub UpdateRowsTable()
        If m_MMData Is Nothing Then Exit Sub
        ' Above 1000 rows the map is not built, and SetSelectionToRows falls back to using feature
        ' indexes as grid positions.
        If m_MMData.Rows > 1000 Then
            m_TableRows = Nothing
            Exit Sub
        End If
        m_TableRows = New RowDict
        For Each row As GridEXRow In GridEXData.GetRows()
            AddRowToDict(m_TableRows, row)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds grouping and totals from the options. When grouping is disabled, groups and totals
    ''' are removed. Otherwise each key in the comma-separated GroupingKeys that names an existing
    ''' column is filled and then added as a group, and the totals row is set up. It ends by
    ''' refreshing the row map and the statistics, since group changes move rows.
    ''' </summary>
    Public Sub RefreshGrouping(ByVal bEnable As Boolean) _
                               Handles Me.RefreshGroupingEvent
        TableOptions.EnableGrouping = bEnable
        If TableOptions.EnableGrouping = False Then
            GridEXData.RootTable.Groups.Clear()
            GridEXData.GroupTotals = GroupTotals.Never
            ResizeStatsColumns()
        Else
            Dim bTemp As Boolean = m_IgnoreDataTableUpdate
            ' Row formatting is suppressed while groups are rebuilt; the previous flag value is
            ' restored afterwards instead of being forced to False.
            m_IgnoreDataTableUpdate = True
            GridEXData.RootTable.Groups.Clear()
            Dim t As String
            For Each t In m_Options.TableOptions.GroupingKeys.Split(","c)
                If GridEXData.RootTable.Columns.Contains(t) Then
                    ' A group column is filled before it is added, because the grid groups on
                    ' values that the lazy fill may not have loaded yet.
                    McMMDataTable_FillDataColumnEvent(GridEXData.RootTable.Columns(t))
                    GridEXData.RootTable.Groups.Add(t)
                End If
            Next

            If m_Options.TableOptions.CollapseGroups = True Then
                CollapseGroupRows(GridEXData, True)
            End If
            ResizeStatsColumns()
            m_IgnoreDataTableUpdate = bTemp
            ' Then, set the AggregateFunction property of the column.
            ' This activates the Totals row
            If m_Options.TableOptions.TotalRowFunction <> AggregateFunction.None Then
                GridEXData.GroupTotals = GroupTotals.Always

                Dim col As GridEXColumn
                For Each col In GridEXData.RootTable.Columns
                    ' String columns, and every column when the function is Count, get a Count
                    ' aggregate. Numeric columns get the chosen function, shown with NDecimals
                    ' places; for example, NDecimals 2 gives the format "F2".
                    If col.Type Is GetType(String) OrElse
                       m_Options.TableOptions.TotalRowFunction = AggregateFunction.Count Then
                        If col.Key = _ColFeatureNameName Then
                            ' The aggregate caption is prefixed on the name column only when
                            ' TotalsAggregateNames has an entry at the TotalRowFunction index.
                            If IsArray(TotalsAggregateNames) AndAlso
                               TotalsAggregateNames.GetUpperBound(0) >= m_Options.TableOptions.TotalRowFunction Then
                                col.TotalFormatString = TotalsAggregateNames(m_Options.TableOptions.TotalRowFunction) &
"(0) :"
                            End If
                        Else
                            col.TotalFormatString = ""
                        End If
                        col.AggregateFunction = AggregateFunction.Count
                    Else
                        McMMDataTable_FillDataColumnEvent(col)
                        col.TotalFormatString = "F" &
                                                CStr(m_Options.NDecimals)
                        col.AggregateFunction = m_Options.TableOptions.TotalRowFunction
                    End If
                Next
            Else
                GridEXData.GroupTotals = GroupTotals.Never
            End If
            GridEXData.Refresh()
        End If
        UpdateRowsTable()
        FillStats()
    End Sub

    ''' <summary>
    ''' Stores the aggregate index and rebuilds grouping, since totals are only applied inside
    ''' RefreshGrouping.
    ''' </summary>
    Public Sub SetTotalsAggregate(ind As Integer)
        m_Options.TableOptions.TotalRowFunction = ind
        RefreshGrouping(TableOptions.EnableGrouping)
    End Sub

    ''' <summary>
    ''' Ignores a change to the current value; otherwise it applies the change and records the
    ''' TotalRowFunction property.
    ''' </summary>
    Private Sub TotalsAggregateChanged(ind As Integer) _
                                       Handles Me.TotalsAggregateChangedEvent
        If m_Options.TableOptions.TotalRowFunction = ind Then Exit Sub
        SetTotalsAggregate(ind)
        DataTableOptionsCommand.FromObject(m_Options.TableOptions).RecordProperty(DataTableOptionsCommand.Properties.
                                                                                  TotalRowFunction)
    End Sub

    ''' <summary>
    ''' Stores the collapse option and applies it to the data grid at once.
    ''' </summary>
    Public Sub ShowCollapsedGroups(ByVal bCollapsed As Boolean)
        m_Options.TableOptions.CollapseGroups = bCollapsed
        CollapseGroupRows(GridEXData, m_Options.TableOptions.CollapseGroups)
    End Sub

    ''' <summary>
    ''' Applies and records only a real change of the collapse option.
    ''' </summary>
    Private Sub ShowCollapsed(ByVal bCollapsed As Boolean) _
                              Handles Me.ShowCollapsedEvent
        If m_Options.TableOptions.CollapseGroups = bCollapsed Then Exit Sub
        ShowCollapsedGroups(bCollapsed)
        DataTableOptionsCommand.FromObject(m_Options.TableOptions).RecordProperty(DataTableOptionsCommand.Properties.
                                                                                  CollapseGroups)
    End Sub

    ''' <summary>
    ''' Handles grouping changed by the user in the grid. It writes the group column keys back as a
    ''' comma list; for example, groups on A and then B give "A,B". The row map and statistics are
    ''' rebuilt because rows have moved.
    ''' </summary>
    Public Sub GroupingChanged() Handles MyBase.GroupingChangedEvent
        Dim sNames As String = ""

        Dim grp As GridEXGroup
        For Each grp In GridEXData.RootTable.Groups
            If Not String.IsNullOrEmpty(sNames) Then sNames &= ","
            sNames &= grp.Column.Key
        Next

        m_Options.TableOptions.GroupingKeys = sNames
        UpdateRowsTable()
        FillStats()
        DataTableOptionsCommand.FromObject(m_Options.TableOptions).RecordProperty(DataTableOptionsCommand.Properties.
                                                                                  GroupingKeys)
    End Sub

    ''' <summary>
    ''' Groups the data grid by the given comma-separated keys. It exits when that grouping is
    ''' already active. Each key missing from the selected measurements is inserted at the front of
    ''' the list, so a column exists to group on.
    ''' </summary>
    Public Sub ActivateGroupingBy(ByVal measName As String)
        If m_Options.TableOptions.GroupingKeys = measName AndAlso TableOptions.EnableGrouping = True Then
            Exit Sub
        End If
        m_Options.TableOptions.GroupingKeys = measName
        For Each t As String In measName.Split(","c)
            If Not m_Options.SelMeasurements.ContainsMeas(t) Then
                m_Options.SelMeasurements.Insert(0, New MeasEntry(t))
                UpdateDataWindowsIfNecessary(m_Options, McMMData.enumSFDirtyFlags.sfdfMeasurementsList)
            End If
        Next
        ' If grouping is already on it is rebuilt; otherwise it is turned on through the
        ' EnableGrouping property.
        If TableOptions.EnableGrouping = True Then
            RefreshGrouping(True)
        Else
            EnableGrouping = True
        End If
        SetToolButtons(False)
        DataTableOptionsCommand.FromObject(m_Options.TableOptions).RecordProperty(DataTableOptionsCommand.Properties.
                                                                                  GroupingKeys)
    End Sub

    ''' <summary>
    ''' Groups by the single key mAnyClassName.
    ''' </summary>
    Private Sub GroupByClass() Handles MyBase.GroupByClassEvent
        ActivateGroupingBy("mAnyClassName")
    End Sub

    ''' <summary>
    ''' Groups by the single key mAnyParentName.
    ''' </summary>
    Private Sub GroupByParent() Handles MyBase.GroupByParentEvent
        ActivateGroupingBy("mAnyParentName")
    End Sub

    ''' <summary>
    ''' Runs after the panel closes. It drops the event subscription and, if the shared events still
    ''' exist, fires a PanelControls update so listeners notice the panel is gone.
    ''' </summary>
    Private Sub PanelTerminated1(ByVal mcApplication As McApplication) _
                                 Handles Me.AfterPanelTerminated
        mLocalEvents = Nothing
        If Not gLocalEvents Is Nothing Then
            gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls,
                                         Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)
        End If
    End Sub

    ''' <summary>
    ''' DataSet filled by m_MMData.Fill in FillGridHandler; it is Nothing while there is no data.
    ''' </summary>
    Private _ds As DataSet

    Public Function BoundDataSet() As DataSet
        Return _ds
    End Function

    ''' <summary>
    ''' Returns the per-feature values table, or Nothing when no DataSet is bound.
    ''' </summary>
    Public Function BoundDataTable() As DataTable
        If _ds Is Nothing Then Return Nothing
        Return _ds.Tables(_TableDataValues)
    End Function

    ''' <summary>
    ''' Rebuilds both grids from the current measurement data. With no data, both grids are unbound
    ''' and the statistics area is hidden. Otherwise it fills a new DataSet under a busy cursor with
    ''' progress, binds it, and then applies grouping, statistics, selection and tool buttons in
    ''' that order.
    ''' </summary>
    Public Sub FillGridHandler() Handles MyBase.FillGridEvent
        Dim bEmpty As Boolean = False
        m_AutoShowDataTableExecuted = False
        m_MMData = GetMD(Nothing, False)
        bEmpty = (m_MMData Is Nothing OrElse m_MMData.Count = 0)
        If GridEXData.RootTable Is Nothing Then GridEXData.RootTable = New GridEXTable()
        If bEmpty Then
            GridEXData.DataSource = Nothing
            _ds = Nothing
            GridEXData.RootTable.Columns.Clear()
            ExpandableSplitterStats.Visible = False
            GridEXStats.Visible = False
            GridEXStats.DataSource = Nothing
            EnableToolButtons()
            Exit Sub
        End If
        ' The data grid is hidden in statistics-only mode. The splitter shows only when both grids
        ' are visible.
        GridEXData.Visible = (Not (ShowStats AndAlso TableOptions.ShowStatisticsOnly))
        ExpandableSplitterStats.Visible = (ShowStats AndAlso GridEXData.Visible)
        GridEXStats.Visible = ShowStats
        CheckSplitterHeight()
        ' AllowChangeSel stays False until the grid is bound and grouped again.
        AllowChangeSel = False
        ' A grouped grid is hidden while its groups are rebuilt and shown again after
        ' RefreshGrouping.
        If TableOptions.EnableGrouping Then GridEXData.Visible = False

        _ds = New DataSet()
        With Application.SetBusyState(Interop.mcApplicationCursor.mcAppCursorBusy, True)
            .SetProgressInfo(My.Resources.UpdatingDataTable, Interop.mcProgressAllowCancel.mcProgressAllowCancel, 0, 100, 0)
            .SetProgress(5)

            m_MMData.Fill(_ds)
            .SetProgress(30)
            With GridEXData
                .SetDataBinding(_ds, _TableDataValues)
                SetDefaultsToGrid(GridEXData)
            End With
            .SetProgress(60)
            ' The old row map refers to rows of the previous binding, so it is dropped before
            ' RefreshGrouping builds a new one.
            m_TableRows = Nothing
            RefreshGrouping(TableOptions.EnableGrouping)
            If TableOptions.EnableGrouping Then GridEXData.Visible = True
            AllowChangeSel = True
            FillStats()
            .SetProgress(80)
            ' Selection is pushed to the grid only after grouping, because with groups the map
            ' built by RefreshGrouping gives the row positions.
            SetSelectionToRows()
            .SetProgress(90)
            SetToolButtons(True)

            EnableToolButtons()
            .Dispose()

        End With

    End Sub

    ''' <summary>
    ''' Prepares the bound table for export. It detaches the display formatter, fills every column
    ''' without rebuilding the row map, and commits the changes. OnAfterExport must follow to
    ''' restore formatting.
    ''' </summary>
    Friend Sub OnBeforeExport()
        RemoveHandler_FormattingRow()
        For Each col As Janus.Windows.GridEX.GridEXColumn In GridEXData.RootTable.Columns
            FillDataColumnEx(col, False)
        Next
        Dim dt As DataTable = BoundDataTable()
        dt.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Reattaches the row formatter removed by OnBeforeExport and repaints the grid with it.
    ''' </summary>
    Friend Sub OnAfterExport()
        AddHandler_FormattingRow()
        GridEXData.Refresh()
    End Sub

    ''' <summary>
    ''' Builds the statistics table per group, using only the first grouping level. It fills every
    ''' measurement column, clones the statistics table's schema, and adds a GroupingColumn typed
    ''' like the group column. Each group header then adds one row per statistic title, and the
    ''' statistics grid is grouped by the hidden GroupingColumn.
    ''' </summary>
    Private Sub UpdateGroupStatsTable()
        If m_MMData Is Nothing Then Exit Sub
        If GridEXData.RootTable.Groups.Count = 0 Then Exit Sub
        Dim dsD As DataSet = CType(GridEXData.DataSource, DataSet)
        If dsD Is Nothing Then Exit Sub
        Dim dtD As DataTable = dsD.Tables(_TableDataValues)
        Dim bNew As Boolean = False
        For Each col As GridEXColumn In GridEXData.RootTable.Columns
            If col.Key = _ColFeatureNameName Then Continue For
            bNew = bNew Or FillDataColumnEx(col, False)
        Next
        ' Changes are committed only if at least one column was newly filled by FillDataColumnEx.
        If bNew Then
            dtD.AcceptChanges()
        End If

        Dim grp As GridEXGroup = GridEXData.RootTable.Groups(0)
        ' Data columns other than the name column; cells 1..nCols of each statistics row take one
        ' value each, and cell nCols+1 is the grouping column added last.
        Dim nCols As Integer = dtD.Columns.Count - 1
        ' Clone the table to make sure it has required columns
        Dim dtS As DataTable = dtD.DataSet.Clone().Tables(_TableStatValues)
        Dim iCol As Integer
        Dim groupingColumn As DataColumn = dtS.Columns.Add("GroupingColumn", dtD.Columns(grp.Column.Key).DataType)
        groupingColumn.Caption = grp.Column.Caption
        Dim sfDataRow As DataRow
        dtS.BeginLoadData()
        Dim gridRows() As GridEXRow = GridEXData.GetRows()
        Dim rowStatsValuesRec As GridEXRow
        For Each rowStatsValuesRec In gridRows
            If rowStatsValuesRec.RowType = RowType.GroupHeader Then
                Dim collStats As New Collection
                ' One array of 10 statistic values is reused for every column of every group,
                ' which is why each result is cloned when it is stored below.
                Dim stats(9) As Double
                Dim groupValue As Object
                groupValue = rowStatsValuesRec.GroupValue
                For Each col As DataColumn In dtS.Columns
                    If col.ColumnName = _ColFeatureNameName Then Continue For
                    If col Is groupingColumn Then Continue For
                    Dim m As New MeasEntry(col.ColumnName)
                    ' Numeric measurements get CalcStats over the non-null child values. Other
                    ' columns get zeros, apart from entry 8, which holds the child record count.
                    If m_Options.IsMeasurementNumerical(m.MeasDBName) Then
                        Dim arr As ArrayList = New ArrayList, obj As Object
                        For Each rowValuesSFRec As GridEXRow In rowStatsValuesRec.GetChildRecords()
                            obj = rowValuesSFRec.Cells(col.ColumnName).Value
                            If Not IsDBNull(obj) Then
                                arr.Add(obj)
                            End If
                        Next
                        ' CalcStats sets NumValues to zero if NULL values are in the array
                        '   so don't clear this array after this call
                        m_MMData.CalcStats(arr.Count, arr.ToArray(), stats)
                    Else
                        Array.Clear(stats, 0, 9)
                        ' Upper bound plus one is the number of child records; for example, four
                        ' children give upper bound 3 and a count of 4.
                        stats(8) = rowStatsValuesRec.GetChildRecords.GetUpperBound(0) + 1
                    End If
                    ' Clone is required because stats is overwritten for the next column; without
                    ' it every stored entry would be the same array.
                    collStats.Add(CObj(stats.Clone), Nothing, Nothing, Nothing)
                Next

                For sfIdx As Integer = LBound(m_MMData.StatTitles) To UBound(m_MMData.StatTitles)
                    ' Statistic entries 6 and 7 are left out of the per-group table. In the
                    ' ungrouped table, SelectMinMax reads those rows as 1-based row numbers of the
                    ' minimum and maximum.
                    If Not (sfIdx = 7 OrElse sfIdx = 6) Then
                        sfDataRow = dtS.NewRow()
                        sfDataRow(0) = m_MMData.StatTitles(sfIdx)
                        For iCol = 1 To nCols
                            ' collStats is a 1-based VB Collection with one array per measured
                            ' column, in column order, so collStats(iCol)(sfIdx) is statistic
                            ' sfIdx of column iCol.
                            sfDataRow(iCol) = collStats(iCol)(sfIdx)
                        Next
                        sfDataRow(nCols + 1) = groupValue
                        dtS.Rows.Add(sfDataRow)
                    End If
                Next
            End If
        Next
        dtS.EndLoadData()
        With GridEXStats
            .SetDataBinding(dtS.DataSet, _TableStatValues)
            .ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            SetDefaultsToGrid(GridEXStats)
            .RootTable.Columns(groupingColumn.ColumnName).Visible = False
            .RootTable.Groups.Clear()
            .RootTable.Groups.Add(groupingColumn.ColumnName)
            .CellSelectionMode = CellSelectionMode.SingleCell
            .AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
            .HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
            .ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
            ResizeStatsColumns()
        End With
    End Sub


    ''' <summary>
    ''' Group statistics need both statistics options on and a data grid that has at least one
    ''' group.
    ''' </summary>
    Private Function CanGroupStats() As Boolean
        If TableOptions.ShowGroupStatistics = False OrElse TableOptions.ShowStatistics = False Then Return False
        If GridEXData.RootTable Is Nothing OrElse GridEXData.RootTable.Groups.Count <= 0 Then Return False
        Return True

    End Function

    ''' <summary>
    ''' Fills the statistics grid. Grouped statistics are used when CanGroupStats allows them;
    ''' otherwise the grid is bound to the statistics table of the data grid's DataSet. Nothing is
    ''' bound when the data grid has no DataSet.
    ''' </summary>
    Public Sub FillStats()
        If CanGroupStats() Then
            UpdateGroupStatsTable()
        Else
            Dim ds As DataSet = CType(GridEXData.DataSource, DataSet)
            If ds IsNot Nothing Then
                With GridEXStats
                    .SetDataBinding(ds, _TableStatValues)
                    ' IIf returns Object, so the enum value has to be converted back with CInt and
                    ' CType. Column headers are hidden in statistics-only mode.
                    .ColumnHeaders = CType(CInt(IIf(TableOptions.ShowStatisticsOnly, Janus.Windows.GridEX.InheritableBoolean.False, Janus.Windows.GridEX.InheritableBoolean.True)), Janus.Windows.GridEX.InheritableBoolean)
                    SetDefaultsToGrid(GridEXStats)
                    .RootTable.Groups.Clear()
                    .GroupTotals = GroupTotals.Never
                    .CellSelectionMode = CellSelectionMode.SingleCell
                    .RootTable.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
                    .HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
                    .ScrollBars = CInt(IIf(TableOptions.ShowStatisticsOnly, Janus.Windows.GridEX.ScrollBars.Both, Janus.Windows.GridEX.ScrollBars.Vertical))
                    ResizeStatsColumns()
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the measurement selection into the data grid. It clears the grid selection, then
    ''' adds each shown selected feature whose GlobalIndex is below the grid row count.
    ''' AllowChangeSel is False during this and is set True again on every normal exit path.
    ''' </summary>
    Public Overrides Sub SetSelectionToRows()
        On Error GoTo ErrH
        If m_MMData Is Nothing Then Exit Sub
        AllowChangeSel = False
        GridEXData.SelectedItems.Clear()

        If m_MMData.SelectedSubFeatures().Count = 0 OrElse m_MMData.Rows() = 0 Then
            AllowChangeSel = True
            Exit Sub
        End If
        Dim nLocalIndexValue As Long
        For Each subFeature As McMMSubFeature In m_MMData.SelectedSubFeatures
            nLocalIndexValue = subFeature.GlobalIndex
            If subFeature.Show AndAlso nLocalIndexValue < GridEXData.RowCount Then
                ' Without a row map, the feature index is used as the grid position. With a map,
                ' the position comes from the mapped row, and a negative position, meaning the row
                ' is not displayed, is skipped.
                If m_TableRows Is Nothing Then
                    GridEXData.SelectedItems.Add(CInt(nLocalIndexValue))
                ElseIf m_TableRows.ContainsKey(CInt(nLocalIndexValue)) Then
                    Dim nPos As Integer = m_TableRows(CInt(nLocalIndexValue)).Position()
                    If nPos >= 0 Then
                        GridEXData.SelectedItems.Add(nPos)
                    End If
                End If
                ' When the first item is added it also becomes the current row; later additions
                ' leave the current row alone.
                If GridEXData.SelectedItems.Count = 1 Then GridEXData.Row = GridEXData.SelectedItems.Item(0).Position
            End If
        Next
        AllowChangeSel = True
        Exit Sub
ErrH:
        g_pApp.ShowError("Error in procedure SetSelectionToRows of User Control DataTable",
                         Err)
    End Sub

    Private Sub mLocalEvents_UpdateData(ByVal Flag As Globals.eChangeFlags,
                                        ByVal DataFrom As Globals.eSource, ByVal DirtyFlags As McMMData.enumSFDirtyFlags) _
                                        Handles mLocalEvents.UpdateData
        'This call must provide only the pointer, without creating a collection
        m_MMData = GetMD(Nothing, False)

        ' Flags that share a bit with 9 refill the grid when the dirty flags mark the table as
        ' stale. ToolButtons flags only reset the toolbar. Flags that share a bit with 6 resync
        ' the selection.
        If (Flag And 9) <> 0 Then
            If (DirtyFlags And McMMData.enumSFDirtyFlags.sfdfMaskDataTableStale) Then
                FillGrid()
            ElseIf (DirtyFlags And McMMData.enumSFDirtyFlags.sfdfLineProperties) Then
                'if line properties change, just refresh the table
                GridEXData.Refresh()
            End If
        ElseIf (Flag And Globals.eChangeFlags.ToolButtons) Then
            SetToolButtons(True)
        ElseIf (Flag And 6) <> 0 Then
            ' Selection changes that came from this table are not pushed back, since the grid
            ' already shows them.
            If DataFrom <> Globals.eSource.DataTable Then
                SetSelectionToRows()
                EnableToolButtons()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Formats each data row as it loads. Group headers get a formatted caption. A record row is
    ''' drawn from its sub-feature: the class icon goes in the first cell, the measurement values
    ''' are formatted into the other cells, and the cell of the feature type's default measurement
    ''' gets the active-feature colour. Nothing is done while the data is busy or table updates are
    ''' suppressed.
    ''' </summary>
    Private Sub GridEXData_FormattingRow(ByVal sender As Object,
                                         ByVal e As RowLoadEventArgs) _
                                         Handles MyBase.DataFormattingRow
        If m_MMData Is Nothing Then Exit Sub
        If m_MMData.m_Busy Then Exit Sub
        If m_IgnoreDataTableUpdate Then Exit Sub
        Dim row As GridEXRow = e.Row
        Dim cell As GridEXCell
        Dim i As Integer
        If Not row.Group Is Nothing Then
            row.GroupCaption = Globals.FormatGroupCaption(row,
                                                  False, True, True)
        End If
        If row.Cells.Count <= 0 Then Exit Sub
        Dim j As Integer
        j = row.RowIndex
        If j < 0 Then Exit Sub
        ' A RowIndex past the end of the sub-features falls back to feature 0 rather than failing.
        If j >= m_MMData.SubFeatures.Count Then j = 0
        Dim feature As McMMSubFeature
        feature = m_MMData.SubFeature(j)
        If feature Is Nothing Then Exit Sub
        Dim dt As DataTable = BoundDataTable()
        Dim colName As DataColumn = dt.Columns(_ColFeatureNameName)
        Dim rowValueColRec As DataRow = dt.Rows(j)
        ' Feature names are written into the bound table lazily, only where that cell is still
        ' null.
        If rowValueColRec.IsNull(colName) Then
            rowValueColRec(colName) = feature.Name
        End If


        cell = row.Cells(0)
        cell.Image = CType(m_Options.Classes(feature.SfClass).Icon, System.Drawing.Image)
        Dim m As MeasEntry
        Dim iCol As MeasTypeIndex
        For i = 1 To row.Cells.Count - 1
            cell = row.Cells(i)
            m = New MeasEntry(cell.Column.Key)
            ' Cell text comes from the feature's own value for the column's measurement, not from
            ' the bound DataTable cell.
            cell.Text = m_Options.FormatNumbers(feature(m), m.MeasDBName)
            iCol = GetsfTypeIndex(feature.FeatureType)
            If m_Options(iCol).CombinedName = m.CombinedName Then
                If cell.FormatStyle Is Nothing Then _
                    cell.FormatStyle = New GridEXFormatStyle
                If m_mcColorScheme IsNot Nothing Then _
                    cell.FormatStyle.BackColor = _
                     m_mcColorScheme.PreferredColors(
                      IQL.Application.McColorScheme.McPreferredColors.DisplayActiveSubFeature)
            End If
        Next 'i
    End Sub

    ''' <summary>
    ''' Formats the statistics cells by their column's measurement. Group header rows and the title
    ''' cell at index 0 are left as they are.
    ''' </summary>
    Private Sub GridEXStats_FormattingRow(ByVal sender As Object,
                                          ByVal e As RowLoadEventArgs) _
                                          Handles MyBase.StatsFormattingRow
        Dim i As Integer
        Dim row As GridEXRow = e.Row
        Dim cell As GridEXCell
        If Not row.Group Is Nothing Then Exit Sub
        Dim colKey As String
        For i = 1 To row.Cells.Count - 1
            cell = e.Row.Cells(i)
            colKey = cell.Column.Key
            cell.Text = m_Options.FormatNumbers(cell.Value, colKey)
        Next 'i

    End Sub

    ''' <summary>
    ''' Adds a record row to m_TableRows under its RowIndex. For a group header it recurses into the
    ''' child rows, so records under nested groups are all collected.
    ''' </summary>
    Private Sub AddRowToDict(ByVal t As RowDict,
                             ByVal row As Janus.Windows.GridEX.GridEXRow)
        If row.RowType = Janus.Windows.GridEX.RowType.Record Then
            m_TableRows.Add(row.RowIndex, row)
        ElseIf row.RowType = Janus.Windows.GridEX.RowType.GroupHeader _
            Then
            Dim rows() As GridEXRow = row.GetChildRows()
            If IsArray(rows) Then
                Dim rowValues As GridEXRow
                For Each rowValues In rows
                    AddRowToDict(t, rowValues)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills one measurement column of the bound table on first use and marks it with a Tag of 1.
    ''' It returns False when the column was already filled and True otherwise. A Nothing tag does
    ''' not equal 1, so a new column counts as unfilled.
    ''' </summary>
    Friend Function FillDataColumnEx(ByVal col As GridEXColumn,
                                     Optional ByVal bUpdate As Boolean = True) As Boolean
        Try
            Dim dt As DataTable = BoundDataTable()
            Dim sMeasName As String = col.Key
            If (CObj(col.Tag) = 1) Then
                Return False
            End If
            m_MMData.FillDataColumn(dt, sMeasName, bUpdate)
            col.Tag = 1
            ' With bUpdate, a missing row map is rebuilt after the fill. Export and group
            ' statistics pass False to skip this.
            If bUpdate AndAlso m_TableRows Is Nothing Then
                UpdateRowsTable()
            End If
        Catch ex As Exception
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Makes sure the clicked column holds data before the grid acts on the header click.
    ''' </summary>
    Private Sub GridEXData_ColumnHeaderClick(ByVal sender As Object,
                                             ByVal e As ColumnActionEventArgs) _
                                             Handles MyBase.DataColumnHeaderClick
        FillDataColumnEx(e.Column, True)

    End Sub

    ''' <summary>
    ''' Handles the base class's request to fill one column, with the row-map update turned on.
    ''' </summary>
    Private Sub McMMDataTable_FillDataColumnEvent(ByVal col As GridEXColumn) Handles MyBase.FillDataColumnEvent
        FillDataColumnEx(col, True)
    End Sub

    ''' <summary>
    ''' Runs the named application command to hide the selected features; it does nothing when there
    ''' is no data.
    ''' </summary>
    Private Sub ButtonItemHideSel_Click() _
        Handles MyBase.HideSelected
        If m_MMData Is Nothing Then
            Exit Sub
        End If
        g_pApp.Commands("Measure.Measurements.HideSelected").Execute()
    End Sub

    ''' <summary>
    ''' Runs the named application command to show the selected features; it does nothing when there
    ''' is no data.
    ''' </summary>
    Private Sub ButtonItemShowSel_Click() _
        Handles MyBase.ShowSelected
        If m_MMData Is Nothing Then
            Exit Sub
        End If
        g_pApp.Commands("Measure.Measurements.ShowSelected").Execute()
    End Sub

    ''' <summary>
    ''' Runs the named application command to show all features; it does nothing when there is no
    ''' data.
    ''' </summary>
    Private Sub ButtonItemShowAll_Click() _
        Handles MyBase.ShowAll
        If m_MMData Is Nothing Then
            Exit Sub
        End If
        g_pApp.Commands("Measure.Measurements.ShowAll").Execute()
    End Sub

    ''' <summary>
    ''' Saves the measurements through SaveMeasurementsCommand when data exists.
    ''' </summary>
    Private Sub ButtonItemExport_Click() _
        Handles MyBase.SaveData
        If m_MMData Is Nothing Then
            Exit Sub
        End If
        Dim cmd As New SaveMeasurementsCommand()
        cmd.Execute()
        cmd = Nothing
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, Import creates the data object when it is missing by calling
    ''' GetMD with True, and stops only if that also returns Nothing.
    ''' </summary>
    Private Sub ButtonItemImport_Click() Handles MyBase.LoadData
        If m_MMData Is Nothing Then
            m_MMData = GetMD(Nothing, True)
            If m_MMData Is Nothing Then Exit Sub
        End If
        Dim cmd As New OpenMeasurementsCommand()
        cmd.Execute()
        cmd = Nothing
    End Sub

    ''' <summary>
    ''' Sends the clicked feature's name to SetAsXAxisCommand, but only for features whose type has
    ''' the line bit.
    ''' </summary>
    Private Sub mSetAsXAxis_Click(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) _
                                  Handles mSetAsXAxis.Click
        Try
            If mMenuRow >= 0 Then
                Dim subFeature As McMMSubFeature
                subFeature = m_MMData.SubFeature(mMenuRow)
                If (subFeature.FeatureType And McMMSubFeature.mcmmsfTypes.mcmmsfLine) = 0 Then Exit Sub
                Dim cmd As New SetAsXAxisCommand()
                cmd.FeatureName = subFeature.Name
                cmd.Execute()
                cmd = Nothing
            End If
        Catch ex As Exception
            g_pApp.ShowError("Error in procedure mSetAsXAxis_Click of User Control DataTable",
                             ex)
        End Try
    End Sub

    ''' <summary>
    ''' Collapsing first collapses every level recursively. It then calls Globals.CollapseGroupRows
    ''' with False, non-recursively, once per grouping key after the first; for example, keys
    ''' "A,B,C" give upper bound 2 and so two such calls. Expanding is a single recursive call.
    ''' </summary>
    Private Sub CollapseGroupRows(ByVal grid As GridEX,
                                  ByVal bCollapseElseExpand As Boolean)
        If bCollapseElseExpand Then 'Collapse
            'collapse the upper levels
            Globals.CollapseGroupRows(grid, bCollapseElseExpand, True)
            Dim nLevels As Integer = TableOptions.GroupingKeys.Split(","c).GetUpperBound(0)
            Dim i As Integer

            For i = 1 To nLevels
                Globals.CollapseGroupRows(grid, False, False)
            Next
        Else 'Expand
            Globals.CollapseGroupRows(grid, bCollapseElseExpand, True)
        End If
    End Sub

    ''' <summary>
    ''' The four data-grid collapse and expand handlers differ only in Collapse and Recursive, and
    ''' all set UseStatistics to False.
    ''' </summary>
    Private Sub mExpandAll_Click(ByVal sender As System.Object,
                                 ByVal e As System.EventArgs) _
                                 Handles mExpandAll.Click
        Dim cmd As New CollapseExpandCommand()
        cmd.UseStatistics = False
        cmd.Collapse = False
        cmd.Recursive = True
        cmd.Execute()
        cmd = Nothing
    End Sub

    Private Sub mExpandOne_Click(ByVal sender As System.Object,
                                 ByVal e As System.EventArgs) _
                                 Handles mExpandOne.Click
        Dim cmd As New CollapseExpandCommand()
        cmd.UseStatistics = False
        cmd.Collapse = False
        cmd.Recursive = False
        cmd.Execute()
        cmd = Nothing
    End Sub

    Private Sub mCollapseAll_Click(ByVal sender As System.Object,
                                   ByVal e As System.EventArgs) _
                                   Handles mCollapseAll.Click
        Dim cmd As New CollapseExpandCommand()
        cmd.UseStatistics = False
        cmd.Collapse = True
        cmd.Recursive = True
        cmd.Execute()
        cmd = Nothing
    End Sub

    Private Sub mCollapseOne_Click(ByVal sender As System.Object,
                               ByVal e As System.EventArgs) Handles mCollapseOne.Click
        Dim cmd As New CollapseExpandCommand()
        cmd.UseStatistics = False
        cmd.Collapse = True
        cmd.Recursive = False
        cmd.Execute()
        cmd = Nothing
    End Sub

    ''' <summary>
    ''' The two handlers named with a 2 set UseStatistics to True and always act recursively.
    ''' </summary>
    Private Sub mExpandAll2_Click(ByVal sender As System.Object,
                                 ByVal e As System.EventArgs) _
                                 Handles mExpandAll2.Click
        Dim cmd As New CollapseExpandCommand()
        cmd.UseStatistics = True
        cmd.Collapse = False
        cmd.Recursive = True
        cmd.Execute()
        cmd = Nothing
    End Sub

    Private Sub mCollapseAll2_Click(ByVal sender As System.Object,
                                    ByVal e As System.EventArgs) _
                                    Handles mCollapseAll2.Click
        Dim cmd As New CollapseExpandCommand()
        cmd.UseStatistics = True
        cmd.Collapse = True
        cmd.Recursive = True
        cmd.Execute()
        cmd = Nothing
    End Sub

    ''' <summary>
    ''' Mirrors a column move in the data grid into the order of SelMeasurements. It finds the
    ''' column now just after the moved one and reinserts the moved measurement before that
    ''' successor. With no successor the measurement is appended. Columns that are not selected
    ''' measurements change nothing.
    ''' </summary>
    Private Sub GridEXData_ColumnMoved(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) _
                                       Handles MyBase.DataColumnMoved
        If m_IgnoreDataTableUpdate Then Exit Sub
        Dim sName As String = e.Column.Key

        Dim SelI As Integer = e.Column.Position

        Dim [mE] As New MeasEntry(sName)
        Dim sNameSuccessor As String

        sNameSuccessor = ""
        If GridEXData.RootTable.Columns.Count - 1 > SelI Then
            Dim selCol As GridEXColumn
            For Each selCol In GridEXData.RootTable.Columns
                If selCol.Position = SelI + 1 Then
                    sNameSuccessor = selCol.Key
                    Exit For
                End If
            Next
        End If
        Dim iPos, iPosSuccessor As Integer
        If m_Options.SelMeasurements.ContainsMeas(sName) Then
            If sNameSuccessor.Length > 0 Then
                iPos = m_Options.SelMeasurements.IndexOfMeas(sName)
                iPosSuccessor = m_Options.SelMeasurements.IndexOfMeas(
                 sNameSuccessor)
                m_Options.SelMeasurements.RemoveMeas(sName)
                ' Removing an earlier entry shifts the successor down one place. For example, in
                ' [A,B,C,D], moving A before D gives iPos 0 and iPosSuccessor 3; after removal the
                ' list is [B,C,D], and inserting at 2 gives [B,C,A,D].
                If iPos < iPosSuccessor Then
                    m_Options.SelMeasurements.Insert(iPosSuccessor - 1, [mE])
                Else
                    m_Options.SelMeasurements.Insert(iPosSuccessor, [mE])
                End If
            Else
                'We are at the last position:
                m_Options.SelMeasurements.RemoveMeas(sName)
                m_Options.SelMeasurements.Add([mE])
            End If
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.SelMeasurements)
        End If
    End Sub

    ''' <summary>
    ''' Stores and records the scroll-to-object option from the menu's check state.
    ''' </summary>
    Private Sub mScrollToObject_Click(ByVal sender As System.Object,
                                      ByVal e As System.EventArgs) _
                                      Handles mScrollToObject.Click

        If m_IgnoreButtonChange Then Exit Sub
        m_Options.ScrollToObject = mScrollToObject.Checked
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.ScrollToObject)
    End Sub

    ''' <summary>
    ''' Rebuilds the Show All submenu each time it opens, with one item per class. Each item's Tag
    ''' holds the class value that ShowClassClick reads.
    ''' </summary>
    Private Sub ButtonItemShowAll_PopupOpen(ByVal sender As Object,
                                            ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) _
                                            Handles ButtonItemShowAll.PopupOpen
        ButtonItemShowAll.SubItems.Clear()
        Dim t As DevComponents.DotNetBar.ButtonItem
        For Each classDescr As MMClassDescr In m_Options.Classes.Items.Values
            t = New DevComponents.DotNetBar.ButtonItem()
            t.Text = My.Resources.sShow & " " & classDescr.DisplayName
            t.Image = CType(classDescr.Icon, System.Drawing.Image)
            t.Tag = classDescr.Value
            AddHandler t.Click, AddressOf ShowClassClick
            ButtonItemShowAll.SubItems.Add(t)
        Next
    End Sub

    ''' <summary>
    ''' Shows the features of the class stored in the clicked item's Tag, using a ShowClass command
    ''' created for the active document. Negative class values and missing data are ignored.
    ''' </summary>
    Private Sub ShowClassClick(ByVal sender As Object,
                               ByVal e As EventArgs)
        Dim CID As Integer = CInt(sender.Tag)
        If CID < 0 Then Exit Sub
        If m_MMData Is Nothing Then Exit Sub
        Dim c As ShowMeasurementsCommand
        c = CType(g_pApp.Commands("Measure.Measurements.ShowClass").Instantiate(),
                  ShowMeasurementsCommand)
        c.Input.Value = g_pApp.ActiveDocument
        c.FeatureClass = CID
        c.Execute()
        c = Nothing
    End Sub

    ''' <summary>
    ''' Stores and records the short-names option, then refills the grid so the change takes effect.
    ''' </summary>
    Private Sub mUseShortNames_Click(ByVal sender As System.Object,
                                     ByVal e As System.EventArgs) _
                                     Handles mUseShortNames.Click
        If m_IgnoreButtonChange Then Exit Sub
        m_Options.UseShortNames = mUseShortNames.Checked
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.UseShortNames)
        FillGrid()
    End Sub

    ''' <summary>
    ''' The Delete key runs the named delete command.
    ''' </summary>
    Private Sub McMMDataTable_DeleteKeyEvent() Handles MyBase.DeleteKeyEvent
        g_pApp.Commands("Measure.Measurements.Delete").Execute()
    End Sub

    ''' <summary>
    ''' Records both statistics options together, since either one may have changed.
    ''' </summary>
    Private Sub McMMDataTable_ShowStatsChanged() Handles MyBase.ShowStatsChanged
        DataTableOptionsCommand.FromObject(TableOptions).RecordProperty(DataTableOptionsCommand.Properties.ShowStatistics)
        DataTableOptionsCommand.FromObject(TableOptions).RecordProperty(DataTableOptionsCommand.Properties.ShowStatisticsOnly)
    End Sub

    ''' <summary>
    ''' Copies the grids to the clipboard. The data grid is left out in statistics-only mode, and
    ''' the statistics grid is included only when statistics are shown.
    ''' </summary>
    Private Sub McMMDataTable_SendToClipboardEvent() Handles MyBase.SendToClipboardEvent
        Dim sendCmd As New SendToClipboardCommand
        sendCmd.DataGrid = CType(IIf(TableOptions.ShowStatistics AndAlso TableOptions.ShowStatisticsOnly, Nothing, GridEXData), Janus.Windows.GridEX.GridEX)
        sendCmd.StatsGrid = CType(IIf(TableOptions.ShowStatistics, GridEXStats, Nothing), Janus.Windows.GridEX.GridEX)
        sendCmd.StatisticsOnly = TableOptions.ShowStatisticsOnly
        sendCmd.UseStatistics = TableOptions.ShowStatistics
        sendCmd.Execute()
        sendCmd = Nothing
    End Sub

    ''' <summary>
    ''' Same selection of grids as the clipboard export, except that the statistics grid is chosen
    ''' by ShowStats rather than by the ShowStatistics option.
    ''' </summary>
    Private Sub McMMDataTable_SaveTablesEvent() Handles MyBase.SaveTablesEvent
        Dim sendTblCmd As New SaveTablesCommand
        sendTblCmd.DataGrid = CType(IIf(TableOptions.ShowStatistics AndAlso TableOptions.ShowStatisticsOnly, Nothing, GridEXData), Janus.Windows.GridEX.GridEX)
        sendTblCmd.StatsGrid = CType(IIf(ShowStats, GridEXStats, Nothing), Janus.Windows.GridEX.GridEX)
        sendTblCmd.UseStatistics = TableOptions.ShowStatistics
        sendTblCmd.StatisticsOnly = TableOptions.ShowStatisticsOnly
        sendTblCmd.Execute()
        sendTblCmd = Nothing
    End Sub

    ''' <summary>
    ''' Sends the grids to Excel, choosing them the same way as the clipboard export.
    ''' </summary>
    Private Sub McMMDataTable_SendDataToExcel() Handles MyBase.SendDataToExcel
        Dim sendCmd As New SendToExcelCommand
        sendCmd.DataGrid = CType(IIf(TableOptions.ShowStatistics AndAlso TableOptions.ShowStatisticsOnly, Nothing, GridEXData), Janus.Windows.GridEX.GridEX)
        sendCmd.StatsGrid = CType(IIf(TableOptions.ShowStatistics, GridEXStats, Nothing), Janus.Windows.GridEX.GridEX)
        sendCmd.UseStatistics = TableOptions.ShowStatistics
        sendCmd.StatisticsOnly = TableOptions.ShowStatisticsOnly
        sendCmd.Execute()
        sendCmd = Nothing
    End Sub

    Private Sub McMMDataTable_FillStatsEvent() Handles MyBase.FillStatsEvent
        FillStats()
    End Sub

    ''' <summary>
    ''' Records the group-statistics option and refills the statistics grid in its new mode.
    ''' </summary>
    Private Sub McMMDataTable_ShowGroupStatisticsChangedEvent() Handles MyBase.ShowGroupStatisticsChangedEvent
        DataTableOptionsCommand.FromObject(TableOptions).RecordProperty(DataTableOptionsCommand.Properties.ShowGroupStatistics)
        FillStats()
    End Sub

    ''' <summary>
    ''' Sets up per-group statistics. It ensures the mean of RgnPercentParentArea is a selected
    ''' measurement, groups by class, turns group statistics on, and shows statistics. The flag
    ''' below is True when group statistics were off beforehand, and only then are the tool buttons
    ''' refreshed.
    ''' </summary>
    Friend Sub SetupGroupStats()
        If m_MMData Is Nothing Then Exit Sub
        If m_Options.SelMeasurements.ContainsMeas(eMeasures.RgnPercentParentArea) = False Then
            m_Options.SelMeasurements.Add(New MeasEntry(eMeasures.RgnPercentParentArea, mcmmStatField.Mean, -1))
            m_MMData.UpdateDataTable(McMMData.enumSFDirtyFlags.sfdfAll)
        End If


        ActivateGroupingBy("mAnyClassName")
        Dim bGroupStatsAlreadyOn As Boolean = Not (TableOptions.ShowGroupStatistics)

        TableOptions.ShowGroupStatistics = True

        ' Turning ShowStats on is left to handle the refill; when statistics are already visible,
        ' FillStats is called directly.
        If ShowStats = False Then
            ShowStats = True
        Else
            FillStats()
        End If
        If bGroupStatsAlreadyOn Then SetToolButtons(False)
    End Sub

    ''' <summary>
    ''' Runs SetupGroupStatsCommand on the engine's active image.
    ''' </summary>
    Private Sub McMMDataTable_SetupGroupStatistics() Handles MyBase.SetupGroupStatistics
        Dim cmd As New SetupGroupStatsCommand
        cmd.Input.Value = DirectCast(g_pApp, QuavoFen.IQL.Application.McEngineWrapper).ActiveImage
        cmd.Execute()
        cmd = Nothing
    End Sub

    ''' <summary>
    ''' Records the grid's sort as a SortTableCommand using only the first sort key. With no keys,
    ''' no column is set. The command is recorded, not executed.
    ''' </summary>
    Private Sub McMMDataTable_SortKeysChangedEvent(ByVal sortKeys As GridEXSortKeyCollection) Handles MyBase.SortKeysChangedEvent
        Dim sortKey As GridEXSortKey
        Dim cmd As New SortTableCommand
        If sortKeys.Count > 0 Then
            sortKey = sortKeys(0)
            cmd.ColumnName = sortKey.Column.Key
            cmd.Ascending = (sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending)
        End If
        cmd.Input.Value = g_ActiveImage(False)
        cmd.Record()
        cmd = Nothing
    End Sub

    ''' <summary>
    ''' Selects the feature behind a minimum or maximum statistic in the ungrouped statistics grid.
    ''' Clicking row 2 or 6 reads row 6, and row 3 or 7 reads row 7; those rows hold 1-based row
    ''' numbers. For example, a value of 5 selects data row 4, and Data_SelectionChanged then pushes
    ''' that selection to the data.
    ''' </summary>
    Private Sub McMMDataTable_SelectMinMax(ByVal grid As Janus.Windows.GridEX.GridEX, ByVal col As Janus.Windows.GridEX.GridEXColumn, ByVal row As Janus.Windows.GridEX.GridEXRow) Handles MyBase.SelectMinMax
        Dim bGrouping As Boolean = (grid.RootTable.Groups.Count > 0)
        If bGrouping Then Exit Sub
        If col Is Nothing Then Exit Sub

        Dim sColName As String = col.Key

        Dim bMin, bMax As Boolean
        If sColName = _ColFeatureNameName Then
            Exit Sub
        End If

        Dim nRow As Integer = row.RowIndex
        bMin = (nRow = 2 Or nRow = 6)
        bMax = (nRow = 3 Or nRow = 7)
        If bMin = False AndAlso bMax = False Then Exit Sub
        Dim nNewSel As Integer

        nNewSel = -1
        If bMin Then
            nNewSel = CInt(grid.GetRows()(6).Cells(sColName).Value)
        End If
        If bMax Then
            nNewSel = CInt(grid.GetRows()(7).Cells(sColName).Value)
        End If

        ' A value of 0 or less selects nothing.
        If nNewSel > 0 Then
            nNewSel = nNewSel - 1
            If nNewSel < m_MMData.SubFeatures.Count - 1 Then
                GridEXData.SelectedItems.Clear()
                GridEXData.SelectedItems.Add(nNewSel)
                Data_SelectionChanged(GridEXData, New EventArgs())
            End If
        End If
    End Sub
End Class
