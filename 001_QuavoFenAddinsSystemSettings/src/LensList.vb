' Shows the microscope lens list in a panel and lets the user edit it. A combo box holds the
' selected lenses from Globals.Lenses, and detail editors show the current lens, m_tLens. In edit
' mode a filterable grid shows the whole library from Globals.LensLibrary, and checking a row's
' favorite box copies that lens into the selection. Selecting a lens calls UpdateFromNewLens,
' which pushes its values into the editors with m_Busy set. Editor changes go through
' SetDirtyIfNotBusy, SetDirty and GetValuesToLensFromDialog, which write back to the lens and
' record a ModifyLens command. The shared m_Busy flag keeps the control's own filling of its
' controls from being read as user edits, and settings are loaded and saved in the
' ApplicationChanged handler.
Imports DevComponents.DotNetBar.Validator
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.Controls.Common.Vb
Imports DevComponents.DotNetBar
Imports Janus.Windows.GridEX


''' <summary>
''' Panel control that owns every handler below; most fill routines save m_Busy, set it while they
''' touch controls, and then restore it.
''' </summary>
Public Class LensList
    Inherits McUserControlPanel

    ''' <summary>
    ''' Definition of one grid column: the enum key, used through ToString as both the DataTable
    ''' column name and the GridEX column key, plus the header caption and the .NET type the
    ''' DataTable column is created with.
    ''' </summary>
    Private Class ColType
        Public Key As ColEnum
        Public Caption As String
        Public DataType As Type
        Public ClType As Janus.Windows.GridEX.ColumnType
        Public Name As String

        Public Sub New(k As ColEnum, c As String, ct As ColumnType, d As Type)
            Key = k : Caption = c : DataType = d : ClType = ct
            Name = k.ToString
        End Sub
    End Class

    ''' <summary>
    ''' Column identifiers; their ToString text is the only link between DataTable columns, grid
    ''' cells and the code that reads them. colIndex holds a row's position in the library list.
    ''' </summary>
    Private Enum ColEnum
        colFavorite
        colName
        colMagnification
        colRI
        colMedium
        colNA
        colManufacturer
        colPartID
        colDescription
        colIndex
    End Enum

    ''' <summary>
    ''' Re-entrancy guard: while True, the value-changed, selection, sizing and sort handlers return
    ''' at once, so programmatic updates are not treated as user actions.
    ''' </summary>
    Dim m_Busy As Boolean
    Dim m_Init As Boolean
    ''' <summary>
    ''' True when the library grid is shown; persisted in the "EditMode" setting, default True.
    ''' </summary>
    Dim m_EditMode As Boolean
    ''' <summary>
    ''' Key of the first grid sort column; an empty string means no sort is restored. It is loaded
    ''' from settings before any table is built.
    ''' </summary>
    Dim m_SortKeys As String
    Dim m_SortOrderAsc As Boolean
    ''' <summary>
    ''' Grid column widths by column key, captured while the user drags a column edge and persisted
    ''' as the "m_Widths" setting.
    ''' </summary>
    Dim m_Widths As New Dictionary(Of String, Integer)
    Private m_AllLenses As McLenses

    ''' <summary>
    ''' Column definitions, built once by FillDataTable and reset to Nothing when the application
    ''' detaches, so the next build recreates them.
    ''' </summary>
    Private _allCols As List(Of ColType)

    Private Const _TableDataValues As String = "LensValues"
    ''' <summary>
    ''' The selected lens list; its PropertyChanged event refreshes the editors when the active lens
    ''' changes.
    ''' </summary>
    Private WithEvents m_pLenses As McLenses
    ''' <summary>
    ''' The lens shown in the editors; Nothing means the "(none)" entry is selected and the editors
    ''' are disabled.
    ''' </summary>
    Private WithEvents m_tLens As McLens
    ''' <summary>
    ''' Combo index of the current lens. Index 0 is "(none)", so the lens at position k in m_pLenses
    ''' sits at index k+1.
    ''' </summary>
    Private m_LastSCalListIndex As Integer
    ''' <summary>
    ''' Set once GetValuesToLensFromDialog has written a change; only SetDirty(False) clears it
    ''' again.
    ''' </summary>
    Private m_IsDirty As Boolean
    Private WithEvents m_mcColorScheme As McColorScheme
    Private WithEvents m_mcSystemSettings As McSystemSettings
    Private WithEvents _lensCals As LensCalibrations

    ''' <summary>
    ''' The full lens library, which the grid rows and their colIndex values refer to.
    ''' </summary>
    Private ReadOnly Property AllLenses As McLenses
        Get
            Return Globals.LensLibrary
        End Get
    End Property

    Public Sub New()
        ' Handlers fired by designer-set values during InitializeComponent are suppressed by the
        ' busy flag.
        m_Busy = True
        InitializeComponent()
        m_Busy = False
        MySuperTooltip.AddSuperTooltipToTree(Me, True, "")
        MySuperTooltip.AddSuperTooltip(ComboBoxExMedium, My.Resources.sMedium, Nothing, My.Resources.sMediumDescr, "")
        MySuperTooltip.Title(ButtonXActive) = My.Resources.sActiveLens
    End Sub


    ''' <summary>
    ''' Builds a fresh DataTable with one row per lens, with colIndex set to the lens's position.
    ''' For example, a three-lens library gives rows whose colIndex is 0, 1 and 2. Because rows are
    ''' added in that order, row position in the table equals colIndex, which the grid handlers rely
    ''' on. Sorting and filtering act on the DataView and never reorder the table itself.
    ''' </summary>
    Private Function FillDataTable(lenses As McLenses) As DataTable
        If _allCols Is Nothing Then
            _allCols = New List(Of ColType)

            ' The grid columns are cleared only when the definitions are rebuilt;
            ' RetrieveStructure later recreates them from the table.
            GridEXData.RootTable.Columns.Clear()
            ' colFavorite is added first, so it becomes column 0 of the table, which
            ' GridEXData_CellValueChanged reads by position.
            _allCols.Add(New ColType(ColEnum.colFavorite, My.Resources.Favorite, Janus.Windows.GridEX.ColumnType.CheckBox, GetType(Boolean)))
            _allCols.Add(New ColType(ColEnum.colManufacturer, My.Resources.Manufacturer, Janus.Windows.GridEX.ColumnType.Text, GetType(String)))
            _allCols.Add(New ColType(ColEnum.colName, My.Resources.Name, Janus.Windows.GridEX.ColumnType.ImageAndText, GetType(String)))
            _allCols.Add(New ColType(ColEnum.colMagnification, My.Resources.Magnification, Janus.Windows.GridEX.ColumnType.Text, GetType(Double)))
            _allCols.Add(New ColType(ColEnum.colRI, My.Resources.RI, Janus.Windows.GridEX.ColumnType.Text, GetType(Double)))
            _allCols.Add(New ColType(ColEnum.colMedium, My.Resources.Medium, Janus.Windows.GridEX.ColumnType.Text, GetType(String)))
            _allCols.Add(New ColType(ColEnum.colNA, My.Resources.NA, Janus.Windows.GridEX.ColumnType.Text, GetType(Double)))
            _allCols.Add(New ColType(ColEnum.colPartID, My.Resources.PartNumber, Janus.Windows.GridEX.ColumnType.Text, GetType(String)))
            _allCols.Add(New ColType(ColEnum.colDescription, My.Resources.Description, Janus.Windows.GridEX.ColumnType.Text, GetType(String)))
            _allCols.Add(New ColType(ColEnum.colIndex, "Index", Janus.Windows.GridEX.ColumnType.Text, GetType(Int64)))
        End If
        Dim dt As New DataTable
        '----------CREATE TABLE DEFINITION ----------------
        For Each col As ColType In _allCols
            ' Each DataTable column is named by the enum text and typed from DataType, and the
            ' caption becomes the grid header.
            dt.Columns.Add(col.Key.ToString(), col.DataType).Caption = col.Caption
        Next
        Dim dataRow As DataRow
        For idx = 0 To lenses.Count - 1
            Dim lens As McLens = lenses(idx)
            dataRow = dt.NewRow
            ' The favorite checkbox starts out showing whether this library lens is already in the
            ' selection.
            dataRow(ColEnum.colFavorite.ToString) = Globals.IsLensSelected(lens)
            dataRow(ColEnum.colName.ToString) = lens.Name
            dataRow(ColEnum.colMagnification.ToString) = lens.Magnification
            dataRow(ColEnum.colManufacturer.ToString) = lens.Manufacturer
            dataRow(ColEnum.colRI.ToString) = lens.RefractiveIndex
            dataRow(ColEnum.colMedium.ToString) = lens.Medium
            dataRow(ColEnum.colNA.ToString) = lens.NumericalAperture
            dataRow(ColEnum.colPartID.ToString) = lens.PartNumber
            dataRow(ColEnum.colDescription.ToString) = lens.Description
            dataRow(ColEnum.colIndex.ToString) = idx
            dt.Rows.Add(dataRow)
        Next

        Return dt
    End Function


    ''' <summary>
    ''' Precondition: FillAllLensesTable has bound the grid to a DataView; the underlying table is
    ''' returned so rows can be addressed by position.
    ''' </summary>
    Private Function GetDataTable() As DataTable
        Dim dataView = DirectCast(GridEXData.DataSource, DataView)
        Return dataView.Table
    End Function

    ''' <summary>
    ''' Runs when the favorite checkbox of a grid row changes. The row's hidden colIndex locates the
    ''' library lens, and out-of-range indexes are ignored. A checked box adds a copy of the lens to
    ''' the selection. An unchecked box removes it from the selection and, only if the removal
    ''' succeeds, records a DeleteLens command and rebuilds the names combo.
    ''' </summary>
    Private Sub GridEXData_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXData.CellValueChanged
        If m_pLenses Is Nothing Then Exit Sub
        Dim idx As Integer = GridEXData.GetRow.Cells(ColEnum.colIndex.ToString).Value
        Dim lens As McLens

        If idx < 0 Then
            Exit Sub
        End If

        If idx >= AllLenses.Count Then
            Exit Sub
        End If

        lens = AllLenses(idx)
        Dim dt As DataTable = GetDataTable()
        ' Pending edits in the table are accepted before the favorite flag is read back by row
        ' position.
        dt.AcceptChanges()
        ' Column 0 is colFavorite, and dt.Rows(idx) is the same row because table position equals
        ' colIndex.
        Dim check = CBool(dt.Rows(idx)(0))

        If check Then
            AddNewLensToSelected(lens)
        Else
            Globals.CheckLensVariable(Application, lens)
            If Globals.RemoveLensFromSelected(lens) Then
                Dim cmdDelete As New Commands.DeleteLens
                cmdDelete.Input.Value = lens
                cmdDelete.Record()
                FillNamesComboBox()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Gives each grid row's Name cell the lens icon, finding the lens through the hidden colIndex
    ''' cell.
    ''' </summary>
    Private Sub GridEXData_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXData.FormattingRow
        ' Rows without cells have no colIndex to read and are skipped.
        If e.Row.Cells.Count = 0 Then Exit Sub

        Dim idx As Integer = e.Row.Cells(ColEnum.colIndex.ToString).Value
        Dim lens As McLens

        If idx < 0 Then
            Exit Sub
        End If

        If idx >= AllLenses.Count Then
            Exit Sub
        End If

        lens = AllLenses(idx)

        Dim dt As DataTable = GetDataTable()
        Dim column As DataColumn = dt.Columns(ColEnum.colName.ToString)
        Dim dataRow As DataRow = dt.Rows(idx)
        Dim cell As GridEXCell = e.Row.Cells(ColEnum.colName.ToString)

        cell.Image = Globals.GetLensIcon(lens, True)
    End Sub

    ''' <summary>
    ''' Fills the manufacturer filter with "All" (empty Tag) followed by each distinct non-empty
    ''' manufacturer in table order. For example, rows "A", "", "B", "A" give All, A, B. Index 0 is
    ''' selected at the end, so callers run it with m_Busy set to keep the selection event from
    ''' filtering early.
    ''' </summary>
    Private Sub FillManufacturersCombo(dt As DataTable)
        ComboBoxExManufacturers.Items.Clear()
        Dim colItm As ComboBoxItem = New ComboBoxItem
        colItm.Tag = ""
        colItm.Text = My.Resources.All
        ComboBoxExManufacturers.Items.Add(colItm)
        Dim cache As New List(Of String)
        Dim dataRow As DataRow
        Dim manufName As String
        For Each dataRow In dt.Rows
            manufName = CStr(dataRow(ColEnum.colManufacturer.ToString))
            If manufName.Length > 0 AndAlso Not cache.Contains(manufName) Then
                cache.Add(manufName)
                colItm = New ComboBoxItem
                colItm.Tag = manufName
                colItm.Text = manufName
                ComboBoxExManufacturers.Items.Add(colItm)
            End If
        Next
        ComboBoxExManufacturers.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Fills the magnification filter with "All" (Tag 0) and the distinct magnifications of the
    ''' rows whose manufacturer exactly equals the selected one, or of all rows when "All" is
    ''' chosen. The values are sorted ascending. For example, 40, 10, 40 give All, 10, 40. It must
    ''' run after FillManufacturersCombo, because it reads that combo's selected Tag.
    ''' </summary>
    Private Sub FillMagnificationsCombo(dt As DataTable)
        Dim reqManuf As String = ComboBoxExManufacturers.SelectedItem.Tag
        ComboBoxExMagnification.Items.Clear()
        Dim colItm As ComboBoxItem = New ComboBoxItem
        colItm.Tag = 0
        colItm.Text = My.Resources.All
        ComboBoxExMagnification.Items.Add(colItm)
        Dim cache As New List(Of Double)
        Dim dataRow As DataRow
        Dim aMagnification As Double

        For Each dataRow In dt.Rows
            Dim manufName As String = dataRow(ColEnum.colManufacturer.ToString)
            If reqManuf.Length > 0 AndAlso reqManuf <> manufName Then
                Continue For
            End If

            aMagnification = CDbl(dataRow(ColEnum.colMagnification.ToString))
            If Not cache.Contains(aMagnification) Then
                cache.Add(aMagnification)
            End If
        Next

        cache.Sort()
        For Each mag As Double In cache
            colItm = New ComboBoxItem
            colItm.Tag = mag
            colItm.Text = mag.ToString()
            ComboBoxExMagnification.Items.Add(colItm)
        Next
        ComboBoxExMagnification.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Rebuilds and rebinds the library grid, refills both filter combos, restores the saved sort
    ''' and widths, and then applies the filter. The busy flag suppresses the sizing, sort and
    ''' selection handlers that binding would otherwise fire. Exceptions inside the Try are shown in
    ''' a message box, and the filter still runs afterwards.
    ''' </summary>
    Private Sub FillAllLensesTable()
        Dim prevBusy = m_Busy
        Try
            m_Busy = True
            Dim dt = FillDataTable(AllLenses)

            FillManufacturersCombo(dt)
            FillMagnificationsCombo(dt)

            With GridEXData
                .BoundMode = Janus.Windows.GridEX.BoundMode.Bound
                .DataSource = dt.DefaultView
                .SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelectionSameTable
                .CellSelectionMode = Janus.Windows.GridEX.CellSelectionMode.EntireRow
                ' RetrieveStructure creates the grid columns from the bound view, so the
                ' per-column settings below must follow it.
                .RetrieveStructure()
                ' The favorite column stays frozen at the left while the grid scrolls sideways.
                .FrozenColumns = 1
                ' Editing is allowed at grid level, but every column is then set to NoEdit except
                ' the favorite checkbox.
                .AllowEdit = InheritableBoolean.True

                Dim c As GridEXColumn
                For Each c In .RootTable.Columns
                    c.EditType = Janus.Windows.GridEX.EditType.NoEdit
                    c.Width = 100
                Next

                .RootTable.Columns(ColEnum.colFavorite.ToString).EditType = Janus.Windows.GridEX.EditType.CheckBox
                .RootTable.Columns(ColEnum.colFavorite.ToString).Width = 20
                .RootTable.Columns(ColEnum.colIndex.ToString).Visible = False
                .CellToolTip = Janus.Windows.GridEX.CellToolTip.OnSpace
            End With


            If m_SortKeys.Length > 0 Then
                ' IIf returns Object, so the chosen sort order is cast back to SortOrder.
                GridEXData.RootTable.SortKeys.Add(m_SortKeys, CType(IIf(m_SortOrderAsc, Janus.Windows.GridEX.SortOrder.Ascending, Janus.Windows.GridEX.SortOrder.Descending), Janus.Windows.GridEX.SortOrder))
                ' Saved widths are applied only inside this block, that is, only when a sort key
                ' was saved.
                If m_Widths.Count > 0 Then
                    For Each kvp As KeyValuePair(Of String, Integer) In m_Widths
                        GridEXData.RootTable.Columns(kvp.Key).Width = kvp.Value
                    Next
                End If
            End If
        Catch ex As Exception
            DevComponents.DotNetBar.MessageBoxEx.Show(ex.Message)
        End Try
        ApplySearchFilter()
        m_Busy = prevBusy
    End Sub


    '=================================================================================================
    Private Sub ButtonMore_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonMore.CheckedChanged
        ' Ignores changes made while the control itself is updating; EnableControls sets this
        ' button's Checked state.
        If m_Busy Then Exit Sub
        '-------------------------------------------------------------------------------------------------
        m_EditMode = ButtonMore.Checked
        ' UpdateFromNewLens also calls UpdateSplitWindow, which shows or hides the grid; the table
        ' is rebuilt only when edit mode is entered.
        UpdateFromNewLens()
        If m_EditMode Then
            FillAllLensesTable()
        End If
    End Sub

    ''' <summary>
    ''' Fills the calibration combo in three groups. Index 0 is "(none)" with Tag -1. Next comes a
    ''' "Derived from" entry for every other selected lens that has a calibration, tagged with that
    ''' lens. Last come the spatial calibrations flagged as lens calibrations, tagged with the
    ''' calibration. The entry matching the current lens's calibration is selected, or "(none)" if
    ''' there is no match. The busy flag matters here, because the combo's selection handler
    ''' otherwise executes a ModifyLens command.
    ''' </summary>
    Private Sub FillCalibNamesComboBox()
        If m_pLenses Is Nothing Then Exit Sub

        Dim bSave As Boolean = m_Busy
        m_Busy = True

        ComboBoxExSpatial.Items.Clear()

        Dim colItm As DevComponents.Editors.ComboItem = New DevComponents.Editors.ComboItem()
        colItm.Tag = -1
        colItm.Text = "(" & My.Resources.sNone & ")"
        colItm.Image = My.Resources.sb_normal2
        ComboBoxExSpatial.Items.Add(colItm)

        Dim selectedIndex As Integer = 0

        For Each lens In m_pLenses
            Dim cal As McSpatialCalib = Globals.LensCals.GetCal(lens)
            If cal IsNot Nothing AndAlso lens IsNot m_tLens Then
                colItm = New DevComponents.Editors.ComboItem()
                colItm.Text = "Derived from " & lens.Name
                colItm.Image = Globals.GetLensIcon(lens, True)
                colItm.Tag = lens
                ComboBoxExSpatial.Items.Add(colItm)
            End If
        Next

        Dim index As Integer = 0
        ' Load the CalibKey list
        For Each cal As McSpatialCalib In Application.Engine.SpatialCalibs
            ' The And of the flags is nonzero, and so True, only when the IsLensCalib bit is set.
            If (cal.Flags And SpatialCalibFlags.IsLensCalib) Then
                colItm = New DevComponents.Editors.ComboItem()
                ' index counts every spatial calibration, not only lens calibrations, so the name
                ' check gets each calibration's position in the full list.
                colItm.Text = Globals.CheckUniqueName(Application.Engine.SpatialCalibs, index, cal.Name)
                colItm.Image = Globals.GetCalBitmap(cal)
                colItm.Tag = cal
                Dim calib2 As McSpatialCalib = Globals.LensCals.GetCal(m_tLens)
                If cal Is calib2 Then
                    ' Items.Count before the Add is the index this entry is about to get.
                    selectedIndex = ComboBoxExSpatial.Items.Count
                End If
                ComboBoxExSpatial.Items.Add(colItm)
            End If
            index += 1
        Next

        ComboBoxExSpatial.SelectedIndex = selectedIndex
        EnableControls()
        m_Busy = bSave
    End Sub

    ''' <summary>
    ''' Rebuilds the lens names combo: "(none)" first, then each selected lens with its list
    ''' position in Tag, reselecting m_tLens if it is still present. With bSelectLast the last lens
    ''' becomes current; for example, three lenses give four items, index 3 and m_pLenses(2). If the
    ''' current lens is no longer listed, index 0 is chosen and m_tLens is cleared. The editors are
    ''' refreshed only when the current lens changed. Unlike the other fillers, it ends by setting
    ''' m_Busy to False instead of restoring the prior value.
    ''' </summary>
    Private Sub FillNamesComboBox(Optional bSelectLast As Boolean = False)
        If m_pLenses Is Nothing Then Exit Sub

        m_Busy = True
        ' Fill ComboBox with Names, not really needed but easy way to get the index
        ComboBoxExLenses.Items.Clear()

        Dim colItm As New DevComponents.Editors.ComboItem
        colItm.Tag = -1
        colItm.Text = "(" & My.Resources.sNone & ")"
        colItm.Image = Globals.GetLensIcon(Nothing, True)
        ComboBoxExLenses.Items.Add(colItm)

        Dim LensNameIndex As Integer = 0
        Dim selectedIndex As Integer = 0

        For Each lens As McLens In m_pLenses
            colItm = New DevComponents.Editors.ComboItem
            colItm.Text = lens.Name
            colItm.Image = Globals.GetLensIcon(lens, True)
            colItm.Tag = LensNameIndex
            ComboBoxExLenses.Items.Add(colItm)
            If lens Is m_tLens Then
                selectedIndex = LensNameIndex + 1
            End If
            LensNameIndex += 1
        Next

        Dim bHasChanged As Boolean = False
        If bSelectLast AndAlso ComboBoxExLenses.Items.Count > 1 Then
            selectedIndex = ComboBoxExLenses.Items.Count - 1
            bHasChanged = True
            ' Combo index minus one is the list position, because of the "(none)" entry.
            m_tLens = m_pLenses(selectedIndex - 1)
        End If
        ComboBoxExLenses.SelectedIndex = selectedIndex

        m_LastSCalListIndex = selectedIndex
        If selectedIndex = 0 AndAlso m_tLens IsNot Nothing Then
            bHasChanged = True
            m_tLens = Nothing
        End If
        If bHasChanged Then
            UpdateFromNewLens()
        End If
        ' "(none)" uses a fixed drop-down list; a real lens uses the editable style, so its name
        ' can be typed over to rename it.
        ComboBoxExLenses.DropDownStyle = CType(IIf(m_LastSCalListIndex < 1, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown), ComboBoxStyle)
        EnableControls()
        m_Busy = False
    End Sub

    ''' <summary>
    ''' Selects m_tLens in the names combo, counting from 1 to skip "(none)", or selects "(none)" if
    ''' the lens is not listed. It does not set m_Busy, so the selection handler runs and refreshes
    ''' the editors.
    ''' </summary>
    Public Sub SetLensIndex()
        If m_pLenses Is Nothing Then Exit Sub

        Dim i As Integer = 0
        If Not m_tLens Is Nothing Then
            For Each lens As McLens In m_pLenses
                i += 1
                If lens Is m_tLens Then
                    ComboBoxExLenses.SelectedIndex = i
                    Exit Sub
                End If
            Next
        End If
        ComboBoxExLenses.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Copies the current lens's values into the editors, or clears them when there is no lens,
    ''' with m_Busy set so that the editors' change handlers do not write the values straight back.
    ''' It then refreshes the calibration combo, the panel height and the enabled states.
    ''' </summary>
    Private Sub UpdateFromNewLens()
        If m_pLenses Is Nothing Then Exit Sub

        Dim bSaveBusy As Boolean = m_Busy
        m_Busy = True

        If Not m_tLens Is Nothing Then
            McNumericUpDownFormMagn.Value = m_tLens.Magnification
            McNumericUpDownFormRI.Value = m_tLens.RefractiveIndex
            McNumericUpDownFormNA.Value = m_tLens.NumericalAperture
            ComboBoxExMedium.Text = m_tLens.Medium
            TextBoxManuf.Text = m_tLens.Manufacturer
            TextBoxPartNumber.Text = m_tLens.PartNumber
            TextBoxDescr.Text = m_tLens.Description
            ColorPickerButtonColorKey.SelectedColor = Globals.GetLensColor(m_tLens)
            ' The Active button is checked when this lens is the active camera lens.
            ButtonXActive.Checked = (Globals.LensCals.ActiveCameraLens Is m_tLens)
        Else
            McNumericUpDownFormMagn.Value = 0
            McNumericUpDownFormRI.Value = 0
            McNumericUpDownFormNA.Value = 0
            ComboBoxExMedium.Text = ""
            TextBoxManuf.Text = ""
            TextBoxPartNumber.Text = ""
            TextBoxDescr.Text = ""
            ColorPickerButtonColorKey.SelectedColor = Color.Black
            ' With no current lens, this is checked only when no active camera lens is set.
            ButtonXActive.Checked = (Globals.LensCals.ActiveCameraLens Is m_tLens)
        End If

        FillCalibNamesComboBox()
        UpdateSplitWindow()

        EnableControls()
        m_Busy = bSaveBusy
    End Sub

    ''' <summary>
    ''' Keeps the edit-mode toggle in step with m_EditMode and enables the lens editors only when a
    ''' lens is current. The Active button stays enabled at all times, and Apply is enabled only
    ''' while an image is active.
    ''' </summary>
    Private Sub EnableControls()
        ButtonMore.Checked = m_EditMode
        Dim enableV As Boolean = Not (m_tLens Is Nothing)
        McNumericUpDownFormMagn.Enabled = enableV
        McNumericUpDownFormRI.Enabled = enableV
        McNumericUpDownFormNA.Enabled = enableV
        ComboBoxExMedium.Enabled = enableV
        TextBoxManuf.Enabled = enableV
        TextBoxPartNumber.Enabled = enableV
        TextBoxDescr.Enabled = enableV
        ColorPickerButtonColorKey.Enabled = enableV
        ButtonXActive.Enabled = True
        ComboBoxExSpatial.Enabled = enableV

        '-------------------------------------------------------------------------------------

        Dim activeImage As QuavoFen.IQL.Engine.McImage = Application.ActiveImage
        ButtonItemApply.Enabled = (activeImage IsNot Nothing)

    End Sub

    ''' <summary>
    ''' Shows the library list only in edit mode and sizes the panel to match. In edit mode the
    ''' height fills the grandparent, less the resize bar and 30 pixels, when the grandparent is
    ''' taller than the parameter panel. For example, a grandparent of 600, a bar of 6 and a
    ''' parameter panel of 200 give 564. Otherwise the height is the list plus the parameters.
    ''' Outside edit mode only the parameter panel's height is used.
    ''' </summary>
    Private Sub UpdateSplitWindow()
        Me.SuspendLayout()

        PanelExList.Visible = m_EditMode
        Bar2.Visible = m_EditMode
        McResizeBarForm1.Visible = m_EditMode

        Dim listHeight As Integer = PanelExList.Height + McResizeBarForm1.Height
        Dim height As Integer = PanelExLensPars.Height
        Dim sum As Integer = listHeight + height
        If m_EditMode AndAlso Me.Parent IsNot Nothing AndAlso Me.Parent.Parent IsNot Nothing Then
            If Me.Parent.Parent.Height > height Then
                sum = Me.Parent.Parent.Height - McResizeBarForm1.Height - 30
            End If
        End If

        Me.Height = CInt(IIf(m_EditMode, sum, height))
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' The grid is built only in edit mode; ButtonMore_CheckedChanged builds it when edit mode is
    ''' turned on later.
    ''' </summary>
    Private Sub InitLists()
        If m_EditMode Then
            FillAllLensesTable()
        End If
    End Sub

    ''' <summary>
    ''' Fills the medium combo with names paired by position with refractive indexes stored in Tag.
    ''' Custom has Tag -1, so the "Tag &gt; 0" checks in GetValuesToLensFromDialog skip it. The
    ''' names are split on commas, so the pairing holds only while no resource name contains a
    ''' comma.
    ''' </summary>
    Private Sub FillMediumCombo()
        Dim colItm As DevComponents.Editors.ComboItem

        Dim selItem As Integer

        Dim ALL As String = My.Resources.Air & "," & My.Resources.Water & "," & My.Resources.Glycerin _
            & "," & My.Resources.Oil & "," & My.Resources.Custom
        Dim items() As String = ALL.Split(CChar(","))

        Dim values() As Double = {1, 1.3333, 1.47, 1.515, -1}
        ComboBoxExMedium.Items.Clear()
        For selItem = 0 To values.GetUpperBound(0)
            colItm = New DevComponents.Editors.ComboItem()
            colItm.Text = items(selItem)
            colItm.Tag = values(selItem)
            ComboBoxExMedium.Items.Add(colItm)
        Next
    End Sub

    ''' <summary>
    ''' A non-null application means the panel is attaching. It loads persisted settings, attaches
    ''' to the lens list, fills the combos and editors, and hooks the calibration and color-scheme
    ''' events by assigning the WithEvents fields. Nothing means detaching: the settings are written
    ''' back, the lens list is saved to the default file, and the references are dropped, which also
    ''' unhooks their events.
    ''' </summary>
    Private Sub LensList_ApplicationChanged(mcApp As McApplication) Handles Me.ApplicationChanged
        If mcApp IsNot Nothing Then
            ' This assignment subscribes the panel to the system-settings events handled at the
            ' end of the class.
            m_mcSystemSettings = McSystemSettings.ThisAddin

            Dim settings As Interop.McSettings = mcApp.Settings("Application", "LensList")
            m_EditMode = CBool(settings.Get("EditMode", True))
            m_SortKeys = CStr(settings.Get("SortKeys", ""))
            m_SortOrderAsc = CBool(settings.Get("SortOrderAsc", True))
            ' The widths setting may be absent, so an empty dictionary replaces Nothing.
            m_Widths = CType(settings.Get("m_Widths", Nothing), Dictionary(Of String, Integer))
            If (m_Widths Is Nothing) Then
                m_Widths = New Dictionary(Of String, Integer)
            End If

            settings = Nothing

            ' getting lenses from Globals
            m_pLenses = Globals.Lenses

            FillMediumCombo()
            FillNamesComboBox()
            UpdateFromNewLens()

            ' The sort settings read above must already be in place, because FillAllLensesTable
            ' reads m_SortKeys.Length.
            InitLists()
            _lensCals = Globals.LensCals
            m_mcColorScheme = mcApp.ColorScheme
            m_mcColorScheme.UpdateGridEXColorScheme(GridEXData)
        Else
            Dim settings As Interop.McSettings = McApplication.ThisApplication.Settings("Application", "LensList")
            settings.Set("EditMode", m_EditMode)
            settings.Set("SortKeys", m_SortKeys)
            settings.Set("SortOrderAsc", m_SortOrderAsc)
            settings.Set("m_Widths", m_Widths)
            settings = Nothing
            m_pLenses.Save(Globals.GetDefaultLensFileName(False))
            m_pLenses = Nothing
            _lensCals = Nothing
            _allCols = Nothing
            m_mcColorScheme = Nothing
            m_mcSystemSettings = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Refreshes the editors and restores the parent height once the panel is initialized.
    ''' </summary>
    Public Sub Init(mcApplication As McApplication)
        UpdateFromNewLens()
        McResizeBarForm1.RestoreParentHeight(Application)
    End Sub


    Private Sub LensList_PanelInitialized(mcApp As Interop.McApplication) Handles Me.PanelInitialized
        Init(mcApp)
    End Sub

    Private Sub PanelExLensPars_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles PanelExLensPars.Resize
        UpdateSplitWindow()
    End Sub

    Private Sub ButtonItemLoadTotal_Click(sender As Object, e As EventArgs) Handles ButtonItemLoadTotal.Click
        Dim org As New Commands.OpenLib
        org.Execute()
    End Sub


    ''' <summary>
    ''' Revalidates lens calibrations against the selected list, then rebuilds the names combo and
    ''' the editors, and rebuilds the grid only while it is shown.
    ''' </summary>
    Private Sub RefreshLensList()
        _lensCals = Globals.LensCals
        _lensCals.Validate(m_pLenses)
        FillNamesComboBox()
        UpdateFromNewLens()
        If ButtonMore.Checked Then
            FillAllLensesTable()
        End If
    End Sub

    ''' <summary>
    ''' Returns the folder last used for lens files, defaulting to the application's Resources
    ''' folder.
    ''' </summary>
    Private Function GetLensesPath() As String
        Dim MCApp As McApplication = McApplication.ThisApplication
        Return CStr(MCApp.Settings("Application", "Global").Get("LensesPath", IO.Path.Combine(MCApp.Path(mcPathType.mcPathApplication), "Resources")))
    End Function

    ''' <summary>
    ''' Only the directory part of the chosen file is remembered.
    ''' </summary>
    Private Sub SetLensesPath(FileName As String)
        Dim MCApp As McApplication = McApplication.ThisApplication
        MCApp.Settings("Application", "Global").Set("LensesPath", IO.Path.GetDirectoryName(FileName))
    End Sub

    ''' <summary>
    ''' Loads a lens file into Lenses, asking for a file when FileName is empty; cancelling returns
    ''' False. The file is first opened into a throwaway list; if that throws, an error is shown and
    ''' Lenses is left untouched. Only after that test is the target cleared and reloaded.
    ''' </summary>
    Public Function LoadLenses(Lenses As McLenses, Optional FileName As String = "") As Boolean
        Dim MCApp As McApplication = McApplication.ThisApplication
        If FileName.Length = 0 Then
            Dim LoadDlg As New OpenFileDialog
            With LoadDlg
                .Filter = My.Resources.LensFiles & " (*.xml)|*.xml|" & My.Resources.AllFiles & " (*.*)|*.*"
                .FilterIndex = 1
                .RestoreDirectory = True
                .Title = My.Resources.LoadLensesFile
                .CheckFileExists = True
                .InitialDirectory = GetLensesPath()

                If .ShowDialog <> Windows.Forms.DialogResult.OK Then
                    Return False
                End If
                FileName = .FileName
                SetLensesPath(.FileName)
            End With
        End If

        ' test if valid
        Try
            Dim TestLenses As New McLenses
            TestLenses.Open(FileName)
        Catch ex As Exception
            DevComponents.DotNetBar.MessageBoxEx.Show(My.Resources.sWrongFileFormat, My.Resources.sFileLoadError, _
                                                      Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try

        Lenses.RemoveAll()
        Lenses.Open(FileName)
        Return True
    End Function

    ''' <summary>
    ''' Saves Lenses to FileName, or to a file chosen in a dialog when FileName is empty. Cancel
    ''' returns False, and exceptions from Save are not caught here.
    ''' </summary>
    Public Function SaveLenses(Lenses As McLenses, Optional FileName As String = "") As Boolean
        If FileName.Length = 0 Then
            Dim SaveDlg As New SaveFileDialog
            With SaveDlg
                .Filter = My.Resources.LensFiles & " (*.xml)|*.xml|" & My.Resources.AllFiles & " (*.*)|*.*"
                .FilterIndex = 1
                .RestoreDirectory = True
                .Title = My.Resources.SaveLensesFile
                ' CheckFileExists is False so that a new file name can be entered.
                .CheckFileExists = False
                .InitialDirectory = GetLensesPath()

                If .ShowDialog <> Windows.Forms.DialogResult.OK Then
                    Return False
                End If
                FileName = .FileName
                SetLensesPath(.FileName)
            End With
        End If

        Lenses.Save(FileName)
        Return True
    End Function

    Private Sub ButtonItemSaveAll_Click(sender As Object, e As EventArgs) Handles ButtonItemSaveAll.Click
        Dim org As New Commands.SaveLib
        org.Execute()
    End Sub

    ''' <summary>
    ''' Opening the drop-down while a real lens is selected commits a newly typed, unused name
    ''' before the list appears.
    ''' </summary>
    Private Sub ComboBoxExLenses_DropDown(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxExLenses.DropDown
        If m_Busy Then Exit Sub
        '-------------------------------------------------------------------------------------------------
        ' test if we are just in a dropdown, but not leaving the control
        m_Busy = True
        If (m_LastSCalListIndex > 0 And m_LastSCalListIndex < ComboBoxExLenses.Items.Count) Then
            ' test if we are just comming back from a dropdown

            ' test if we have a new entry
            If IsNewNameValid() Then
                SetDirty()
            End If
        End If
        m_Busy = False
    End Sub

    Private Sub ComboBoxExLenses_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxExLenses.Enter
        If m_Busy Then Exit Sub
        '-------------------------------------------------------------------------------------------------
        ' test if we are just in a dropdown, but not leaving the control
        m_Busy = True

        m_Busy = False
    End Sub

    ''' <summary>
    ''' A typed name counts as new only if it is non-empty and no selected lens already has it.
    ''' Retyping the current lens's own name therefore returns False, and nothing is written.
    ''' </summary>
    Private Function IsNewNameValid() As Boolean
        Dim newText As String = ComboBoxExLenses.Text

        ' Name not given
        If newText.Length = 0 Then Return False

        ' Name already used
        If m_pLenses.Item(newText) IsNot Nothing Then
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Leaving the names combo commits a typed rename: SetDirty writes it to the lens, the combo is
    ''' rebuilt, and the system settings add-in is told the list changed. Nothing happens while busy
    ''' or with no lens list.
    ''' </summary>
    Private Sub ComboBoxExLenses_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxExLenses.Leave
        If m_Busy Then Exit Sub

        If m_pLenses Is Nothing Then Exit Sub

        Dim Shift As Boolean = (ModifierKeys = Keys.Shift)
        Dim bCopy As Boolean = False

        m_Busy = True ' avoid recursive
        ComboBoxExLenses.Tag = Nothing

        If IsNewNameValid() Then
            SetDirty()
            FillNamesComboBox()
            McSystemSettings.ThisAddin.OnLensListChanged()
        End If
        m_Busy = False
    End Sub

    ''' <summary>
    ''' Index 0 clears the current lens; any other index reads the list position from the item's
    ''' Tag. The drop-down style is not switched inside the combo's own event; a one-shot 100 ms
    ''' timer applies it afterwards.
    ''' </summary>
    Private Sub ComboBoxExLenses_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxExLenses.SelectedIndexChanged
        If m_Busy Then Exit Sub
        '-------------------------------------------------------------------------------------------------
        m_LastSCalListIndex = ComboBoxExLenses.SelectedIndex
        If ComboBoxExLenses.SelectedIndex < 1 Then
            m_tLens = Nothing
        Else
            Dim idx As Integer = CInt(CType(ComboBoxExLenses.SelectedItem, DevComponents.Editors.ComboItem).Tag)
            If (m_pLenses IsNot Nothing AndAlso idx < m_pLenses.Count) Then
                m_tLens = m_pLenses(idx)
            End If
        End If
        _DDStyle = CType(IIf(m_LastSCalListIndex < 1, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown), ComboBoxStyle)
        If ComboBoxExLenses.DropDownStyle <> _DDStyle Then
            _DDTimer = New Timer
            _DDTimer.Interval = 100
            _DDTimer.Start()
        End If
        UpdateFromNewLens()
    End Sub

    Private WithEvents _DDTimer As Timer
    Private _DDStyle As ComboBoxStyle = ComboBoxStyle.DropDownList

    ''' <summary>
    ''' Stops and drops the timer so it fires only once, then applies the last requested style.
    ''' </summary>
    Private Sub _DDTimer_Tick(sender As Object, e As EventArgs) Handles _DDTimer.Tick
        _DDTimer.Stop()
        _DDTimer = Nothing
        ComboBoxExLenses.DropDownStyle = _DDStyle
    End Sub

    ''' <summary>
    ''' After lenses are added, this selects the last one, refreshes the editors and rebuilds the
    ''' grid so the favorite checkboxes match.
    ''' </summary>
    Private Sub UpdateWithNewFavorites()
        FillNamesComboBox(True)
        UpdateFromNewLens()
        FillAllLensesTable()
    End Sub

    ''' <summary>
    ''' Adds a copy of a library lens to the selection under the same name and records a create
    ''' command. The names combo is refilled with its last entry selected. It returns False,
    ''' changing nothing, when the lens is already selected.
    ''' </summary>
    Private Function AddNewLensToSelected(lens As McLens) As Boolean
        If Not Globals.IsLensSelected(lens) Then
            m_pLenses.AddCopyOf(lens, lens.Name)
            CreateLensCommand.FromLens(lens).Record()
            FillNamesComboBox(True)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Adds every selected grid row's library lens that is not yet selected, mapping rows through
    ''' colIndex, and refreshes once at the end only if something was added.
    ''' </summary>
    Private Sub ButtonItemFavorite_Click(sender As Object, e As EventArgs) Handles ButtonItemFavorite.Click
        Dim changedList As Boolean = False
        For Each selRow As GridEXSelectedItem In GridEXData.SelectedItems
            Dim lens As McLens = AllLenses(selRow.GetRow.Cells(ColEnum.colIndex.ToString).Value)
            If Not Globals.IsLensSelected(lens) Then
                m_pLenses.AddCopyOf(lens, lens.Name)
                CreateLensCommand.FromLens(lens).Record()
                changedList = True
            End If
        Next
        If changedList Then
            UpdateWithNewFavorites()
        End If
    End Sub

    ''' <summary>
    ''' Assigns a calibration to the current lens according to the chosen item's Tag. A calibration
    ''' Tag is used directly. A lens Tag that has a calibration opens the derived-calibration
    ''' dialog, prefilled for example as "40x " plus the Derived text for a 40x lens; OK creates the
    ''' derived calibration, and Cancel keeps the current one. Any other case, including "(none)",
    ''' clears it. The result is applied with ModifyLens, and the combo is rebuilt.
    ''' </summary>
    Private Sub ComboBoxExSpatial_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxExSpatial.SelectedIndexChanged
        If m_Busy Then Exit Sub
        ' Get the Spatial object associated with the CalibrationKey selected
        Dim item = ComboBoxExSpatial.SelectedItem.Tag
        Dim spCal As McSpatialCalib = TryCast(item, McSpatialCalib)
        Dim ncalib As McSpatialCalib = Nothing

        If spCal IsNot Nothing Then
            ncalib = spCal
        Else
            Dim lens As McLens = TryCast(item, McLens)
            Dim exsistingCalibForThisLens = Globals.LensCals.GetCal(lens)
            If Not (m_tLens Is Nothing) AndAlso (Not lens Is Nothing) _
                AndAlso (Not exsistingCalibForThisLens Is Nothing) Then
                ' Get the Spatial object associated with the lense selected
                Dim dlg As New DerivedCalibrationDlg
                dlg.TextBoxCalName.Text = m_tLens.Magnification.ToString() & "x " & My.Resources.Derived
                If dlg.ShowDialog() = DialogResult.OK Then
                    Dim commandDerivedCalib = Commands.CreateDerivedCalib.FromLens(m_tLens, lens)
                    commandDerivedCalib.CalibrationName = dlg.TextBoxCalName.Text
                    commandDerivedCalib.Execute()
                    ncalib = commandDerivedCalib.Output.Value
                Else
                    ncalib = Globals.LensCals.GetCal(m_tLens)
                End If
            Else
                ncalib = Nothing
            End If
        End If

        Dim applyLens = Commands.ModifyLens.FromLens(m_tLens)
        applyLens.Calibration = ncalib
        applyLens.Execute()
        FillCalibNamesComboBox()
    End Sub

    ''' <summary>
    ''' After a Yes, a clone of the application's registered delete-all command is executed.
    ''' </summary>
    Private Sub ButtonItemDelAll_Click(sender As Object, e As EventArgs) Handles ButtonItemDelAll.Click
        If MessageBoxEx.Show(My.Resources.DoYouWantToDeleteALLLenses, _
                             My.Resources.DeleteAllLenses, _
                             Windows.Forms.MessageBoxButtons.YesNo, _
                             Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Application.Commands("Microscopy.Lens.DeleteAll").Clone().Execute()
        End If
    End Sub


    Private Sub ButtonItemDel_Click(sender As Object, e As EventArgs) Handles ButtonItemDel.Click
        Dim delete As New Commands.DeleteLens
        delete.Input.Value = m_tLens
        delete.Execute()
    End Sub

    Private Sub ButtonItemLoadLib_Click(sender As Object, e As EventArgs) Handles ButtonItemLoadLib.Click
        Dim org As New Commands.Open
        org.Execute()
    End Sub

    ''' <summary>
    ''' Focus stays on the names combo, so its Leave handler is called by hand to commit a typed
    ''' rename before saving.
    ''' </summary>
    Private Sub ButtonItemSaveLib_Click(sender As Object, e As EventArgs) Handles ButtonItemSaveLib.Click
        If ComboBoxExLenses.Focused Then
            ComboBoxExLenses_Leave(Nothing, New EventArgs())
        End If
        Dim org As New Commands.Save
        org.Execute()
    End Sub

    ''' <summary>
    ''' Builds a name from the NewLens resource that no selected lens uses: first the plain name,
    ''' then the name with 2, 3 and so on appended. For example, if the plain name and name2 both
    ''' exist, name3 is returned.
    ''' </summary>
    Private Function GetUniqueName() As String
        Dim namePart As String = My.Resources.NewLens
        Dim i As Integer = 1
        Dim name As String = namePart & IIf(i > 1, i.ToString(), "")
        While m_pLenses.Item(name) IsNot Nothing
            i += 1
            name = namePart & IIf(i > 1, i.ToString(), "")
        End While
        Return name
    End Function

    Private Sub ButtonItemNewLens_Click(sender As Object, e As EventArgs) Handles ButtonItemNewLens.Click
        Dim name As String = GetUniqueName()
        Dim create As New CreateLensCommand()
        create.Name = name
        create.Execute()
        ' Focus goes to the names combo so the new lens can be renamed at once.
        ComboBoxExLenses.Focus()
    End Sub

    ''' <summary>
    ''' Applies the current lens to the active image; EnableControls enables this button only when
    ''' an image exists.
    ''' </summary>
    Private Sub ButtonItemApply_Click(sender As Object, e As EventArgs) Handles ButtonItemApply.Click
        Dim applylens As New Commands.ApplyLens
        applylens.Input2.Value = Application.ActiveImage
        applylens.Input.Value = m_tLens
        applylens.Execute()
    End Sub

    ''' <summary>
    ''' Checked already holds the new state here. Checking makes the current lens both the active
    ''' camera lens and the list's active lens; unchecking clears both.
    ''' </summary>
    Private Sub ButtonXActive_Click(sender As Object, e As EventArgs) Handles ButtonXActive.Click
        If ButtonXActive.Checked Then
            Globals.LensCals.ActiveCameraLens = m_tLens
            m_pLenses.ActiveLens = m_tLens
        Else
            Globals.LensCals.ActiveCameraLens = Nothing
            m_pLenses.ActiveLens = Nothing
        End If

        UpdateFromNewLens()
    End Sub

    ''' <summary>
    ''' Only changes to the active lens refresh the editors.
    ''' </summary>
    Private Sub m_pLenses_PropertyChanged(ByVal PropertyChanged As mcLensesPropertyIDs) Handles m_pLenses.PropertyChanged
        Select Case PropertyChanged
            Case mcLensesPropertyIDs.mcLensesActiveLens : UpdateFromNewLens()
        End Select
    End Sub

    ''' <summary>
    ''' Compares each editor with the current lens. For every difference it writes the new value to
    ''' the lens directly and sets the same property on a ModifyLens command. The command is only
    ''' recorded, and only when at least one property was set, because the lens has already been
    ''' changed in place. It runs with m_Busy set, so the editor updates it makes itself do not
    ''' re-enter.
    ''' </summary>
    Private Sub GetValuesToLensFromDialog()
        If m_tLens Is Nothing Then Exit Sub
        Dim bDirty As Boolean
        Try
            ' gets all the values from the dialog and stores the data
            Dim bSaveBusy As Boolean = m_Busy
            m_Busy = True
            Dim cmd As New Commands.ModifyLens
            cmd.Input.Value = m_tLens
            If m_tLens.Name <> ComboBoxExLenses.Text Then
                m_tLens.Name = ComboBoxExLenses.Text
                cmd.Name = ComboBoxExLenses.Text

                ' Change name in list
                If (m_LastSCalListIndex > 0 AndAlso m_LastSCalListIndex < ComboBoxExLenses.Items.Count) Then
                    ' Renaming also updates the text of the lens's entry in the names combo.
                    ComboBoxExLenses.Items.Item(m_LastSCalListIndex).Text = m_tLens.Name
                End If
                bDirty = True
            End If
            If m_tLens.Medium <> ComboBoxExMedium.Text Then
                m_tLens.Medium = ComboBoxExMedium.Text
                cmd.Medium = m_tLens.Medium
                ' A preset medium name (positive Tag) copies its index into the RI editor. The RI
                ' comparison below then sees the difference in this same pass and writes it to the
                ' lens and the command.
                For Each itm As DevComponents.Editors.ComboItem In ComboBoxExMedium.Items
                    If itm.Tag > 0 AndAlso m_tLens.Medium = itm.Text Then
                        McNumericUpDownFormRI.Value = itm.Tag
                    End If
                Next
                bDirty = True
            End If
            If m_tLens.Magnification <> McNumericUpDownFormMagn.Value Then
                m_tLens.Magnification = McNumericUpDownFormMagn.Value
                cmd.Magnification = m_tLens.Magnification
                bDirty = True
            End If
            If m_tLens.NumericalAperture <> McNumericUpDownFormNA.Value Then
                m_tLens.NumericalAperture = McNumericUpDownFormNA.Value
                cmd.NumericalAperture = m_tLens.NumericalAperture
                bDirty = True
            End If
            If m_tLens.RefractiveIndex <> McNumericUpDownFormRI.Value Then
                m_tLens.RefractiveIndex = McNumericUpDownFormRI.Value
                cmd.RefractiveIndex = m_tLens.RefractiveIndex
                ' add any known medium based on RI
                For Each itm As DevComponents.Editors.ComboItem In ComboBoxExMedium.Items
                    If itm.Tag > 0 AndAlso m_tLens.RefractiveIndex = itm.Tag Then
                        ComboBoxExMedium.Text = itm.Text
                        m_tLens.Medium = ComboBoxExMedium.Text
                        cmd.Medium = m_tLens.Medium
                    End If
                Next
                bDirty = True
            End If
            ' Transparent is never stored; the color is kept on the lens as an OLE color value,
            ' and the lens icon in the names combo is redrawn.
            If ColorPickerButtonColorKey.SelectedColor <> Color.Transparent Then
                If m_tLens.ColorKey <> ColorTranslator.ToOle(ColorPickerButtonColorKey.SelectedColor) Then
                    m_tLens.ColorKey = ColorTranslator.ToOle(ColorPickerButtonColorKey.SelectedColor)
                    cmd.ColorKey = ColorPickerButtonColorKey.SelectedColor
                    If m_LastSCalListIndex > 0 AndAlso m_LastSCalListIndex < ComboBoxExLenses.Items.Count Then
                        ComboBoxExLenses.Items.Item(m_LastSCalListIndex).Image = Globals.GetLensIcon(m_tLens, True)
                    End If
                    bDirty = True
                End If
            End If

            If m_tLens.Description <> TextBoxDescr.Text Then
                m_tLens.Description = TextBoxDescr.Text
                cmd.Description = m_tLens.Description
                bDirty = True
            End If

            If m_tLens.Manufacturer <> TextBoxManuf.Text Then
                m_tLens.Manufacturer = TextBoxManuf.Text
                cmd.Manufacturer = m_tLens.Manufacturer
                bDirty = True
            End If

            If m_tLens.PartNumber <> TextBoxPartNumber.Text Then
                m_tLens.PartNumber = TextBoxPartNumber.Text
                cmd.PartNumber = m_tLens.PartNumber
                bDirty = True
            End If

            ' The dirty flag only moves from False to True here.
            If Not m_IsDirty Then
                m_IsDirty = bDirty
                EnableControls()
            End If

            m_Busy = bSaveBusy

            ' Zero properties to set means nothing differed, so nothing is recorded.
            If cmd._propertiesToSet.Count > 0 Then
                cmd.Record()
            End If
        Catch ex As Exception
            QuavoFen.IQL.Application.Globals.MsgBox(ex.Message & "in GetValuesToCalibration...")
        End Try
    End Sub

    '=================================================================================================
    Private Sub SetDirty(Optional ByRef Dirty As Boolean = True)
        If Dirty Then
            ' first store the new calibration values
            GetValuesToLensFromDialog()
        Else
            m_IsDirty = Dirty
        End If
        EnableControls()
    End Sub

    Private Sub ComboBoxExLenses_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxExLenses.TextChanged
    End Sub

    ''' <summary>
    ''' Shared handler for every editor: it ignores programmatic changes, and it sets the busy flag
    ''' so that the write-back cannot cascade into further handler calls.
    ''' </summary>
    Private Sub SetDirtyIfNotBusy()
        If m_Busy Then Exit Sub
        '-------------------------------------------------------------------------------------------------
        m_Busy = True
        SetDirty()
        m_Busy = False
    End Sub

    Private Sub ComboBoxExMediaum_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxExMedium.TextChanged
        SetDirtyIfNotBusy()
    End Sub

    Private Sub McNumericUpDownFormMagn_ValueChanged(sender As Object, e As EventArgs) Handles McNumericUpDownFormMagn.ValueChanged
        SetDirtyIfNotBusy()
    End Sub

    Private Sub McNumericUpDownFormNA_ValueChanged(sender As Object, e As EventArgs) Handles McNumericUpDownFormNA.ValueChanged
        SetDirtyIfNotBusy()
    End Sub

    Private Sub McNumericUpDownFormRI_ValueChanged(sender As Object, e As EventArgs) Handles McNumericUpDownFormRI.ValueChanged
        SetDirtyIfNotBusy()
    End Sub

    Private Sub TextBoxDescr_TextChanged(sender As Object, e As EventArgs) Handles TextBoxDescr.TextChanged
        SetDirtyIfNotBusy()
    End Sub

    Private Sub TextBoxManuf_TextChanged(sender As Object, e As EventArgs) Handles TextBoxManuf.TextChanged
        SetDirtyIfNotBusy()
    End Sub

    Private Sub TextBoxPartNumber_TextChanged(sender As Object, e As EventArgs) Handles TextBoxPartNumber.TextChanged
        SetDirtyIfNotBusy()
    End Sub

    Private Sub ColorPickerButtonColorKey_SelectedColorChanged(sender As Object, e As EventArgs) Handles ColorPickerButtonColorKey.SelectedColorChanged
        SetDirtyIfNotBusy()
    End Sub


    Private Sub UpdateColorScheme()
        m_mcColorScheme.UpdateGridEXColorScheme(GridEXData)
    End Sub

    Private Sub m_mcColorScheme_PreferredColorsChanged(preferredColors As Dictionary(Of McColorScheme.McPreferredColors, Color)) Handles m_mcColorScheme.PreferredColorsChanged
        UpdateColorScheme()
    End Sub

    Private Sub ComboBoxExLenses_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ComboBoxExLenses.Validating
    End Sub

    ''' <summary>
    ''' Makes the given lens current and rebuilds everything. If the lens is not in the selected
    ''' list, FillNamesComboBox falls back to "(none)" and clears it.
    ''' </summary>
    Private Sub m_mcSystemSettings_ActivateLens(lens As McLens) Handles m_mcSystemSettings.ActivateLens
        m_tLens = lens
        RefreshLensList()
    End Sub

    Private Sub m_mcSystemSettings_ActiveCameraChanged() Handles m_mcSystemSettings.ActiveCameraChanged
        RefreshLensList()
    End Sub

    ''' <summary>
    ''' Answers the query with the lens shown in the editors, not with the active camera lens.
    ''' </summary>
    Private Sub m_mcSystemSettings_GetActiveLens(ByRef lens As McLens) Handles m_mcSystemSettings.GetActiveLens
        lens = m_tLens
    End Sub

    Private Sub m_mcSystemSettings_LensListChanged() Handles m_mcSystemSettings.LensListChanged
        RefreshLensList()
    End Sub

    ''' <summary>
    ''' Only a calibration change for the lens being edited refreshes the editors.
    ''' </summary>
    Private Sub _lensCals_LensCalibrationChanged(lens As McLens, newCal As McSpatialCalib) Handles _lensCals.LensCalibrationChanged
        If m_tLens Is lens Then
            UpdateFromNewLens()
        End If
    End Sub

    ''' <summary>
    ''' Stores the user's proposed width for the column, replacing any earlier entry; resizes during
    ''' table rebuilds are ignored.
    ''' </summary>
    Private Sub GridEXData_SizingColumn(sender As Object, e As SizingColumnEventArgs) Handles GridEXData.SizingColumn
        If m_Busy Then Exit Sub
        Dim key As String = e.Column.Key
        If m_Widths.ContainsKey(key) Then
            m_Widths.Remove(key)
        End If
        m_Widths.Add(key, e.ProposedWidth)
    End Sub

    ''' <summary>
    ''' Only the first sort key is remembered; removing all sort keys leaves the last saved key in
    ''' place.
    ''' </summary>
    Private Sub GridEXData_SortKeysChanged(sender As Object, e As EventArgs) Handles GridEXData.SortKeysChanged
        If m_Busy Then Exit Sub
        If GridEXData.RootTable.SortKeys.Count > 0 Then
            With GridEXData.RootTable.SortKeys(0)
                m_SortKeys = .Column.Key
                m_SortOrderAsc = (.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Builds the view's row filter from the two filter combos, joined with AND when both are set.
    ''' A manufacturer is matched as a substring, with quotes doubled; for example, A'B gives
    ''' "colManufacturer LIKE '*A''B*'". A magnification must match exactly and is formatted with
    ''' the invariant culture, so 2.5 becomes "colMagnification = 2.5" in any locale. With both
    ''' combos on "All" the filter is empty and every row shows.
    ''' </summary>
    Private Sub ApplySearchFilter()
        Dim filterStr As String = ""
        Dim reqManufName As String = ComboBoxExManufacturers.SelectedItem.Tag
        If reqManufName.Length > 0 Then
            filterStr = ColEnum.colManufacturer.ToString() & " LIKE '*" & reqManufName.Replace("'", "''") & "*'"
        End If

        Dim reqMagnification As Double = ComboBoxExMagnification.SelectedItem.Tag
        If reqMagnification > 0 Then
            If filterStr.Length > 0 Then
                filterStr = filterStr & " AND "
            End If

            Dim magnificationStr As String = ColEnum.colMagnification.ToString() & " = " & reqMagnification.ToString(Globalization.CultureInfo.InvariantCulture)
            filterStr = filterStr & magnificationStr
        End If

        Dim dataView = DirectCast(GridEXData.DataSource, DataView)
        If (dataView IsNot Nothing) Then
            dataView.RowFilter = filterStr
        End If
    End Sub

    ''' <summary>
    ''' The magnification list is rebuilt for the new manufacturer with m_Busy set, so its reset to
    ''' "All" does not filter twice; the filter is then applied once.
    ''' </summary>
    Private Sub ComboBoxExManufacturers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxExManufacturers.SelectedIndexChanged
        If m_Busy Then Exit Sub
        m_Busy = True
        FillMagnificationsCombo(GetDataTable)
        m_Busy = False
        ApplySearchFilter()
    End Sub

    Private Sub ComboBoxExMagnification_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxExMagnification.SelectedIndexChanged
        If m_Busy Then Exit Sub
        ApplySearchFilter()
    End Sub
End Class
