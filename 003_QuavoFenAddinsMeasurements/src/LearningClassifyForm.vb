' Edits a learning-classification recipe taken from the measurement data passed to Init: one grid
' lists the recipe's reference classes, another lists measurements with a selection check box and
' a weight. Init must run before the form loads, because Load reads the recipe from that data and
' then rebuilds both grids through UpdateControlsFromNewRecipe. The toolbar handlers call the same
' rebuild after each load, save, reset or generate step. Checking or unchecking a measurement goes
' through ModifyList, which adds it to or removes it from the recipe's measures. Picking reference
' objects for a class hides the form with Retry and leaves the class index in ActiveClassIndex.
Imports QuavoFen.IQL.Application

Public Class LearningClassifyForm


    ''' <summary>
    ''' m_IgnoreUpdate is still True from its initializer while InitializeComponent runs, so
    ''' handlers that check it ignore events raised during designer setup; it is cleared only
    ''' afterwards.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        m_IgnoreUpdate = False


        MySuperTooltip.AddSuperTooltipToTree(Me, True, "")
    End Sub

    ''' <summary>
    ''' Supplies both the options and the recipe; Load returns early while this is Nothing, and
    ''' m_OptionsLoc throws if it is read before Init.
    ''' </summary>
    Private m_MMData As McMMData

    ''' <summary>
    ''' Call before the form is shown; without it the Load handler fills nothing.
    ''' </summary>
    Public Sub Init(ByVal md As McMMData)
        m_MMData = md
        ' Once SingleVarCS::Init is called the options are loaded
        ' and changes result in the saving of these options so, we don't want to allow
        ' the controls to access the option data until the Init function is called.
        LoadOptions()
    End Sub


    ''' <summary>
    ''' Column keys of the measurement DataTable; NameForDB holds the combined measurement name,
    ''' kept hidden and used to rebuild a MeasEntry for a row.
    ''' </summary>
    Private colNameForDB As String = "NameForDB"
    Private colID As String = "ID"
    Private colMeasurementID As String = "MeasurementID"
    Private colMeasurementName As String = "MeasurementName"
    Private Const colSelected As String = "Selected"
    Private Const colWeight As String = "Weight"


    ''' <summary>
    ''' Raised while grids are rebuilt so the class-name edit handler and the auto-weight click
    ''' handler skip the events that the rebuild itself causes.
    ''' </summary>
    Public m_IgnoreUpdate As Boolean = True

    ''' <summary>
    ''' Set in Load; every handler writes to this object as the user edits, and OK only validates
    ''' it.
    ''' </summary>
    Private m_LCRecipe As LearningClassificationRecipe


    ''' <summary>
    ''' Shortcut to the options of m_MMData; it throws a NullReferenceException if read before Init.
    ''' </summary>
    Private ReadOnly Property m_OptionsLoc() As McMMOptions
        Get
            Return m_MMData.Options
        End Get
    End Property


    Private Sub FillClassesTable()
        SetupClassesList()
    End Sub

    ''' <summary>
    ''' Clears the class grid and adds one row per class in list order, so a grid row index equals
    ''' the class index; the button, name-edit and color-edit handlers depend on that when they
    ''' index m_LCRecipe.Classes.
    ''' </summary>
    Private Sub SetupClassesList()
        With Me.GridEXClasses
            .BoundMode = Janus.Windows.GridEX.BoundMode.Bound
            .KeepRowSettings = True
            .RowHeaderContent = CType(3, Janus.Windows.GridEX.RowHeaderContent)
            .ColumnAutoResize = True
            .SelectionMode = CType(2, Janus.Windows.GridEX.SelectionMode)
            .CellSelectionMode = CType(0, Janus.Windows.GridEX.CellSelectionMode)

            Dim bmp As Bitmap = QuavoFen.Controls.Common.Vb.Common.ResizeBitmap(My.Resources.mmselect_32, 16, 16)
            .RootTable.Columns("cPickSelected").ButtonImage = bmp
            .RootTable.Columns("cPickSelected").HeaderImage = bmp

            .RootTable.Columns("cDelete").ButtonImage = QuavoFen.Controls.Common.Vb.Common.ResizeBitmap(My.Resources.close_a_32, 16, 16)
            .RootTable.Columns("cDelete").HeaderImage = QuavoFen.Controls.Common.Vb.Common.ResizeBitmap(My.Resources.closeclose_a_32, 16, 16)

            .RootTable.Columns("cClassColor").HeaderImage = QuavoFen.Controls.Common.Vb.Common.ResizeBitmap(My.Resources.palette_32, 16, 16)

            bmp = QuavoFen.Controls.Common.Vb.Common.ResizeBitmap(My.Resources.reload_32, 16, 16)
            .RootTable.Columns("cReset").ButtonImage = bmp
            .RootTable.Columns("cReset").HeaderImage = bmp

            .AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
            .CellToolTip = CType(4, Janus.Windows.GridEX.CellToolTip)
            .ClearItems()
            For Each cls As RefClass In m_LCRecipe.Classes
                ' Count text is the number of object indices, with the loaded count appended when
                ' positive: 5 indices and 12 loaded objects show "5(12)", 5 and 0 show "5".
                Dim str As String = cls.ObjectIndices.Count
                If (cls.LoadedObjectCount > 0) Then
                    str = str & "(" & cls.LoadedObjectCount.ToString & ")"
                End If

                Dim row As Janus.Windows.GridEX.GridEXRow = .AddItem(cls.ClassDescr.DisplayName, str)
                row.Cells("cClassColor").Image = cls.ClassDescr.Icon
            Next
        End With
        ' Localizes the grid only after its rows have been added.
        McApplication.ThisApplication.LocalizeGrid(GridEXClasses, My.Resources.ResourceManager)
    End Sub

    ''' <summary>
    ''' RetrieveStructure builds the grid columns from the DataTable columns, so the column settings
    ''' below must come after it; the hidden NameForDB column stays in the row data for the handlers
    ''' to read.
    ''' </summary>
    Private Sub SetupFiltersList(ByRef m_DataTable As DataTable)

        With Me.GridEXFilters
            .BoundMode = Janus.Windows.GridEX.BoundMode.Unbound
            .SetDataBinding(m_DataTable, "")
            .SelectionMode = CType(2, Janus.Windows.GridEX.SelectionMode)
            .CellSelectionMode = CType(0, Janus.Windows.GridEX.CellSelectionMode)
            .RetrieveStructure()
            .RootTable.Columns(colNameForDB).Visible = False
            .ColumnAutoResize = True

            .RootTable.Columns(colSelected).Width = 20
            .RootTable.Columns(colSelected).Caption = ""
            .RootTable.Columns(colSelected).AllowSort = False
            .RootTable.Columns(colSelected).HeaderImage = QuavoFen.Controls.Common.Vb.Common.ResizeBitmap(My.Resources.ok_32, 16, 16)
            .RootTable.Columns(colSelected).HeaderToolTip = My.Resources.ToggleSelectionOfAllMeasurements

            .AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
            .RootTable.Columns(colMeasurementName).EditType = CType(0, Janus.Windows.GridEX.EditType)
            .RootTable.Columns(colWeight).EditType = CType(0, Janus.Windows.GridEX.EditType)
            ' Weights are shown with four decimals, e.g. 0.5 as "0.5000".
            .RootTable.Columns(colWeight).FormatString = "F4"
            .RootTable.Columns(colWeight).Width = 40
            .CellToolTip = CType(4, Janus.Windows.GridEX.CellToolTip)

        End With
    End Sub

    ''' <summary>
    ''' Builds the measurement table in two passes: the recipe's current measures come first,
    ''' checked and with their weights, then the numerical selected measurements not yet in the
    ''' recipe, unchecked with weight 0. Column order NameForDB, Selected, name, weight is relied
    ''' on: the value-changed handler tests column index 1 and the row formatter puts an icon in
    ''' cell 2.
    ''' </summary>
    Private Sub FillFiltersTable()
        m_IgnoreUpdate = True

        ' Any failing statement is skipped and execution continues with the next one, so one bad
        ' entry does not stop the table from being built.
        On Error Resume Next

        Dim dt As New DataTable
        dt.Columns.Add(colNameForDB, GetType(String))
        dt.Columns.Add(colSelected, GetType(Boolean)).Caption = ""
        dt.Columns.Add(colMeasurementName, GetType(String)).Caption = LocalString("Measurement")
        dt.Columns.Add(colWeight, GetType(Double)).Caption = My.Resources.Weight

        For Each cm As ClassificationMeasure In m_LCRecipe.Measures
            Dim entry As MeasEntry = cm.Measurement
            Dim md As MeasDescriptor = m_OptionsLoc.AllMeasurements(entry.MeasDBName)
            ' The descriptor indexed by the entry's 2D stats field gives the text for the name
            ' column.
            Dim str As String = md(entry.StatsField2D)
            Dim isSel As Boolean = True


            dt.Rows.Add(entry.CombinedName, isSel, str, cm.Weight)
        Next

        For Each entry As MeasEntry In m_OptionsLoc.SelMeasurements
            If (m_OptionsLoc.IsMeasurementNumerical(entry.MeasDBName)) Then


                ' Skips measurements already added in the first pass so each appears once.
                If (m_LCRecipe.Measures.ContainsMeas(entry.CombinedName)) Then
                    Continue For
                End If
                Dim md As MeasDescriptor = Me.m_OptionsLoc.AllMeasurements(entry.MeasDBName)
                Dim str As String = md(entry.StatsField2D)
                Dim isSel As Boolean = False

                dt.Rows.Add(entry.CombinedName, isSel, str, 0)
            End If
        Next

        SetupFiltersList(dt)

        m_IgnoreUpdate = False

    End Sub

    ''' <summary>
    ''' Sets every row's check box to the given value and passes each row's measurement to
    ''' ModifyList, so the recipe's measures follow the grid; adding an existing measure or removing
    ''' an absent one does nothing.
    ''' </summary>
    Private Sub SelectAllMeasures(ByVal bSelectElseReset As Boolean)
        Dim bSelectElseReset_ As Boolean = bSelectElseReset
        Dim bIgnoreItemCheckEvent As Boolean = True
        With Me.GridEXFilters
            Dim meas As String
            For Each r As Janus.Windows.GridEX.GridEXRow In .GetRows
                r.BeginEdit()
                r.Cells(colSelected).Value = bSelectElseReset_
                meas = r.Cells(colNameForDB).Value
                ModifyList(bSelectElseReset_, New MeasEntry(meas))
                r.EndEdit()
            Next
        End With
    End Sub

    ''' <summary>
    ''' Clicking the Selected header toggles all rows based on the first row: if it is checked every
    ''' row is cleared, otherwise every row is set. With no rows the flag stays False and nothing
    ''' changes; any exception is ignored.
    ''' </summary>
    Private Sub GridEXLenses_ColumnHeaderClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXFilters.ColumnHeaderClick
        If e.Column.Key = colSelected Then
            Dim bSelectElseReset As Boolean
            Try
                Dim row As Janus.Windows.GridEX.GridEXRow
                For Each row In GridEXFilters.GetRows
                    bSelectElseReset = Not row.Cells(e.Column.Key).Value
                    Exit For

                Next
                SelectAllMeasures(bSelectElseReset)
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Applies the color scheme to both grids, takes the recipe from the data and fills the
    ''' controls; nothing happens if Init was not called.
    ''' </summary>
    Private Sub SingleVariableClassForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If m_MMData Is Nothing Then
            Return
        End If

        g_pApp.ColorScheme.UpdateGridEXColorScheme(GridEXFilters)
        g_pApp.ColorScheme.UpdateGridEXColorScheme(GridEXClasses)

        m_LCRecipe = m_MMData.LearningClassification
        UpdateControlsFromNewRecipe()
    End Sub

    ''' <summary>
    ''' Refills the class grid, then the measurement grid, then the toolbar state, with
    ''' m_IgnoreUpdate raised around the rebuild.
    ''' </summary>
    Private Sub UpdateControlsFromNewRecipe()
        m_IgnoreUpdate = True
        FillClassesTable()
        FillFiltersTable()
        EnableControls()
        m_IgnoreUpdate = False
    End Sub

    Private Sub LoadOptions()
    End Sub

    Private Sub SaveOptions()
    End Sub


    ''' <summary>
    ''' Checks in order and reports only the first failure: at least one class, no class that has
    ''' neither object indices nor loaded objects (0 indices with 3 loaded passes), and at least one
    ''' measure.
    ''' </summary>
    Private Function ValidateRecipe() As Boolean
        If m_LCRecipe.Classes.Count = 0 Then
            DevComponents.DotNetBar.MessageBoxEx.Show(My.Resources.NoClassesAreDefinedPleaseAddClassification, My.Resources.InvalidClassificationRecipe, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        For Each cls As RefClass In m_LCRecipe.Classes
            If (cls.ObjectIndices.Count = 0) AndAlso (cls.LoadedObjectCount = 0) Then
                DevComponents.DotNetBar.MessageBoxEx.Show(String.Format(My.Resources.ClassX0IsEmptyPleaseSelectReferenceObjects, cls.ClassDescr.DisplayName), My.Resources.InvalidClassificationRecipe, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        Next

        If m_LCRecipe.Measures.Count = 0 Then
            DevComponents.DotNetBar.MessageBoxEx.Show(My.Resources.NoMeasurementsAreSelectedPleaseAddSomeClas, My.Resources.InvalidClassificationRecipe, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Setting DialogResult closes the modal form, which only happens once the recipe validates.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        If Not ValidateRecipe() Then
            Return
        End If
        SaveOptions()
        DialogResult = DialogResult.OK
    End Sub


    Private Sub CancelButton_Renamed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton_Renamed.Click
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Apply is enabled only when a global classification exists; the auto-weight box mirrors the
    ''' recipe's AutoWeight flag.
    ''' </summary>
    Public Sub EnableControls()
        buttonItemApplyRecipe.Enabled = Not (McMeasurements.ThisAddin.GlobalLearningClassification Is Nothing)
        Me.CheckBoxItemAutoWeight.Checked = m_LCRecipe.AutoWeight
    End Sub

    ''' <summary>
    ''' Puts the measurement's icon into cell 2, the name column, as each row is drawn; rows whose
    ''' descriptor is missing, or that throw, are left without an icon.
    ''' </summary>
    Private Sub GridEXFilters_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXFilters.FormattingRow
        Try
            Dim m As New MeasEntry(e.Row.Cells(colNameForDB).Value)
            Dim md As MeasDescriptor = m_OptionsLoc.AllMeasurements(m.MeasDBName)
            If Not (md Is Nothing) Then
                e.Row.Cells(2).Image = Globals.GetCartoon(md, True)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub GridEXFilters_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXFilters.CellUpdated
        Dim meas As String = sender.GetRow.Cells(0).Value
    End Sub
    ''' <summary>
    ''' Adds or removes one measure by combined name, returning early when the recipe already
    ''' matches the request. When adding to a recipe that has loaded objects, the loaded count is
    ''' read before the add and both grids are rebuilt afterwards; a removal never rebuilds.
    ''' </summary>
    Private Sub ModifyList(ByVal bAddElseRemove As Boolean, ByVal m As MeasEntry)
        If (bAddElseRemove) Then
            If (m_LCRecipe.Measures.ContainsMeas(m.CombinedName)) Then
                Return
            End If


            Dim bReload As Boolean = (m_LCRecipe.LoadedObjectCount > 0)
            m_LCRecipe.Measures.AddMeas(m)
            If (bReload) Then
                UpdateControlsFromNewRecipe()
            End If

        Else
            If (Not m_LCRecipe.Measures.ContainsMeas(m.CombinedName)) Then
                Return
            End If

            m_LCRecipe.Measures.RemoveMeas(m.CombinedName)
        End If

    End Sub

    ''' <summary>
    ''' Acts only on column index 1, the Selected column. It finds the DataTable row whose NameForDB
    ''' matches the edited row, falling back to row 0 when none matches, commits pending edits with
    ''' AcceptChanges, reads the check value and passes it to ModifyList.
    ''' </summary>
    Private Sub GridEXFilters_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXFilters.CellValueChanged
        If e.Column.Index = 1 Then  ' selection column changed
            Dim sel As Boolean
            Dim meas As String = sender.GetRow.Cells(colNameForDB).Value
            Dim entry As New MeasEntry(meas)
            Dim md As MeasDescriptor = Me.m_OptionsLoc.AllMeasurements(entry.MeasDBName)

            With DirectCast(GridEXFilters.DataSource, DataTable)
                Dim rowIdx As Integer = 0
                For k As Integer = 0 To .Rows.Count - 1
                    If CStr(.Rows(k)(colNameForDB)) = meas Then
                        rowIdx = k
                        Exit For
                    End If
                Next
                sel = CBool(.Rows(rowIdx)(1))

                .AcceptChanges()
                sel = CBool(.Rows(rowIdx)(1))
            End With

            ModifyList(sel, entry)
        End If
    End Sub

    ''' <summary>
    ''' Writes an edited name back to the class with the same index; edits during a rebuild, to
    ''' other columns or outside the class range are ignored.
    ''' </summary>
    Private Sub GridEXClasses_CellEdited(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXClasses.CellEdited
        If Me.m_IgnoreUpdate Then
            Return
        End If

        If Not (e.Column.Index = 0) Then
            Return     'Name Column
        End If

        If sender.GetRow Is Nothing Then
            Return
        End If

        Dim i As Integer = sender.GetRow.RowIndex
        If (i < 0) OrElse (i >= m_LCRecipe.Classes.Count) Then
            Return
        End If


        Dim row As Janus.Windows.GridEX.GridEXRow = sender.GetRow
        Dim className As String = CStr(row.Cells(e.Column).Value) 'Gets the edited value.
        m_LCRecipe.Classes(i).ClassDescr.DisplayName = className
    End Sub

    ''' <summary>
    ''' Appends a new class and rebuilds the class grid.
    ''' </summary>
    Private Sub ButtonItemAddClass_Click(ByVal sender As Object, ByVal e As EventArgs)
        m_LCRecipe.Classes.AddClass()
        FillClassesTable()
    End Sub

    ''' <summary>
    ''' Row buttons: delete removes the class and refills the grid, so later rows shift down one
    ''' index; pick stores the index and hides the form with Retry for the caller to read
    ''' ActiveClassIndex; reset resets that class and refills.
    ''' </summary>
    Private Sub GridEXClasses_ColumnButtonClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXClasses.ColumnButtonClick
        Dim i As Integer = sender.GetRow.RowIndex
        If i < 0 Then
            Return
        End If

        If (i >= m_LCRecipe.Classes.Count) Then
            Return
        End If


        If (e.Column.Key = "cDelete") Then
            m_LCRecipe.Classes.RemoveAt(i)
            FillClassesTable()
        ElseIf (e.Column.Key = "cPickSelected") Then
            ActiveClassIndex = i
            DialogResult = DialogResult.Retry
            Hide()
        ElseIf (e.Column.Key = "cReset") Then
            m_LCRecipe.Classes(i).Reset()
            FillClassesTable()
        End If
    End Sub

    ''' <summary>
    ''' Header clicks act on every class: delete clears the list and reset resets each class; other
    ''' headers do nothing.
    ''' </summary>
    Private Sub GridEXClasses_ColumnHeaderClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXClasses.ColumnHeaderClick
        If (e.Column.Key = "cDelete") Then
            m_LCRecipe.Classes.Clear()
            FillClassesTable()
        ElseIf (e.Column.Key = "cClassName") Then    'Name Column; do nothing when clicked 
        ElseIf (e.Column.Key = "cReset") Then
            For Each cls As RefClass In m_LCRecipe.Classes
                cls.Reset()
            Next
            FillClassesTable()
        End If
    End Sub

    ''' <summary>
    ''' Set only by the pick button, just before the form hides with Retry.
    ''' </summary>
    Public ActiveClassIndex As Integer
    ''' <summary>
    ''' Ends a color edit: hides the picker, stores its color in the class and refreshes the row's
    ''' icon from the class descriptor.
    ''' </summary>
    Private Sub GridEXClasses_EndCustomEdit(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.EndCustomEditEventArgs) Handles GridEXClasses.EndCustomEdit
        If sender.GetRow Is Nothing Then
            Return
        End If

        Dim i As Integer = sender.GetRow.RowIndex
        If i < 0 Then
            Return
        End If
        If (i >= m_LCRecipe.Classes.Count) Then
            Return
        End If


        ColorPickerButtonRC.Visible = False
        m_LCRecipe.Classes(i).ClassDescr.LineColor = Me.ColorPickerButtonRC.SelectedColor
        Dim row As Janus.Windows.GridEX.GridEXRow = sender.GetRow
        row.Cells("cClassColor").Image = m_LCRecipe.Classes(i).ClassDescr.Icon
    End Sub

    ''' <summary>
    ''' Starts a color edit: loads the picker with the class's current color and hands it to the
    ''' grid as the edit control; rows outside the class range are ignored.
    ''' </summary>
    Private Sub GridEXClasses_InitCustomEdit(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.InitCustomEditEventArgs) Handles GridEXClasses.InitCustomEdit
        Dim i As Integer = sender.GetRow.RowIndex
        If i < 0 Then
            Return
        End If
        If (i >= m_LCRecipe.Classes.Count) Then
            Return
        End If


        ColorPickerButtonRC.SelectedColor = m_LCRecipe.Classes(i).ClassDescr.LineColor
        ColorPickerButtonRC.Visible = True
        e.EditControl = ColorPickerButtonRC

    End Sub

    ''' <summary>
    ''' Runs the load command, then rebuilds the grids from m_LCRecipe; the recipe reference itself
    ''' is not fetched again from m_MMData.
    ''' </summary>
    Private Sub ButtonItemLoadLC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemLoadLC.Click
        Dim cmd As New LoadClassificationCommand
        cmd.Execute()
        cmd = Nothing
        UpdateControlsFromNewRecipe()
    End Sub

    ''' <summary>
    ''' Saving requires a valid recipe; the grids are rebuilt afterwards.
    ''' </summary>
    Private Sub ButtonItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem1.Click
        If Not ValidateRecipe() Then
            Return
        End If
        Dim cmd As New SaveClassificationCommand
        cmd.Execute()
        cmd = Nothing
        UpdateControlsFromNewRecipe()
    End Sub

    Private Sub ButtonItemResetRecipe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemResetRecipe.Click
        m_LCRecipe.Reset()
        UpdateControlsFromNewRecipe()
    End Sub

    ''' <summary>
    ''' Requires a valid recipe; the rebuild afterwards also refreshes the Apply button state
    ''' through EnableControls.
    ''' </summary>
    Private Sub buttonItemSetGlobal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonItemSetGlobal.Click
        If Not ValidateRecipe() Then
            Return
        End If
        Dim cmd As New SetGlobalClassificationCommand
        cmd.Execute()
        cmd = Nothing

        UpdateControlsFromNewRecipe()
    End Sub

    ''' <summary>
    ''' Runs the command that loads the global classification, then rebuilds the grids.
    ''' </summary>
    Private Sub buttonItemApplyRecipe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonItemApplyRecipe.Click
        Dim cmd As New LoadGlobalClassificationCommand
        cmd.Execute()
        cmd = Nothing

        UpdateControlsFromNewRecipe()
    End Sub

    ''' <summary>
    ''' Generation requires a valid recipe and rebuilds the grids afterwards so updated counts and
    ''' weights are shown.
    ''' </summary>
    Private Sub ButtonItemCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemCalc.Click
        If Not ValidateRecipe() Then
            Return
        End If
        m_LCRecipe.GenerateRecipe()
        UpdateControlsFromNewRecipe()
    End Sub

    ''' <summary>
    ''' Ignored during a rebuild; otherwise copies the check state to the recipe and regenerates it
    ''' without calling ValidateRecipe.
    ''' </summary>
    Private Sub CheckBoxItemAutoWeight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxItemAutoWeight.Click
        If m_IgnoreUpdate Then
            Return
        End If


        m_LCRecipe.AutoWeight = Me.CheckBoxItemAutoWeight.Checked
        m_LCRecipe.GenerateRecipe()

        UpdateControlsFromNewRecipe()
    End Sub

    ''' <summary>
    ''' Appends a new class and rebuilds the class grid.
    ''' </summary>
    Private Sub ButtonItemAddClass_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemAddClass.Click
        m_LCRecipe.Classes.AddClass()
        FillClassesTable()
    End Sub

    ''' <summary>
    ''' Checks every measurement row and adds each to the recipe.
    ''' </summary>
    Private Sub ButtonItemAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemAddAll.Click
        SelectAllMeasures(True)
    End Sub

    ''' <summary>
    ''' Clears every measurement row and removes each from the recipe.
    ''' </summary>
    Private Sub ButtonItemResetClassifiers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemResetClassifiers.Click
        SelectAllMeasures(False)
    End Sub

End Class
