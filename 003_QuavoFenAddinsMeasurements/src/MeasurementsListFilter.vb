' Lets the user pick measurements from a grouped list of available measurements, filtered by
' category and type, and add them to a second list whose entries can act as range filters. Changes
' are written into the selected-measurements collection and the options'
' Segmentation.FilterRanges. On load and each time the control becomes visible, FillGrid fills the
' combos and then rebuilds both grid tables from those collections. Every add, remove, clear or
' range change rebuilds the tables rather than editing rows in place, and it sets the
' measurements-list dirty flag. When the control is hidden, that flag decides whether option
' commands are recorded and MeasurementListChanged is raised. m_IgnoreListChange keeps selection
' events from updating the buttons while a grid is being rebound.
Imports Janus.Windows.GridEX
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Features.Measurement

<System.Runtime.InteropServices.ComVisible(False)> _
Public Class MeasurementsListFilter
    ''' <summary>
    ''' Descriptors for the category combo, kept in the same order as its items, so
    ''' ComboBoxExCat.SelectedIndex indexes this list directly; BuildMeasCatTable rebuilds it.
    ''' </summary>
    Private m_MeasCategories As New ArrayList
    ''' <summary>
    ''' Descriptors for the type combo, built in the order of BasicTypes and indexed by
    ''' ComboBoxExTypes.SelectedIndex.
    ''' </summary>
    Private m_MeasTypes As New ArrayList
    ''' <summary>
    ''' Bit mask of the chosen category. The starting value -1 has every bit set, so until a
    ''' category is chosen any measurement with a category bit passes the test in
    ''' FillAvailableMeasurementsList.
    ''' </summary>
    Private m_MeasCategoriesInt As Integer = -1
    ''' <summary>
    ''' Type value compared with the GlobalMeasCategories cases in FillAvailableMeasurementsList; a
    ''' value that matches none of those cases applies no type filter.
    ''' </summary>
    Private m_MeasTypesInt As Integer = -1
    ''' <summary>
    ''' Set while a grid is being rebound, so that SelectionChanged events raised during rebinding
    ''' do not run EnableControls on a half-built grid. The fill methods clear it and then call the
    ''' handler once themselves.
    ''' </summary>
    Private m_IgnoreListChange As Boolean
    ''' <summary>
    ''' Last chosen combo positions. FillCategories restores them on every refill, so the chosen
    ''' category and type survive hiding and reshowing the control.
    ''' </summary>
    Private m_ActiveCatIndex As Integer = 0
    Private m_ActiveTypeIndex As Integer = 0
    ''' <summary>
    ''' True adds Minimum and Maximum columns and treats the lower grid as a filter list; set
    ''' through SetDialogType.
    ''' </summary>
    Private m_bFiltersElseMeas As Boolean = True
    Private m_TTBusy As Boolean
    ''' <summary>
    ''' One combo entry. Flag is the value returned by Globals.GetCategoryByIndex, Name is the combo
    ''' text and Descr the tooltip body; Active is set to False when the entry is built.
    ''' </summary>
    Private Class CategoryDescriptor
        Public Flag As Integer
        Public Active As Boolean
        Public Name As String
        Public Descr As String
    End Class
    ''' <summary>
    ''' Chooses which end of a filter range SetRangeByKey fills from the selected objects: the
    ''' lowest value, the highest value, or both ends with a percentage margin.
    ''' </summary>
    Private Enum eFilterFromObject
        effoMinimum
        effoMaximum
        effoRange
    End Enum
#Region "GridEx Column keys"
    ''' <summary>
    ''' Column keys of the available-measurements table. ID and MeasurementID form the parent/child
    ''' link of its group tree, and NameForDB is the key into AvailableMeasurements. In the filters
    ''' table the NameForDB column holds the combined name instead.
    ''' </summary>
    Private colNameForDB As String = "NameForDB"
    Private colID As String = "ID"
    Private colMeasurementID As String = "MeasurementID"
    Private colMeasurementName As String = "MeasurementName"
    ''' <summary>
    ''' False hides the Filter, Minimum and Maximum columns and cuts the panel caption at its first
    ''' '/'. ShowLabelControls sets whether the label button is shown and whether the label badge is
    ''' drawn on cartoons.
    ''' </summary>
    Public ShowFilters As Boolean = True
    Public ShowLabelControls As Boolean = True
#End Region

#Region "Options and Task variables"
    ''' <summary>
    ''' Popup item that hosts this control, if there is one. When it is set, ButtonX1 collapses it
    ''' instead of hiding the parent, and its ExpandChange event triggers the height check.
    ''' </summary>
    Private WithEvents m_ParentButton As DevComponents.DotNetBar.BaseItem

#End Region

    ''' <summary>
    ''' Set after the first FillGrid in Load; VisibleChanged does nothing until then.
    ''' </summary>
    Private m_Loaded As Boolean

    ''' <summary>
    ''' Private shorthand for Options, used throughout the class.
    ''' </summary>
    Private ReadOnly Property m_OptionsLoc() As McMMOptions
        Get
            Return Options
        End Get
    End Property
    Private _Options As McMMOptions
    Public Property Options() As McMMOptions
        Get
            ' Outside the designer, a missing options object is taken from gManualMeasurements on
            ' first read.
            If Not Me.DesignMode AndAlso _Options Is Nothing Then
                _Options = gManualMeasurements.Options
            End If
            Return _Options
        End Get
        Set(ByVal Value As McMMOptions)
            _Options = Value
            ' Assigning options also points the available and selected collections at the new
            ' options' collections.
            If Not Me.DesignMode AndAlso _Options IsNot Nothing Then
                m_AvailableMeasurements = _Options.AllMeasurements
                m_SelectedMeasurements = _Options.SelMeasurements
            End If
        End Set
    End Property

    ''' <summary>
    ''' Chooses filter mode (True) or plain measurement-list mode, and sets the popup item that
    ''' hosts the control. The mode takes effect at the next fill of the grids.
    ''' </summary>
    Friend Sub SetDialogType(ByVal bFiltersElseMeas As Boolean, ByVal ParentButton As DevComponents.DotNetBar.BaseItem)
        m_bFiltersElseMeas = bFiltersElseMeas
        Me.m_ParentButton = ParentButton
    End Sub

#Region "Filters Operations"

    ''' <summary>
    ''' Type values offered in the type combo. If the list is still empty when BuildMeasCatTable
    ''' runs, InitMeasurementTypes fills it with six defaults. A list passed to SetMeasurementTypes
    ''' skips that step, including its reset of the collections and of CategoriesOfAll.
    ''' </summary>
    Dim BasicTypes As New ArrayList()
    Public Sub SetMeasurementTypes(ByVal mTypes As ArrayList)
        BasicTypes = mTypes
    End Sub

    Private m_AvailableMeasurements As DescrCollection      'this is updated by main CMainMeasurements object
    Public Property AvailableMeasurements() As DescrCollection
        Get
            Return m_AvailableMeasurements
        End Get
        Set(ByVal Value As DescrCollection)
            m_AvailableMeasurements = Value
        End Set
    End Property
    ''' <summary>
    ''' The collection that the add, remove and clear operations change directly and that
    ''' FillFiltersTable lists.
    ''' </summary>
    Private m_SelectedMeasurements As MeasCollection
    Public Property SelectedMeasurements() As MeasCollection
        Get
            Return m_SelectedMeasurements
        End Get
        Set(ByVal Value As MeasCollection)
            m_SelectedMeasurements = Value
        End Set
    End Property
    ''' <summary>
    ''' Type bit mask a measurement must share when the type combo is on the All entry;
    ''' InitMeasurementTypes resets it to mcmmsfAny.
    ''' </summary>
    Private m_CategoriesOfAll As McMMSubFeature.mcmmsfTypes
    Public Property CategoriesOfAll() As McMMSubFeature.mcmmsfTypes
        Get
            Return m_CategoriesOfAll
        End Get
        Set(ByVal Value As McMMSubFeature.mcmmsfTypes)
            m_CategoriesOfAll = Value
        End Set
    End Property
#End Region

#Region "Enable/disable Controls form selection change on the list ind groups"
    ''' <summary>
    ''' A measurement gets a filter range added automatically only when its default range is not a
    ''' single point. For example, a default range of 0 to 0 gives False, and 0 to 10 gives True.
    ''' </summary>
    Private Function CanBeFilter(ByVal key As MeasEntry) As Boolean
        Dim md As MeasDescriptor = m_AvailableMeasurements.Item(key.MeasDBName)
        Return Not (md.DefaultRange.Start = md.DefaultRange.End)
    End Function

    ''' <summary>
    ''' Rebuilds the available list as a flat table in which group header rows and measurement rows
    ''' are linked by row numbers, then rebinds the grid through SetupMeasList.
    ''' </summary>
    Private Sub FillAvailableMeasurementsList()
        m_IgnoreListChange = True

        ' With On Error Resume Next a failing statement is skipped and the loop continues, so one
        ' bad descriptor does not stop the rebuild.
        On Error Resume Next
        Dim m_DataTable As New DataTable
        'setup columns: new dataTable schema
        m_DataTable.Columns.Add(colNameForDB, GetType(String))
        m_DataTable.Columns.Add(colID, GetType(Integer))
        m_DataTable.Columns.Add(colMeasurementID, GetType(Integer))
        m_DataTable.Columns.Add(colMeasurementName, GetType(String)).Caption = LocalString("Measurement")

        ' uParentKey holds the group of the last added row, and nRowIndex holds the table row of
        ' that group's header.
        Dim uParentKey As String = "", nRowIndex As Integer
        nRowIndex = 0
        Dim md As MeasDescriptor
        For Each md In m_AvailableMeasurements.Values
            'We are filtering out what to show by category and type (grouping, separate meas list..)
            'filter by type first because we have more types than categories- this will speed processing
            If m_MeasTypesInt = Globals.GlobalMeasCategories.mcatAll Then
                ' With the All type, a measurement only needs to share a bit with CategoriesOfAll.
                If (md.MeasType And m_CategoriesOfAll) = 0 Then Continue For
            Else
                'All measurement types, fit into one of the categories..
                If m_MeasTypesInt = Globals.GlobalMeasCategories.mcatRegions Then
                    If (md.MeasType And McMMSubFeature.mcmmsfTypes.mcmmsfRegion) = 0 Then Continue For
                ElseIf m_MeasTypesInt = Globals.GlobalMeasCategories.mcatLines Then
                    If (md.MeasType And McMMSubFeature.mcmmsfTypes.mcmmsfLine) = 0 Then Continue For
                ElseIf m_MeasTypesInt = Globals.GlobalMeasCategories.mcatPoints Then
                    If (md.MeasType And McMMSubFeature.mcmmsfTypes.mcmmsfPoint) = 0 Then Continue For
                ElseIf m_MeasTypesInt = Globals.GlobalMeasCategories.mcatBestFit Then
                    If (md.MeasType And McMMSubFeature.mcmmsfTypes.mcmmsfBestFit) = 0 Then Continue For
                ElseIf m_MeasTypesInt = Globals.GlobalMeasCategories.mcatAngle Then
                    If (md.MeasType And McMMSubFeature.mcmmsfTypes.mcmmsfAngle) = 0 Then Continue For
                ElseIf m_MeasTypesInt = Globals.GlobalMeasCategories.mcatCustom1 Then
                    If (md.MeasType And McMMSubFeature.mcmmsfTypes.mcmmsfCustom1) = 0 Then Continue For
                ElseIf m_MeasTypesInt = Globals.GlobalMeasCategories.mcatCustom2 Then
                    If (md.MeasType And McMMSubFeature.mcmmsfTypes.mcmmsfCustom2) = 0 Then Continue For
                End If
            End If

            ' The category test is a bit intersection, so a measurement that belongs to several
            ' categories appears under each of them.
            If (m_MeasCategoriesInt And md.Categories) <> 0 Then
                'if measurement is a member of both selected type and category, add it to the filtered list
                If uParentKey <> md.GroupName Then
                    'add group key row
                    nRowIndex = m_DataTable.Rows.Count
                    ' Header rows have MeasurementID -1, which matches no row ID, so
                    ' TreatOrphanRowsAsRoot puts them at the top level; they carry their first
                    ' member's NameForDB. Example: group A with two measurements and then group B
                    ' with one gives (ID, parent) rows 0,-1; 1,0; 2,0; 3,-1; 4,3.
                    m_DataTable.Rows.Add(New Object() {md.NameForDB, nRowIndex, -1, md.GroupName})
                    uParentKey = md.GroupName
                End If
                ' A child row points to its header through nRowIndex; its ID is its own position
                ' in the table.
                m_DataTable.Rows.Add(New Object() {md.NameForDB, m_DataTable.Rows.Count, nRowIndex, md.ShortName})
            End If
        Next
        md = Nothing
        SetupMeasList(m_DataTable)
        ' Selecting row 0, clearing the flag and then calling the selection handler once refreshes
        ' the buttons for the new contents.
        Me.GridEXMeasList.Row = 0
        m_IgnoreListChange = False
        GridEXMeasList_SelectionChanged(Me.GridEXMeasList, New EventArgs())
    End Sub


    Private Function IsMeasFilter(ByVal MeasName As String) As Boolean
        Dim res As Boolean
        Return res
    End Function
    ''' <summary>
    ''' Rebuilds the selected-measurements table from m_SelectedMeasurements, one row per entry
    ''' keyed by its combined name, with the Filter flag and range taken from
    ''' Segmentation.FilterRanges. selIndex is the row to select afterwards; any value out of range,
    ''' including the default -1, selects the last row.
    ''' </summary>
    Private Sub FillFiltersTable(Optional ByVal selIndex As Integer = -1)
        m_IgnoreListChange = True

        On Error Resume Next
        Dim m_DataTable As New DataTable
        'setup columns: new dataTable schema
        m_DataTable.Columns.Add(colNameForDB, GetType(String))
        m_DataTable.Columns.Add("Filter", GetType(Boolean)).Caption = LocalString("Filter")
        m_DataTable.Columns.Add(colMeasurementName, GetType(String)).Caption = LocalString("Measurement")
        ' Minimum and Maximum exist only in filter mode; SetupFiltersList addresses the columns by
        ' index 1 to 4 to match.
        If m_bFiltersElseMeas Then
            m_DataTable.Columns.Add("Minimum", GetType(Double)).Caption = LocalString("Minimum")
            m_DataTable.Columns.Add("Maximum", GetType(Double)).Caption = LocalString("Maximum")
        End If
        Dim md As MeasDescriptor, fr As MeasFilterEntry, key As String
        For Each mMeas As MeasEntry In m_SelectedMeasurements
            fr = Nothing
            If m_OptionsLoc.Segmentation.FilterRanges.ContainsKey(mMeas.CombinedName) Then
                fr = m_OptionsLoc.Segmentation.FilterRanges.Item(mMeas.CombinedName)
            End If
            md = Nothing
            If m_AvailableMeasurements.ContainsKey(mMeas.MeasDBName) Then md = m_AvailableMeasurements(mMeas.MeasDBName)

            ' The shown name is read from the descriptor, indexed by the entry's statistic field;
            ' without a descriptor the raw database name is shown.
            If md IsNot Nothing Then key = md(mMeas.StatsField2D) Else key = mMeas.MeasDBName
            If fr IsNot Nothing Then
                m_DataTable.Rows.Add(New Object() {mMeas.CombinedName, True, key, fr.FilterRange.Start, fr.FilterRange.End})
            Else
                ' Entries without a filter range get False and placeholder zeros, which
                ' GridEXFilters_FormattingRow blanks out.
                m_DataTable.Rows.Add(New Object() {mMeas.CombinedName, False, key, 0, 0})
            End If
        Next
        md = Nothing
        SetupFiltersList(m_DataTable)
        If selIndex >= 0 AndAlso selIndex < Me.GridEXFilters.RowCount Then
            Me.GridEXFilters.Row = selIndex
        Else
            Me.GridEXFilters.Row = Me.GridEXFilters.RowCount - 1
        End If
        m_IgnoreListChange = False
        ' The handler ignores its sender; passing GridEXFilters only runs EnableControls again.
        GridEXMeasList_SelectionChanged(Me.GridEXFilters, New EventArgs())
    End Sub
    ''' <summary>
    ''' Full refresh used on load and on every reshow. It applies colors, the caption and label
    ''' visibility, then fills the combos, the available list and the filters list in that order,
    ''' because the available list depends on the category and type that FillCategories selects.
    ''' </summary>
    Private Sub FillGrid()
        Me.ButtonItemLabel.Visible = True

        g_pApp.ColorScheme.UpdateGridEXColorScheme(Me.GridEXMeasList)
        g_pApp.ColorScheme.UpdateGridEXColorScheme(Me.GridEXFilters)
        If Not ShowFilters Then
            ' Keeps only the text before the first '/' of the panel caption when filters are
            ' hidden.
            Me.GroupPanelSelectedMeasurements.Text = Me.GroupPanelSelectedMeasurements.Text.Split("/"c)(0)
        End If
        Me.ButtonItemLabel.Visible = ShowLabelControls
        FillCategories()
        FillAvailableMeasurementsList()
        FillFiltersTable()
    End Sub
    ''' <summary>
    ''' Default type list and collections, used when no types were supplied through
    ''' SetMeasurementTypes.
    ''' </summary>
    Private Sub InitMeasurementTypes()
        BasicTypes.Clear()
        BasicTypes.Add(Globals.GlobalMeasCategories.mcatAll)
        BasicTypes.Add(Globals.GlobalMeasCategories.mcatRegions)
        BasicTypes.Add(Globals.GlobalMeasCategories.mcatLines)
        BasicTypes.Add(Globals.GlobalMeasCategories.mcatPoints)
        BasicTypes.Add(Globals.GlobalMeasCategories.mcatBestFit)
        BasicTypes.Add(Globals.GlobalMeasCategories.mcatAngle)
        m_AvailableMeasurements = m_OptionsLoc.AllMeasurements
        m_SelectedMeasurements = m_OptionsLoc.SelMeasurements
        m_CategoriesOfAll = McMMSubFeature.mcmmsfTypes.mcmmsfAny
    End Sub
    ''' <summary>
    ''' Builds the descriptor lists for both combos: one type entry per value in BasicTypes, and 21
    ''' category entries for indexes 0 to 20. Any exception is shown in a message box, and the lists
    ''' stay as far as they were built.
    ''' </summary>
    Private Sub BuildMeasCatTable()

        Try
            If BasicTypes.Count = 0 Then
                InitMeasurementTypes()
            End If

            Dim cnt As Integer, Index As Integer
            Dim bInit As Boolean = True
            m_MeasCategories.Clear()
            m_MeasTypes.Clear()
            For Each cnt In BasicTypes
                Dim mcd As New CategoryDescriptor
                mcd.Flag = Globals.GetCategoryByIndex(cnt, mcd.Name, mcd.Descr)
                mcd.Active = False
                m_MeasTypes.Add(mcd)
            Next
            For Index = 0 To 20
                Dim mcd As New CategoryDescriptor
                mcd.Flag = Globals.GetCategoryByIndex(Index, mcd.Name, mcd.Descr)
                mcd.Active = False
                m_MeasCategories.Add(mcd)
            Next
        Catch ex As Exception
            QuavoFen.IQL.Application.Globals.MsgBox(Err.Description, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the combos in the same order as the descriptor lists, so an index in one is the same
    ''' index in the other, and restores the last chosen positions. The combos' SelectedIndexChanged
    ''' handlers copy the chosen descriptor's Flag into the fields that
    ''' FillAvailableMeasurementsList reads.
    ''' </summary>
    Private Sub FillCategories()
        BuildMeasCatTable()
        ComboBoxExCat.Items.Clear()
        Dim cnt As Integer, mcd As New CategoryDescriptor
        For Each mcd In m_MeasCategories
            ComboBoxExCat.Items.Add(mcd.Name)
        Next
        ComboBoxExCat.SelectedIndex = m_ActiveCatIndex

        ComboBoxExTypes.Items.Clear()
        For Each mcd In m_MeasTypes
            ComboBoxExTypes.Items.Add(mcd.Name)
        Next
        ComboBoxExTypes.SelectedIndex = m_ActiveTypeIndex

        Me.ComboBoxItemStats.Items.Clear()
        ' Adds one stats item per entry of cLocStatsShort, tagged with its index. The selected
        ' index is the options' StatsField2Dim, the same index that
        ' ComboBoxItemStats_SelectedIndexChanged writes back.
        For cnt = 0 To cLocStatsShort.GetUpperBound(0)
            Dim mItem As New DevComponents.Editors.ComboItem
            mItem.Text = cLocStatsShort(cnt)
            mItem.Tag = cnt
            Me.ComboBoxItemStats.Items.Add(mItem)
        Next
        Me.ComboBoxItemStats.SelectedIndex = m_OptionsLoc.StatsField2Dim
    End Sub
#End Region

#Region "Fill Grids"
    ''' <summary>
    ''' Binds the available-list grid as a self-referencing tree and restores the scroll position
    ''' and selection by row position. Called without a table, it keeps the current binding and only
    ''' applies the layout again; ButtonItemLabel_Click calls it this way after changing labels.
    ''' </summary>
    Private Sub SetupMeasList(Optional ByVal mDataTable As DataTable = Nothing)
        With Me.GridEXMeasList
            ' Position of the first selected row and of the first visible row before rebinding;
            ' each is restored only if it is still within the new row count.
            Dim nOldSelected As Integer = -1
            Dim nOldFirst As Integer = .FirstRow
            If .SelectedItems.Count > 0 Then
                nOldSelected = .SelectedItems.Item(0).GetRow.Position
            End If

            .BoundMode = BoundMode.Bound

            If Not mDataTable Is Nothing Then .SetDataBinding(mDataTable, "")
            .ColumnSetHeaders = InheritableBoolean.True

            .SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
            .CellSelectionMode = CellSelectionMode.SingleCell

            ' RetrieveStructure builds the columns from the bound table, so the column settings
            ' below are applied after it on every call.
            .RetrieveStructure()

            'make column invisible
            .RootTable.Columns(colNameForDB).Visible = False
            .RootTable.Columns(colID).Visible = False
            .RootTable.Columns(colMeasurementID).Visible = False
            ' A row's ID is the parent key and its MeasurementID points to a parent ID; header
            ' rows, with -1, have no parent and become roots.
            .RootTable.SelfReferencingSettings.ParentDataMember = colID
            .RootTable.SelfReferencingSettings.ChildDataMember = colMeasurementID
            .RootTable.SelfReferencingSettings.TreatOrphanRowsAsRoot = True
            .RootTable.SelfReferencingSettings.ExpandColumn = .RootTable.Columns(colMeasurementName)
            .RootTable.HierarchicalMode = HierarchicalMode.SingleLevel
            .RootTable.Columns(colMeasurementName).Width = .Width
            .RootTable.ColumnHeaders = InheritableBoolean.True
            .ColumnAutoResize = True
            .ColumnAutoSizeMode = ColumnAutoSizeMode.None

            .RootTable.SortKeys.Clear()

            .RootTable.SortKeys.Add(New GridEXSortKey(.RootTable.Columns(colMeasurementName), Janus.Windows.GridEX.SortOrder.Ascending))
            .AllowEdit = InheritableBoolean.True

            .CellToolTip = CellToolTip.TableTooltip

            .RootTable.Columns(colMeasurementName).ColumnType = ColumnType.Text
            .ExpandGroups()
            .ExpandRecords()
            If nOldFirst >= 0 AndAlso nOldFirst < .RowCount Then .FirstRow = nOldFirst
            If nOldSelected >= 0 AndAlso nOldSelected < .RowCount Then
                .SelectedItems.Clear()
                .SelectedItems.Add(nOldSelected)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Binds the selected-measurements table and lays out its columns by index: 0 combined name
    ''' (hidden), 1 Filter, 2 name, 3 Minimum, 4 Maximum.
    ''' </summary>
    Private Sub SetupFiltersList(ByRef m_DataTable As DataTable)
        With GridEXFilters
            .BoundMode = BoundMode.Bound

            .SetDataBinding(m_DataTable, "")
            .SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
            .CellSelectionMode = CellSelectionMode.SingleCell

            .RetrieveStructure()


            'make column invisible
            .RootTable.Columns(0).Visible = False

            If m_bFiltersElseMeas Then
                If Not ShowFilters Then
                    .RootTable.Columns(1).Visible = False
                    ' With filters hidden, only the name column is shown. It takes the full width
                    ' less 3 pixels, and also less a scrollbar width once there are more than five
                    ' filter ranges.
                    .RootTable.Columns(2).Width = .Width * 1.0 - 3
                    .RootTable.Columns(3).Visible = False
                    .RootTable.Columns(4).Visible = False
                    If m_OptionsLoc.Segmentation.FilterRanges.Count > 5 Then
                        With .RootTable.Columns(2)
                            .Width = .Width - (SystemInformation.VerticalScrollBarWidth + 1)
                        End With
                    End If
                Else
                    .RootTable.Columns(1).Width = 20
                    .RootTable.Columns(1).HeaderImage = My.Resources.Filters2D_16
                    .RootTable.Columns(1).HeaderToolTip = LocalString("Filter")
                    ' Beside the 20-pixel Filter column, the rest of the width is split 50/25/25.
                    ' For a 320-pixel grid the remaining 300 pixels give 147 for the name and 74
                    ' each for Minimum and Maximum.
                    .RootTable.Columns(2).Width = (.Width - .RootTable.Columns(1).Width) * 0.5 - 3
                    .RootTable.Columns(3).Width = (.Width - .RootTable.Columns(1).Width) * 0.25 - 1
                    ' G7 shows at most seven significant digits; for example, 1234.56789 is shown
                    ' as 1234.568.
                    Dim NumberFormat As String = String.Format("G{0}", 7)
                    .RootTable.Columns(3).FormatString = NumberFormat
                    .RootTable.Columns(3).TextAlignment = TextAlignment.Far
                    .RootTable.Columns(4).Width = (.Width - .RootTable.Columns(1).Width) * 0.25 - 1
                    .RootTable.Columns(4).FormatString = NumberFormat
                    .RootTable.Columns(4).TextAlignment = TextAlignment.Far

                    ' With more than five filter ranges, half a scrollbar width is taken from each
                    ' of Minimum and Maximum.
                    If m_OptionsLoc.Segmentation.FilterRanges.Count > 5 Then
                        With .RootTable.Columns(3)
                            .Width = .Width - (SystemInformation.VerticalScrollBarWidth / 2 + 1)
                        End With
                        With .RootTable.Columns(4)
                            .Width = .Width - (SystemInformation.VerticalScrollBarWidth / 2)
                        End With
                    End If

                End If
                .AllowEdit = InheritableBoolean.False
            Else
                ' In measurement-list mode the name column fills the width beside the 20-pixel
                ' Filter column. With more than seven entries, the Filter column gives up a
                ' scrollbar width plus one pixel.
                .RootTable.ColumnHeaders = InheritableBoolean.True
                .RootTable.Columns(1).Width = 20
                .RootTable.Columns(2).Width = .Width - .RootTable.Columns(1).Width - 4
                If m_SelectedMeasurements.Count > 7 Then
                    With .RootTable.Columns(1)
                        .Width = .Width - (SystemInformation.VerticalScrollBarWidth + 1)
                    End With
                End If
            End If
            ' The name column is not editable in either mode.
            .RootTable.Columns(2).EditType = EditType.NoEdit
            .CellToolTip = CellToolTip.TableTooltip
            .ColumnAutoResize = True
            .ColumnAutoSizeMode = ColumnAutoSizeMode.None
        End With

    End Sub


    ''' <summary>
    ''' True when any selected row of the available list names a measurement that the options report
    ''' as multidimensional; header rows are checked under their first member's name.
    ''' </summary>
    Private Function IsSelMultiDimensional() As Boolean
        Dim objGridItem As GridEXSelectedItem
        For Each objGridItem In GridEXMeasList.SelectedItems
            If m_OptionsLoc.IsMeasMultiDim(objGridItem.GetRow().Cells(colNameForDB).Value) Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Sets button states from both grids. Each selected header row counts 2 and each measurement
    ''' row counts 1, so a total of exactly 1 means a single measurement is selected. For example,
    ''' one header gives 2 and two measurements give 2, and both disable the label button.
    ''' </summary>
    Private Sub EnableControls()
        Dim bHasMeasurements As Boolean = GridEXMeasList.SelectedItems.Count > 0
        Dim nSelMeasurementType As Integer = 0
        Dim objGridItem As GridEXSelectedItem
        Dim gMeasKey As String
        For Each objGridItem In GridEXMeasList.SelectedItems
            gMeasKey = objGridItem.GetRow.Cells(colNameForDB).Value
            Dim sMeasurementKey As New MeasEntry(gMeasKey, m_OptionsLoc.StatsField2Dim)
            If objGridItem.GetRow.Cells(colMeasurementID).Value = -1 Then
                nSelMeasurementType += 2
            Else
                nSelMeasurementType += 1
            End If
        Next
        Me.ButtonItemAdd.Enabled = bHasMeasurements
        Me.ButtonItemLabel.Enabled = bHasMeasurements And nSelMeasurementType = 1
        ' The label dropdown is rebuilt each time the button is enabled, so it lists the types of
        ' the measurement that is currently selected.
        If Me.ButtonItemLabel.Enabled Then FillLabelDropdown()
        Me.ButtonItemAddAll.Enabled = (GridEXMeasList.RowCount > 0)
        Me.ComboBoxItemStats.Enabled = Me.ButtonItemAddAll.Enabled
        Dim bHasFilters As Boolean = Me.GridEXFilters.SelectedItems.Count > 0
        Me.ButtonItemRemove.Enabled = bHasFilters
        Me.ButtonItemClear.Enabled = Me.GridEXFilters.GetRows.Length > 0

    End Sub
#End Region

#Region "Filters Grid events"

    Private Sub GridEXFilters_CellEdited(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXFilters.CellEdited
    End Sub

    ''' <summary>
    ''' Draws each filter row. The name cell gets the cartoon with its label badge. The Filter cell
    ''' gets a marker and a dark gray background when the measurement cannot filter. The range cells
    ''' are left blank when the filter is off. Errors are swallowed, so a bad row does not stop the
    ''' grid from drawing.
    ''' </summary>
    Private Sub GridEXFilters_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXFilters.FormattingRow
        Try
            Dim sMeasKey As New MeasEntry(e.Row.Cells(colNameForDB).Value)
            Dim md As MeasDescriptor = m_AvailableMeasurements.Item(sMeasKey.MeasDBName)
            If Not (md Is Nothing) Then
                Dim oldImage As Image = e.Row.Cells(2).Image
                e.Row.Cells(2).Image = GetCartoonWithLabel(md)
                ' A new bitmap is made on every formatting pass, so the bitmap it replaces is
                ' disposed.
                If oldImage IsNot Nothing Then oldImage.Dispose()
                If Not md.CanFilter Then
                    e.Row.Cells(1).Image = My.Resources.add_32
                    If e.Row.Cells(1).FormatStyle Is Nothing Then e.Row.Cells(1).FormatStyle = New Janus.Windows.GridEX.GridEXFormatStyle
                    e.Row.Cells(1).FormatStyle.BackColor = System.Drawing.Color.DarkGray
                Else
                    e.Row.Cells(1).Image = Nothing
                End If
                If e.Row.Cells(1).Value = False Then
                    e.Row.Cells(3).Text = ""
                    e.Row.Cells(4).Text = ""
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Shared by both grids and also called directly by the fill methods; does nothing while a
    ''' rebuild is in progress.
    ''' </summary>
    Private Sub GridEXMeasList_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXFilters.SelectionChanged, GridEXMeasList.SelectionChanged
        If m_IgnoreListChange Then Exit Sub
        EnableControls()
    End Sub

    Private Sub GridEXMeasList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXMeasList.DoubleClick
        ButtonAddFilter_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Adds every row of the available list whose group is grName. Header rows carry their first
    ''' member's name, so that member is met twice, and the ContainsMeas check stops it from being
    ''' added a second time.
    ''' </summary>
    Private Sub AddGroup(ByVal grName As String)
        Dim row As GridEXRow
        For Each row In Me.GridEXMeasList.GetDataRows
            Dim gMeasKey As String = row.Cells(colNameForDB).Value
            If m_OptionsLoc.GetGroupName(gMeasKey) <> grName Then Continue For
            ' Entries are created with the statistic currently chosen in the stats combo.
            Dim sMeasurementKey As New MeasEntry(gMeasKey, m_OptionsLoc.StatsField2Dim)
            If Not m_SelectedMeasurements.ContainsMeas(sMeasurementKey.CombinedName) Then
                ' Each addition sets the measurements-list dirty flag, which VisibleChanged checks
                ' when the control is hidden.
                m_OptionsLoc.SetDirtyOptions(McMMData.enumSFDirtyFlags.sfdfMeasurementsList)
                m_SelectedMeasurements.Add(sMeasurementKey)
                If Not m_OptionsLoc.Segmentation.FilterRanges.ContainsKey(sMeasurementKey.CombinedName) _
                   AndAlso CanBeFilter(sMeasurementKey) Then
                    m_OptionsLoc.Segmentation.AddMeasurementToFilters(sMeasurementKey)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds the selected rows, expanding each header row into its whole group, and rebuilds the
    ''' filters table. It then moves the selection to the row after the last selected one, so
    ''' repeated Add clicks or double-clicks step down the list. Errors are shown in a message box.
    ''' </summary>
    Private Sub AddSelectedMeasurementsToFilters()
        Try
            If Me.GridEXMeasList.SelectedItems.Count = 0 Then Exit Sub
            Dim objGridItem As GridEXSelectedItem
            For Each objGridItem In GridEXMeasList.SelectedItems
                Dim gMeasKey As String = objGridItem.GetRow().Cells(colNameForDB).Value

                Dim sMeasurementKey As New MeasEntry(gMeasKey, m_OptionsLoc.StatsField2Dim)
                If objGridItem.GetRow.Cells(colMeasurementID).Value = -1 Then
                    AddGroup(m_OptionsLoc.GetGroupName(gMeasKey))
                ElseIf Not m_SelectedMeasurements.ContainsMeas(sMeasurementKey.CombinedName) Then
                    m_OptionsLoc.SetDirtyOptions(McMMData.enumSFDirtyFlags.sfdfMeasurementsList)
                    m_SelectedMeasurements.Add(sMeasurementKey)
                    'Select all filters by default
                    If Not m_OptionsLoc.Segmentation.FilterRanges.ContainsKey(sMeasurementKey.CombinedName) _
                        AndAlso CanBeFilter(sMeasurementKey) Then
                        m_OptionsLoc.Segmentation.AddMeasurementToFilters(sMeasurementKey)
                    End If
                End If

            Next

            If Me.GridEXMeasList.SelectedItems.Count > 0 Then
                objGridItem = Me.GridEXMeasList.SelectedItems.Item(Me.GridEXMeasList.SelectedItems.Count - 1)
                ' Example: if the last selected item is at position 4 and the grid has 10 rows,
                ' row 5 becomes the only selection; at the last row, the selection stays where it
                ' is.
                Dim lngRowIndex As Integer = objGridItem.Position + 1
                If lngRowIndex < Me.GridEXMeasList.RowCount Then
                    Me.GridEXMeasList.SelectedItems.Clear()
                    Me.GridEXMeasList.SelectedItems.Add(lngRowIndex)
                    Me.GridEXMeasList.EnsureVisible(lngRowIndex)
                End If
            End If
            FillFiltersTable()

        Catch ex As Exception
            QuavoFen.IQL.Application.Globals.MsgBox(Err.Description, MsgBoxStyle.OkOnly, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Adds every row of the bound table. Header rows resolve to their first member and are skipped
    ''' as duplicates. Measurements removed by the category or type filter are not in the table, so
    ''' they are not added.
    ''' </summary>
    Private Sub AddAllMeasurementsToFilters()
        Try
            Dim m_DataTable As DataTable = CType(Me.GridEXMeasList.DataSource, DataTable)
            For Each row As DataRow In m_DataTable.Rows
                ' ItemArray(0) is the NameForDB column.
                Dim gMeasKey As String = CStr(row.ItemArray(0))
                Dim sMeasurementKey As New MeasEntry(gMeasKey, m_OptionsLoc.StatsField2Dim)
                If Not m_SelectedMeasurements.ContainsMeas(sMeasurementKey.CombinedName) Then
                    m_OptionsLoc.SetDirtyOptions(McMMData.enumSFDirtyFlags.sfdfMeasurementsList)
                    m_SelectedMeasurements.Add(sMeasurementKey)
                    If Not m_OptionsLoc.Segmentation.FilterRanges.ContainsKey(sMeasurementKey.CombinedName) _
                           AndAlso CanBeFilter(sMeasurementKey) Then
                        m_OptionsLoc.Segmentation.AddMeasurementToFilters(sMeasurementKey)
                    End If
                End If
            Next
            FillFiltersTable()

        Catch ex As Exception
            QuavoFen.IQL.Application.Globals.MsgBox(Err.Description, MsgBoxStyle.OkOnly, Nothing)
        End Try

    End Sub
    Private Sub ButtonAddFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        AddSelectedMeasurementsToFilters()
    End Sub

    ''' <summary>
    ''' Writes a committed Minimum or Maximum edit into the stored filter range; only entries
    ''' already in FilterRanges are updated. Clearing a cell to null rebuilds the table, which
    ''' restores the stored values.
    ''' </summary>
    Private Sub GridEXFilters_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXFilters.CellUpdated

        Dim sMeas As String = sender.GetRow.Cells(0).Value
        If sMeas Is Nothing Then Exit Sub
        If Not m_OptionsLoc.Segmentation.FilterRanges.ContainsKey(New MeasEntry(sMeas).CombinedName) Then Exit Sub
        Dim fr As MeasFilterEntry = m_OptionsLoc.Segmentation.FilterRanges.Item(sMeas)
        Dim newValue As Object = sender.GetRow.Cells(e.Column).Value
        If IsDBNull(newValue) Then
            FillFiltersTable()
            Exit Sub
        Else
            ' An edit in the Minimum column sets the range start; any other column key writes the
            ' range end.
            If e.Column.Key = "Minimum" Then
                fr.FilterRange.Start = CType(newValue, Double)
            Else
                fr.FilterRange.End = CType(newValue, Double)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes each selected filter row from both the selected collection and the filter ranges. It
    ''' then rebuilds the table, selecting the row index of the last removed row, so the selection
    ''' lands on the row that moved up into that place, or on the last row if the index is now past
    ''' the end.
    ''' </summary>
    Private Sub RemoveSelectedFilters()
        Try
            If Me.GridEXFilters.SelectedItems.Count = 0 Then Exit Sub
            Dim objGridItem As GridEXSelectedItem
            Dim lngRowIndex As Integer = -1
            For Each objGridItem In GridEXFilters.SelectedItems
                lngRowIndex = objGridItem.GetRow().RowIndex
                m_OptionsLoc.SetDirtyOptions(McMMData.enumSFDirtyFlags.sfdfMeasurementsList)
                Dim mMeas As New MeasEntry(objGridItem.GetRow.Cells(0).Value)
                m_SelectedMeasurements.RemoveMeas(mMeas.CombinedName)
                m_OptionsLoc.Segmentation.RemoveMeasurementFromFilters(mMeas)
            Next
            FillFiltersTable(lngRowIndex)
        Catch ex As Exception
            QuavoFen.IQL.Application.Globals.MsgBox(Err.Description, MsgBoxStyle.OkOnly, Nothing)
        End Try

    End Sub
    Private Sub ButtonRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveSelectedFilters()
    End Sub
    ''' <summary>
    ''' Empties the whole selected collection and every filter range, not only the rows that are
    ''' shown.
    ''' </summary>
    Private Sub ClearFilters()
        m_OptionsLoc.SetDirtyOptions(McMMData.enumSFDirtyFlags.sfdfMeasurementsList)
        m_SelectedMeasurements.Clear()
        m_OptionsLoc.Segmentation.FilterRanges.Clear()
        FillFiltersTable()
    End Sub
    Private Sub ButtonClear_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ClearFilters()
    End Sub
#End Region

#Region "Combo Controls"
    ''' <summary>
    ''' Copies the chosen category's flag into the mask read by FillAvailableMeasurementsList and
    ''' rebuilds the list; the index is kept for the next FillCategories.
    ''' </summary>
    Private Sub ComboBoxExCat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxExCat.SelectedIndexChanged
        Dim mcd As CategoryDescriptor = CType(m_MeasCategories.Item(Me.ComboBoxExCat.SelectedIndex), CategoryDescriptor)
        m_ActiveCatIndex = Me.ComboBoxExCat.SelectedIndex
        m_MeasCategoriesInt = mcd.Flag
        FillAvailableMeasurementsList()
    End Sub

    Private Sub ButtonItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemAdd.Click
        AddSelectedMeasurementsToFilters()
    End Sub

    Private Sub ButtonItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemRemove.Click
        RemoveSelectedFilters()
    End Sub

    Private Sub ButtonItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemClear.Click
        ClearFilters()
    End Sub

    Private Sub ButtonItemAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemAddAll.Click
        AddAllMeasurementsToFilters()
    End Sub

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Sizes the control to the right edge of ButtonX1 plus 3 pixels and to the bottom of the
    ''' selected-measurements panel plus 15.
    ''' </summary>
    Public Sub AdjustSize()
        Me.Size = New System.Drawing.Size(Me.ButtonX1.Location.X + Me.ButtonX1.Width + 3, Me.GroupPanelSelectedMeasurements.Location.Y + Me.GroupPanelSelectedMeasurements.Height + 15)
    End Sub

    Private Sub MeasurementsListFilter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
    End Sub

    Private Sub MeasurementsListFilter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        FillGrid()
        m_Loaded = True
    End Sub

    ''' <summary>
    ''' Closes the control: collapses the hosting popup item if one was set, otherwise hides the
    ''' parent control through a late-bound call.
    ''' </summary>
    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        If m_ParentButton Is Nothing Then
            Dim ctl As Object = Me.Parent
            ctl.Hide()
        Else
            DevComponents.DotNetBar.BaseItem.CollapseAll(m_ParentButton)
        End If
    End Sub

    ''' <summary>
    ''' Shrinks the control so its bottom stays at least 100 pixels above the bottom of the main
    ''' form's client area, but never below 50 pixels high. Example: a control bottom at screen Y
    ''' 900 and a form bottom at 950 give 1000 &gt; 950, so the height drops by 900 - 950 + 100 =
    ''' 50.
    ''' </summary>
    Private Sub CheckPanelHeight()
        Dim RightBottom = PointToScreen(New Point(Me.ClientRectangle.Right, Me.ClientRectangle.Bottom))
        Dim RightBottomForm = g_pApp.MainForm.PointToScreen(New Point(g_pApp.MainForm.ClientRectangle.Right, g_pApp.MainForm.ClientRectangle.Bottom))
        If RightBottom.Y + 100 > RightBottomForm.Y Then
            Dim dif = RightBottom.Y - RightBottomForm.Y + 100
            Dim newHeight = Math.Max(50, Me.Height - dif)
            Me.Size = New Size(Me.Width, newHeight)
        End If
    End Sub
    ''' <summary>
    ''' Raised when the control is hidden after the selected measurements or filters have changed.
    ''' </summary>
    Public Event MeasurementListChanged()

    ''' <summary>
    ''' Showing the control refits it and refills everything from the options. Hiding it commits the
    ''' changes: if the measurements-list dirty flag is set, SelMeasurements and FilterRanges are
    ''' recorded as option commands and MeasurementListChanged is raised. In either case, the data
    ''' windows are updated for whatever dirty flags are set.
    ''' </summary>
    Private Sub MeasurementsListFilter_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Not m_Loaded Then Exit Sub
        If Me.Visible Then
            CheckPanelHeight()
            FillGrid()
        Else
            If m_OptionsLoc Is Nothing Then Exit Sub
            If (m_OptionsLoc.GetDirty And McMMData.enumSFDirtyFlags.sfdfMeasurementsList) <> 0 Then
                With OptionsCommandFromObject(m_OptionsLoc)
                    .RecordProperty(OptionsCommand.Properties.SelMeasurements)
                End With
                OptionsCommandFromObject(m_OptionsLoc).Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.FilterRanges)
                RaiseEvent MeasurementListChanged()
            End If
            UpdateDataWindowsIfNecessary(m_OptionsLoc, m_OptionsLoc.GetDirty)
        End If

    End Sub

    Private Sub PanelEx1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelEx1.Click
        MeasurementsListFilter_Click(sender, e)
    End Sub

    Private Sub MeasurementsListFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
    End Sub

    ''' <summary>
    ''' Same as the category handler, but for the type combo and m_MeasTypesInt.
    ''' </summary>
    Private Sub ComboBoxExTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxExTypes.SelectedIndexChanged
        Dim mcd As CategoryDescriptor = CType(m_MeasTypes.Item(Me.ComboBoxExTypes.SelectedIndex), CategoryDescriptor)
        m_ActiveTypeIndex = Me.ComboBoxExTypes.SelectedIndex
        m_MeasTypesInt = mcd.Flag
        FillAvailableMeasurementsList()
    End Sub

#Region "ToolTip and Cartoon definitions"

    ''' <summary>
    ''' Returns a new bitmap 20 pixels high that the caller owns. It holds the cartoon scaled to
    ''' that height with its aspect ratio kept, plus 14 pixels of room for an 18-pixel label badge
    ''' drawn 4 pixels into the cartoon's right edge. Example: a 30 x 15 cartoon scales to 40 x 20,
    ''' the bitmap is 54 x 20, and the badge starts at x 36.
    ''' </summary>
    Private Function GetCartoonWithLabel(ByVal sm As MeasDescriptor) As Image
        Dim sfIndex As Integer = CInt(GetsfTypeIndex(sm.MeasType))
        Dim imOrig As Image = Globals.GetCartoon(sm, False)
        Dim width As Integer
        Dim height As Integer = 20
        Dim bitx As Integer = 18
        Dim bity As Integer = 4
        Dim bit As Image
        width = CInt(CDbl(height * imOrig.Width) / CDbl(imOrig.Height))
        bit = New Bitmap(bitx - bity + width, height, Imaging.PixelFormat.Format32bppArgb)

        Dim gfx As Graphics = Graphics.FromImage(bit)
        gfx.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        gfx.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        gfx.DrawImage(imOrig, 0, 0, width, height)
        ' The badge is drawn only when label controls are shown and the measurement is among the
        ' options' default measurement names.
        If ShowLabelControls AndAlso m_OptionsLoc.DefaultMeasNames.ContainsMeas(sm.NameForDB) Then
            Dim imLabel As Image = My.Resources.Label
            gfx.DrawImage(imLabel, width - bity, 0, bitx, bitx)
        End If
        gfx.Dispose()
        Return bit
    End Function

    ''' <summary>
    ''' Header rows get no image. Measurement rows get the cartoon, and the descriptor's description
    ''' as their tooltip; the image being replaced is disposed.
    ''' </summary>
    Private Sub GridEXMeasList_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXMeasList.FormattingRow
        Try
            If e.Row.Cells(colMeasurementID).Value = -1 Then Exit Sub
            Dim sMeasKey As Object = e.Row.Cells(colNameForDB).Value

            If Not m_AvailableMeasurements.ContainsKey(sMeasKey) Then Exit Sub
            Dim md As MeasDescriptor = m_AvailableMeasurements.Item(sMeasKey)
            If Not (md Is Nothing) Then
                Dim oldImage As Image = e.Row.Cells(colMeasurementName).Image
                e.Row.Cells(colMeasurementName).Image = GetCartoonWithLabel(md)
                If oldImage IsNot Nothing Then oldImage.Dispose()
                e.Row.Cells(colMeasurementName).ToolTipText = md.Description
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Makes the first selected measurement the label for each checked type in the dropdown,
    ''' recording one command for each type whose tag is between 1 and 7. It then marks the label
    ''' option dirty and lays out and refreshes both grids again.
    ''' </summary>
    Private Sub ButtonItemLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemLabel.Click
        Try
            If Me.GridEXMeasList.SelectedItems.Count = 0 Then Exit Sub
            Dim objGridItem As GridEXSelectedItem = GridEXMeasList.SelectedItems.Item(0)
            Dim gMeasKey As String = objGridItem.GetRow.Cells(colNameForDB).Value
            If Not m_AvailableMeasurements.ContainsKey(gMeasKey) Then Exit Sub
            Dim md As MeasDescriptor = m_AvailableMeasurements.Item(gMeasKey)
            If Not (md Is Nothing) Then
                Dim BtnLab As DevComponents.DotNetBar.ButtonItem
                Dim nItemIdx As Integer

                For Each BtnLab In Me.ButtonItemLabel.SubItems
                    If BtnLab.Checked Then
                        nItemIdx = CInt(BtnLab.Tag)
                        If nItemIdx > 0 And nItemIdx < 8 Then
                            Dim measEntr As New MeasEntry(md.NameForDB)
                            m_OptionsLoc(CType(nItemIdx, MeasTypeIndex)) = measEntr
                            LabelMeasurementsCommand.FromObject(m_OptionsLoc, CType(nItemIdx, MeasTypeIndex)).Record()
                        End If
                    End If
                Next
                m_OptionsLoc.SetDirtyOptions(McMMData.enumSFDirtyFlags.sfdfMeasurementsLabel)
                SetupMeasList()
                Me.GridEXFilters.Refresh()
            End If
        Catch ex As Exception
            QuavoFen.IQL.Application.Globals.MsgBox(Err.Description, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the NameForDB value of the row under the mouse and sets ColName to the column key.
    ''' Returns an empty string when there is no column or row at that point, or when the row is a
    ''' group header in the available list; ColName may still be set when the key comes back empty.
    ''' </summary>
    Private Function GetKeyFromPoint(ByVal source As Janus.Windows.GridEX.GridEX, ByRef ColName As String) As String
        Dim glbKey As String = ""

        Try
            Dim objColumn As GridEXColumn = source.ColumnFromPoint()
            If objColumn Is Nothing Then Return glbKey
            ColName = objColumn.Key
            Dim RowIndex As Integer = source.RowPositionFromPoint()
            If RowIndex < 0 Then Return glbKey
            Dim objRow As GridEXRow = source.GetRow(RowIndex)
            If objRow Is Nothing Then Return glbKey
            If source Is Me.GridEXMeasList AndAlso objRow.Cells(colMeasurementID).Value = -1 Then Return glbKey
            glbKey = objRow.Cells(colNameForDB).Value
        Catch ex As Exception
            g_pApp.ShowError("Error in procedure GetKeyFromPoint of MeasurementsListFilter", ex, "", 0, 0)
        End Try
        Return glbKey
    End Function

    ''' <summary>
    ''' The name column is handed to Globals.SetTooltipInfo; other columns show a fixed explanation
    ''' chosen by column name. The header text serves as a cache: when it already matches, nothing
    ''' is rebuilt on repeated mouse moves. Both callers in this class pass bCanHide as False, so an
    ''' empty key leaves the tooltip as it is.
    ''' </summary>
    Private Sub SetTableTooltip(ByVal mSuperTooltip As DevComponents.DotNetBar.SuperTooltip, ByVal key As String, ByVal sender As Object, ByVal ColName As String, Optional ByVal bCanHide As Boolean = True)
        If ColName = colMeasurementName Then
            Globals.SetTooltipInfo(m_OptionsLoc, mSuperTooltip, New MeasEntry(key), sender, bCanHide, AvailableMeasurements)
        Else
            Dim tmpString As String
            Dim ttii As DevComponents.DotNetBar.SuperTooltipInfo = mSuperTooltip.GetSuperTooltip(sender)
            If key.Length = 0 Then
                If bCanHide AndAlso mSuperTooltip.IsTooltipVisible Then
                    ttii.HeaderText = ""
                    mSuperTooltip.HideTooltip()
                    Exit Sub
                End If
            Else
                tmpString = LocalString(ColName)
                If ttii.HeaderText = tmpString Then Exit Sub

                ttii.HeaderText = tmpString
                ttii.FooterText = ""
                ttii.BodyImage = Nothing
                If ColName = "Filter" Then
                    ttii.BodyText = My.Resources.sFiltersDescr
                Else
                    ' Minimum and Maximum share one text, made of two resource strings joined by a
                    ' line-break tag.
                    ttii.BodyText = My.Resources.sMinMax1 & "<br/>" & My.Resources.sMinMax2
                End If
                ' A tooltip that is already visible is shown again so that it picks up the new
                ' text.
                If mSuperTooltip.IsTooltipVisible Then
                    mSuperTooltip.ShowTooltip(sender)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the tooltip just before it appears. Grid cells get the per-column text, and the
    ''' tooltip is cancelled over empty space or header rows. The combos show the chosen
    ''' descriptor's name and description, and the stats combo shows the full statistic name.
    ''' Exceptions are swallowed.
    ''' </summary>
    Private Sub SuperTooltip1_BeforeTooltipDisplay(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperTooltipEventArgs) Handles SuperTooltip1.BeforeTooltipDisplay
        Dim ColName As String
        Try
            With SuperTooltip1
                If e.Source Is GridEXMeasList Or e.Source Is GridEXFilters Then
                    Dim key As String = ""
                    ColName = ""
                    key = GetKeyFromPoint(e.Source, ColName)
                    If key.Length = 0 Then
                        e.Cancel = True
                        Exit Sub
                    End If
                    SetTableTooltip(SuperTooltip1, key, e.Source, ColName, False)
                End If
                If e.Source Is Me.ComboBoxExTypes Or e.Source Is Me.ComboBoxExCat Then
                    Dim mcd As CategoryDescriptor = Nothing
                    If e.Source Is Me.ComboBoxExTypes Then mcd = CType(m_MeasTypes.Item(e.Source.SelectedIndex), CategoryDescriptor)
                    If e.Source Is Me.ComboBoxExCat Then mcd = CType(m_MeasCategories.Item(e.Source.SelectedIndex), CategoryDescriptor)
                    e.TooltipInfo.HeaderText = mcd.Name
                    e.TooltipInfo.BodyText = mcd.Descr
                End If
                If e.Source Is Me.ComboBoxItemStats Then
                    e.TooltipInfo.HeaderText = cLocStatsFull(Me.ComboBoxItemStats.SelectedIndex)
                End If
            End With

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs on each mouse move over either grid, so the tooltip follows the cell under the pointer.
    ''' </summary>
    Private Sub UpdateTooltip(ByVal sender As Object)
        Dim ColName As String = ""
        Dim key As String = GetKeyFromPoint(sender, ColName)
        SetTableTooltip(SuperTooltip1, key, sender, ColName, False)
    End Sub

    Private Sub GridEXMeasList_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXMeasList.MouseMove
        UpdateTooltip(sender)
    End Sub

    Private Sub GridEXFilters_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXFilters.MouseMove
        UpdateTooltip(sender)
    End Sub

#End Region

    ''' <summary>
    ''' Returns the selected measurement objects. When there are no measurement objects, or none is
    ''' selected, it warns the user and returns an empty collection, so callers only need to test
    ''' Count.
    ''' </summary>
    Private Function GetListOfSelectedItems() As McMMData.CollectionSf
        Dim mdObj As McMMData = GetMD(Nothing, True)
        Dim mdCol As McMMData.CollectionSf = New McMMData.CollectionSf
        If mdObj Is Nothing Then
            QuavoFen.IQL.Application.Globals.MsgBox("No measurement objects are created. Please add some measurement objects and try again", MsgBoxStyle.Exclamation, "No objects")
            Return mdCol
        End If
        mdCol = mdObj.SelectedSubFeatures
        If mdCol.Count = 0 Then
            QuavoFen.IQL.Application.Globals.MsgBox("No measurement objects are selected. Please select objects and try again", MsgBoxStyle.Exclamation, "No selection")
            Return mdCol
        End If
        Return mdCol
    End Function

    ''' <summary>
    ''' Sets one filter's range from the selected objects' values for that measurement, skipping
    ''' missing values; if no object has a value, the range is left unchanged. In range mode the
    ''' limits are widened by FilterRangePercent: with 10 percent, a minimum of 5 and a maximum of
    ''' 20 give cFac 1.1, a start of about 4.545 and an end of 22.
    ''' </summary>
    Private Sub SetRangeByKey(ByVal key As String, ByVal eType As eFilterFromObject, ByRef SelItems As McMMData.CollectionSf)
        If Not m_OptionsLoc.Segmentation.FilterRanges.ContainsKey(key) Then Exit Sub
        Dim fr As MeasFilterEntry = m_OptionsLoc.Segmentation.FilterRanges.Item(key)
        Dim mdObj As McMMSubFeature
        Dim SetMin As Double = Double.MaxValue
        Dim SetMax As Double = Double.MinValue
        Dim DataWasCorrect As Boolean = False
        For Each mdObj In SelItems
            Dim measValue As Double = CDbl(mdObj(fr.MeasName))
            If Not OMGlobal.McIsMissingValue(measValue) Then
                If measValue < SetMin Then SetMin = measValue
                If measValue > SetMax Then SetMax = measValue
                DataWasCorrect = True
            End If
        Next
        If Not DataWasCorrect Then Exit Sub
        Select Case eType
            Case eFilterFromObject.effoMinimum
                fr.FilterRange.Start = SetMin
            Case eFilterFromObject.effoMaximum
                fr.FilterRange.End = SetMax
            Case eFilterFromObject.effoRange
                Dim delta As Double = m_OptionsLoc.HistOptions.FilterRangePercent
                Dim cFac As Double = (100.0# + delta) / 100.0#
                fr.FilterRange.Start = SetMin / cFac
                fr.FilterRange.End = SetMax * cFac
        End Select
    End Sub

    ''' <summary>
    ''' Applies SetRangeByKey to each selected filter row using the selected objects, warning when
    ''' no filter row is selected, then rebuilds the table to show the new ranges.
    ''' </summary>
    Private Sub SetFiltersFromObjects(ByVal eType As eFilterFromObject)
        Dim SelItems As McMMData.CollectionSf = Me.GetListOfSelectedItems()
        If SelItems.Count = 0 Then Exit Sub
        If Me.GridEXFilters.SelectedItems.Count = 0 Then
            QuavoFen.IQL.Application.Globals.MsgBox("No measurement filters are selected. Please select measurement ranges, which you want to set and try again", MsgBoxStyle.Exclamation, "No filters selection")
            Exit Sub
        End If
        Dim row As GridEXSelectedItem
        For Each row In Me.GridEXFilters.SelectedItems
            Dim key As String = row.GetRow.Cells(colNameForDB).Value
            SetRangeByKey(key, eType, SelItems)
        Next
        FillFiltersTable()
    End Sub

    ''' <summary>
    ''' These three handlers call SetFiltersFromObjects with minimum, maximum or range mode.
    ''' </summary>
    Private Sub ButtonItemSetMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetFiltersFromObjects(eFilterFromObject.effoMinimum)
    End Sub

    Private Sub ButtonItemSetMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetFiltersFromObjects(eFilterFromObject.effoMaximum)
    End Sub

    Private Sub ButtonItemSetRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetFiltersFromObjects(eFilterFromObject.effoRange)
    End Sub


    ''' <summary>
    ''' Handles toggling of the Filter checkbox in column 1. It finds the matching table row by key
    ''' and switches the filter on or off in the options; when switching on, it fills Minimum and
    ''' Maximum from the entry that AddMeasurementToFilters returns.
    ''' </summary>
    Private Sub GridEXFilters_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXFilters.CellValueChanged
        If e.Column.Index <> 1 Then Exit Sub
        Dim bIsMeasFilter As Boolean
        Dim sMeasKey As String = sender.GetRow().Cells(colNameForDB).Value
        Dim mFltr As New MeasEntry(sMeasKey)
        Dim md As MeasDescriptor = m_AvailableMeasurements(mFltr.MeasDBName)
        Dim dt As DataTable = CType(Me.GridEXFilters.DataSource, DataTable)
        Dim rowIdx As Integer = 0
        ' If no row matches, rowIdx stays 0.
        For k As Integer = 0 To dt.Rows.Count - 1
            If CStr(dt.Rows(k)(colNameForDB)) = sMeasKey Then
                rowIdx = k
                Exit For
            End If
        Next
        bIsMeasFilter = dt.Rows(rowIdx).Item(1)
        ' A measurement that cannot filter gets a warning and is treated as unchecked.
        If Not md.CanFilter Then
            DevComponents.DotNetBar.MessageBoxEx.Show("This measurement cannot be used as filter", "No Filter", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            bIsMeasFilter = False
        Else
            ' AcceptChanges commits pending edits before the flag is read again.
            dt.AcceptChanges()
            bIsMeasFilter = dt.Rows(rowIdx).Item(1)
        End If

        If bIsMeasFilter Then
            Dim fr As MeasFilterEntry = m_OptionsLoc.Segmentation.AddMeasurementToFilters(mFltr)
            sender.GetRow.Cells(3).Value = fr.FilterRange.Start
            sender.GetRow.Cells(4).Value = fr.FilterRange.End
        Else
            m_OptionsLoc.Segmentation.RemoveMeasurementFromFilters(mFltr)
        End If

    End Sub

    ''' <summary>
    ''' Blocks edits the row does not allow: the first two columns can be edited only for
    ''' measurements that can filter, and the range columns only while the row's Filter box is
    ''' checked. Exceptions are swallowed, which leaves the edit allowed.
    ''' </summary>
    Private Sub GridEXFilters_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles GridEXFilters.EditingCell
        Try
            If e.Column.Index < 2 Then
                Dim sMeasKey As String = sender.GetRow.Cells(colNameForDB).Value
                Dim gMeasKey As New MeasEntry(sMeasKey)
                Dim md As MeasDescriptor = m_AvailableMeasurements(gMeasKey.MeasDBName)
                If md.CanFilter Then Exit Sub
                e.Cancel = True
                Exit Sub
            End If
            Dim nKeyResIdx As MeasEntry = New MeasEntry(sender.CurrentRow.Cells(colNameForDB).Value)
            Dim md2 As MeasDescriptor = m_AvailableMeasurements(nKeyResIdx.MeasDBName)
            If md2 IsNot Nothing Then
                If sender.CurrentRow.Cells(1).Value = False Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' When the control is hosted in a popup, the container item is the first subitem of the
    ''' popup's first subitem; it is resized only when its height differs from the new height plus 2
    ''' pixels.
    ''' </summary>
    Private Sub McResizeBarFormBottom_SizeAdjusting(ByVal newSize As System.Drawing.Size) Handles McResizeBarFormBottom.SizeAdjusting
        If m_ParentButton Is Nothing Then Exit Sub
        Dim mainItem As DevComponents.DotNetBar.ItemContainer = m_ParentButton.SubItems.Item(0)
        Dim ctl As DevComponents.DotNetBar.ControlContainerItem = mainItem.SubItems.Item(0)
        If ctl.Size.Height = newSize.Height + 2 Then Exit Sub
        ctl.RecalcSize()
    End Sub

    ''' <summary>
    ''' Stores the chosen statistic in the options; entries added after this are built with it.
    ''' </summary>
    Private Sub ComboBoxItemStats_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxItemStats.SelectedIndexChanged
        If m_OptionsLoc.StatsField2Dim = Me.ComboBoxItemStats.SelectedIndex Then Exit Sub
        m_OptionsLoc.StatsField2Dim = Me.ComboBoxItemStats.SelectedIndex
    End Sub

#Region "Labeling Functions"
    ''' <summary>
    ''' Rebuilds the label submenu for the first selected measurement, with one checked toggle for
    ''' each type index its MeasType maps to. Tag holds the index that ButtonItemLabel_Click reads.
    ''' AutoCollapseOnClick set to False keeps the menu open while the toggles are changed.
    ''' </summary>
    Private Sub FillLabelDropdown()
        ButtonItemLabel.SubItems.Clear()
        If Me.GridEXMeasList.SelectedItems.Count = 0 Then Exit Sub
        Dim objGridItem As GridEXSelectedItem = GridEXMeasList.SelectedItems.Item(0)
        Dim gMeasKey As String = objGridItem.GetRow.Cells(colNameForDB).Value
        If Not m_AvailableMeasurements.ContainsKey(gMeasKey) Then Exit Sub
        Dim md As MeasDescriptor = m_AvailableMeasurements.Item(gMeasKey)
        If Not (md Is Nothing) Then
            Dim sfIndices As List(Of MeasTypeIndex) = GetsfTypeIndices(md.MeasType)
            For Each nSfIdx As MeasTypeIndex In sfIndices
                Dim nBtnLabel As New DevComponents.DotNetBar.ButtonItem
                nBtnLabel.Text = GetMeasTypeName(nSfIdx)
                nBtnLabel.Tag = nSfIdx
                nBtnLabel.Name = "LabelNameButton" & nSfIdx.ToString
                nBtnLabel.CanCustomize = False
                nBtnLabel.Checked = True
                nBtnLabel.AutoCheckOnClick = True
                nBtnLabel.AutoCollapseOnClick = False
                nBtnLabel.Tooltip = My.Resources.sSetAsLabels & " " & nBtnLabel.Text
                ButtonItemLabel.SubItems.Add(nBtnLabel)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Each time the hosting popup opens, the control is shrunk if needed so it fits above the
    ''' bottom of the main form.
    ''' </summary>
    Private Sub m_ParentButton_ExpandChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ParentButton.ExpandChange
        Dim btn As DevComponents.DotNetBar.BaseItem = CType(sender, DevComponents.DotNetBar.BaseItem)
        If btn.Expanded Then
            CheckPanelHeight()
        End If
    End Sub
#End Region

End Class
