' Shows the measurement values of one object from the data returned by GetMD in a collapsible
' grid, next to a viewer zoomed onto that object's bounding box. Panel setup loads the saved
' layout, hooks the shared gLocalEvents and does a first fill, and termination saves the layout
' and unhooks. UpdateData events with matching flags call FillGrid. FillGrid picks the object,
' builds a table with FillDataTable, binds it as a self-referencing tree, restores expanded rows
' and fits the viewer. The NumericUpDownObjectN control works the other way, changing the
' selection through HighlightSelectedFeature. IgnoreObjectNumberChange stops the two directions
' from feeding each other.
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Engine

<System.Runtime.InteropServices.Guid("5D8CF4D2-71D4-4d5e-8962-6DEFF8B770E4")> _
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
<System.Runtime.InteropServices.ProgId("QuavoFen.Addins.Measurements.MObjectWindow")> _
Partial Public Class MObjectWindow

    ''' <summary>
    ''' Set in InitializePanel and cleared in PanelTerminated1, so UpdateData events reach this
    ''' window only while the panel is set up. While it is Nothing, IsVisible returns False and
    ''' FillGrid clears the display.
    ''' </summary>
    Private WithEvents mLocalEvents As LocalEvents
    ''' <summary>
    ''' Holds the data last fetched by FillGrid or HighlightSelectedFeature, and is cleared on
    ''' termination.
    ''' </summary>
    Private m_MMData As McMMData
    ''' <summary>
    ''' Set to True while code writes NumericUpDownObjectN.Value, so that its ValueChanged handler
    ''' does not change the selection again. Every exit path that sets it must reset it.
    ''' </summary>
    Private IgnoreObjectNumberChange As Boolean
    ''' <summary>
    ''' When True, the image panel and splitter dock at the top and are sized by height. When False
    ''' they dock at the left and are sized by width. The value is saved with the other settings.
    ''' </summary>
    Public VewLocationTop As Boolean = False

    Public Sub New()
        InitializeComponent()
        Me.MySuperTooltip.AddSuperTooltipToTree(Me, True, My.Resources.Resources._sModule)
        QuavoFen.IQL.Application.McRibbon.ConvertTreeTagsToCommands(Me)
    End Sub

    ''' <summary>
    ''' Returns False before initialisation, after termination, or while the panel is collapsed.
    ''' </summary>
    Private Function IsVisible() As Boolean
        If mLocalEvents Is Nothing OrElse Not Expanded Then Return False
        Return True
    End Function

    Public Sub SetViewOnTop(ByVal loc As Boolean)
        VewLocationTop = loc
        Dim sSettings As QuavoFen.IQL.Application.McSettings = g_pApp.Settings(g_pApp.Name, "McMeasurements")

        If VewLocationTop Then
            PanelEx1.Dock = DockStyle.Top
            ExpandableSplitter1.Dock = DockStyle.Top
            ' Restores the size saved for this orientation, defaulting to half the window, e.g.
            ' Height 400 gives 200.
            ExpandableSplitter1.ExpandableControl.Height = sSettings.[Get]("ObjectWindowSplitterY", Me.Height / 2)
        Else
            PanelEx1.Dock = DockStyle.Left
            ExpandableSplitter1.Dock = DockStyle.Left
            ExpandableSplitter1.ExpandableControl.Width = sSettings.[Get]("ObjectWindowSplitterX", Me.Width / 2)
        End If

    End Sub

    ''' <summary>
    ''' Restores height and splitter state first, then the orientation. SetViewOnTop reads the saved
    ''' splitter size for that orientation. Finally the ViewOnTop command check mark is synced with
    ''' the result.
    ''' </summary>
    Private Sub LoadMySettings()

        Dim sSettings As QuavoFen.IQL.Application.McSettings = g_pApp.Settings(g_pApp.Name, "McMeasurements")
        Me.Height = sSettings.[Get]("ObjectWindowHeight", Me.Height)
        ExpandableSplitter1.Expanded = sSettings.[Get]("ObjectWindowSplitterExpanded", ExpandableSplitter1.Expanded)
        SetViewOnTop(CBool(sSettings.[Get]("VewLocationTop", False)))
        g_pApp.Commands("Measure.Measurements.ObjectWindow.ViewOnTop").Checked = VewLocationTop
    End Sub

    ''' <summary>
    ''' Only the splitter dimension of the current orientation is written, so the other orientation
    ''' keeps its previously saved size.
    ''' </summary>
    Friend Sub SaveMySettings()
        Dim sSettings As QuavoFen.IQL.Application.McSettings = g_pApp.Settings(g_pApp.Name, "McMeasurements")
        sSettings.[Set]("ObjectWindowHeight", Me.Height)
        sSettings.[Set]("VewLocationTop", VewLocationTop)
        sSettings.[Set]("ObjectWindowSplitterExpanded", ExpandableSplitter1.Expanded)
        If VewLocationTop Then    ' positions changed, need to reset sizes
            sSettings.[Set]("ObjectWindowSplitterY", ExpandableSplitter1.ExpandableControl.Height)
        Else
            sSettings.[Set]("ObjectWindowSplitterX", ExpandableSplitter1.ExpandableControl.Width)
        End If
    End Sub

#Region "McPanel interface"

    ''' <summary>
    ''' Takes the colour scheme and panel collection from the application so their WithEvents
    ''' handlers are attached. Setting them to Nothing detaches both when the application goes away.
    ''' </summary>
    Private Sub MObjectWindow_ApplicationChanged(ByVal mcApplication As QuavoFen.IQL.Application.McApplication) Handles Me.ApplicationChanged
        If mcApplication IsNot Nothing Then
            m_mcColorScheme = mcApplication.ColorScheme
            UpdateColorScheme()
            _panels = mcApplication.Panels
        Else
            m_mcColorScheme = Nothing
            _panels = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Any runtime error in this handler jumps to L0 and is reported through g_pApp.ShowError.
    ''' g_pApp is filled in first because LoadMySettings needs it.
    ''' </summary>
    Private Sub InitializePanel(ByVal mcApplication As QuavoFen.IQL.Application.McApplication) Handles Me.PanelInitialized
        On Error GoTo L0
        If g_pApp Is Nothing Then g_pApp = mcApplication

        LoadMySettings()

        ' Hooks the shared event source before the update below is fired.
        mLocalEvents = gLocalEvents

        Dim tool As Object = gManualMeasurements.ActiveTool
        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)
        ' An explicit TabChanged fill, so the grid is populated right away.
        FillGrid(Globals.eChangeFlags.TabChanged)
        Exit Sub
L0:
        g_pApp.ShowError(LocalString("Error while initializing Measurements Dialog"), Err())
    End Sub

    Private Sub MObjectWindow_PanelExpanded() Handles Me.PanelExpanded
        FillGrid(Globals.eChangeFlags.TabChanged)
    End Sub

    ''' <summary>
    ''' Saves the layout before the references are dropped. The update is fired after mLocalEvents
    ''' is cleared, so this window does not handle it.
    ''' </summary>
    Private Sub PanelTerminated1(ByVal mcApplication As QuavoFen.IQL.Application.McApplication) Handles Me.PanelTerminated
        SaveMySettings()
        mLocalEvents = Nothing
        m_MMData = Nothing
        If gLocalEvents IsNot Nothing Then
            gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Builds one top-level row per selected measurement that has a value. Each row's ID equals its
    ''' row index when added. Multi-dimensional measurements also get child rows whose MeasurementID
    ''' is the parent's ID. Example: a first measurement whose per-element values form a 3-item
    ''' array with lower bound 0 gives row 0 (parent -1), then rows 1 to 3 named Name[1] to Name[3]
    ''' with parent 0.
    ''' </summary>
    Private Function FillDataTable(ByRef sf As McMMSubFeature) As DataTable
        Dim dt As New DataTable("ObjectData")
        Dim col As DataColumn = dt.Columns.Add("ID", GetType(Integer))
        col = dt.Columns.Add("MeasurementID", GetType(Integer))
        col = dt.Columns.Add("Measurement", GetType(String))
        col.Caption = LocalString("Measurement")
        col = dt.Columns.Add("Value", GetType(String))
        col.Caption = LocalString("Value")

        For Each sMeasurement As MeasEntry In m_Options.SelMeasurements
            Dim obj As Object = sf(sMeasurement)
            ' Measurements without a value for this object produce no rows at all.
            If OMGlobal.McIsMissingValue(obj) Then Continue For

            Dim meas As MeasDescriptor = m_Options.AllMeasurements(sMeasurement.MeasDBName)

            Dim sValue As String = m_Options.FormatNumbers(obj, sMeasurement.MeasDBName)
            Dim sUnit As String = sf.UnitsAbbreviation(sMeasurement)
            ' The unit is appended only when an abbreviation exists, so unitless values carry no
            ' trailing space.
            If (sUnit.Length > 0) Then sValue &= " " & sUnit

            Dim iMeasIndex As Integer = dt.Rows.Count
            ' Parent -1 matches no ID, so TreatOrphanRowsAsRoot in FillGrid makes this a root row.
            dt.Rows.Add(iMeasIndex, -1, meas(sMeasurement.StatsField2D), sValue)
            If meas.NumberOfDimensions > 1 Then
                ' Per-element values are read through the Values stat field of the same
                ' measurement.
                Dim objValues As Object = sf(New MeasEntry(sMeasurement.MeasDBName, mcmmStatField.Values))
                If IsArray(objValues) Then
                    If meas.NumberOfDimensions = 2 Then
                        Dim dimensionLower As Integer = CInt(objValues.GetLowerBound(0))
                        Dim dimensionUpper As Integer = CInt(objValues.GetUpperBound(0))

                        For i As Integer = dimensionLower To dimensionUpper
                            sValue = m_Options.FormatNumbers(objValues(i), sMeasurement.MeasDBName) & " " & sf.UnitsAbbreviation(sMeasurement.MeasDBName)
                            dt.Rows.Add(dt.Rows.Count, iMeasIndex, meas.Name & "[" & (i + 1).ToString() & "]", sValue)
                        Next
                    ElseIf meas.NumberOfDimensions = 3 Then
                        ' For three dimensions, dimension 1 selects the child row and dimension 0
                        ' holds its components, which are joined with ", ". For example, a 2x4
                        ' array gives 4 rows shaped like "a, b unit".
                        Dim dimensionLower As Integer = CInt(objValues.GetLowerBound(1))
                        Dim dimensionUpper As Integer = CInt(objValues.GetUpperBound(1))

                        For j As Integer = dimensionLower To dimensionUpper
                            sValue = ""
                            For x As Integer = CInt(objValues.GetLowerBound(0)) To CInt(objValues.GetUpperBound(0))
                                If sValue <> "" Then sValue &= ", "
                                sValue &= m_Options.FormatNumbers(objValues(x, j), sMeasurement.MeasDBName)
                            Next
                            sValue = sValue & " " & sf.UnitsAbbreviation(sMeasurement.MeasDBName)

                            dt.Rows.Add(dt.Rows.Count, iMeasIndex, meas.Name & "[" & (j + 1).ToString() & "]", sValue)
                        Next
                    End If
                ElseIf objValues IsNot Nothing Then
                    ' A non-array value still gets a single child row labelled [1].
                    sValue = m_Options.FormatNumbers(objValues, sMeasurement.MeasDBName) & " " & sf.UnitsAbbreviation(sMeasurement.MeasDBName)
                    dt.Rows.Add(dt.Rows.Count, iMeasIndex, meas.Name & "[" & (1).ToString() & "]", sValue)
                End If
            End If
        Next

        Return dt
    End Function

    ''' <summary>
    ''' Records the row indexes of expanded rows so the tree state survives rebinding. The indexes
    ''' are positional, so a changed measurement list can expand different rows.
    ''' </summary>
    Private Function GetExpandedRows() As ArrayList
        Dim alExpandedRows As New ArrayList
        For Each row As Janus.Windows.GridEX.GridEXRow In GridEXObjectData.GetDataRows()
            If row.Expanded Then alExpandedRows.Add(row.RowIndex)
        Next

        Return alExpandedRows
    End Function

    Private Sub ExpandRows(ByVal alExpandedRows As ArrayList)
        For Each row As Janus.Windows.GridEX.GridEXRow In GridEXObjectData.GetDataRows()
            ' Only rows that have children are expanded again.
            row.Expanded = row.Children > 0 And (alExpandedRows.Contains(row.RowIndex))
        Next
    End Sub

    ''' <summary>
    ''' Flags only matters when nothing is selected: it decides whether the current display is kept
    ''' or the last object is shown.
    ''' </summary>
    Private Sub FillGrid(Optional ByVal Flags As Short = Globals.eChangeFlags.PanelControls)

        Dim bNoObject As Boolean = False

        ' If the panel is hidden or there is no data, the grid, name label and viewer are emptied.
        If Not IsVisible() Then
            bNoObject = True
        Else
            m_MMData = GetMD(Nothing, False)
            If m_MMData Is Nothing OrElse m_MMData.Count = 0 Then bNoObject = True
        End If

        If bNoObject Then
            ' Clear grid content
            GridEXObjectData.DataSource = Nothing
            GridEXObjectData.RootTable.Columns.Clear()
            LabelItemObjName.Text = ""
            AxMcView1.SetImageToDisplay(Nothing)
            Exit Sub
        End If

        ' Raised before NumericUpDownObjectN is written; every path below resets it.
        IgnoreObjectNumberChange = True
        Dim alExpandedRows As ArrayList = GetExpandedRows()
        Dim SelectedSF As McMMSubFeature = Nothing
        ' With a selection, the first selected object is shown, and the counter displays its
        ' 1-based GlobalIndex.
        If m_MMData.SelectedSubFeatures().Count > 0 Then
            SelectedSF = m_MMData.SelectedSubFeatures().Item(0)
            NumericUpDownObjectN.Value = SelectedSF.GlobalIndex + 1
        Else
            ' A grid or viewer change that removed the selection leaves the previous object on
            ' screen.
            If Flags = Globals.eChangeFlags.DataGridSelChange OrElse Flags = Globals.eChangeFlags.ViewerSelChange Then
                ' selection removed - keep last selected object
                IgnoreObjectNumberChange = False
                Exit Sub
            End If
            ' With no selection, the last row is shown, e.g. Rows = 5 shows SubFeature(4).
            If m_MMData.Rows > 0 Then
                ' no selection, but object exists - show last one
                SelectedSF = m_MMData.SubFeature(m_MMData.Rows - 1)
                NumericUpDownObjectN.Value = SelectedSF.GlobalIndex + 1
            Else
                NumericUpDownObjectN.Value = 1
                IgnoreObjectNumberChange = False
                ' Clear grid content
                GridEXObjectData.DataSource = Nothing
                GridEXObjectData.RootTable.Columns.Clear()
                LabelItemObjName.Text = ""
                AxMcView1.SetImageToDisplay(Nothing)
                Exit Sub
            End If
        End If
        Dim dt As DataTable = FillDataTable(SelectedSF)

        With GridEXObjectData
            ' Fill in grid values
            .BoundMode = Janus.Windows.GridEX.BoundMode.Unbound
            .DataSource = dt
            .ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
            .SelectionMode = Janus.Windows.GridEX.SelectionMode.SingleSelection
            .CellSelectionMode = Janus.Windows.GridEX.CellSelectionMode.SingleCell
            .RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
            .NewRowFormatStyle.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            .HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
            ' Columns are generated from the table. Columns 0 and 1 (ID and MeasurementID) are
            ' then hidden and used only to link child rows to parents, with the tree drawn in the
            ' Measurement column.
            .RetrieveStructure()


            .RootTable.Columns.Item(0).Visible = False
            .RootTable.Columns.Item(1).Visible = False
            .RootTable.SelfReferencingSettings.ParentDataMember = "ID"
            .RootTable.SelfReferencingSettings.ChildDataMember = "MeasurementID"
            .RootTable.SelfReferencingSettings.TreatOrphanRowsAsRoot = True
            .RootTable.SelfReferencingSettings.ExpandColumn = .RootTable.Columns.Item(2)
            .RootTable.HierarchicalMode = Janus.Windows.GridEX.HierarchicalMode.SelfReferencing

            .AutoSizeColumns()
        End With
        ' Rebinding collapses the tree, so the expansion recorded before the table was rebuilt is
        ' applied again.
        ExpandRows(alExpandedRows)
        IgnoreObjectNumberChange = False
        LabelItemObjName.Text = SelectedSF.Name

        With AxMcView1
            ' Display image
            Dim PanelWidth, PanelHeight As Long
            PanelWidth = PanelEx1.Width
            PanelHeight = PanelEx1.Height

            ' The image is drawn only when the panel is visible and wider than one pixel.
            If PanelWidth > 1 AndAlso PanelEx1.Visible Then
                Dim pMinBoundingX, pMinBoundingY, pMaxBoundingX, pMaxBoundingY As Single
                SelectedSF.GetBoundingBox(pMinBoundingX, pMinBoundingY, pMaxBoundingX, pMaxBoundingY)
                Dim offset As Single = 2 ' 2 fixed pixels around the object
                pMinBoundingX = pMinBoundingX - offset
                pMinBoundingY = pMinBoundingY - offset
                pMaxBoundingX = pMaxBoundingX + offset
                pMaxBoundingY = pMaxBoundingY + offset

                .Top = PanelEx1.Top
                .Left = PanelEx1.Left

                ' Width and height are clamped to at least 2 before they are used as divisors.
                Dim W As Long = IIf(pMaxBoundingX - pMinBoundingX < 2, 2, pMaxBoundingX - pMinBoundingX)
                Dim H As Long = IIf(pMaxBoundingY - pMinBoundingY < 2, 2, pMaxBoundingY - pMinBoundingY)
                ' The smaller ratio is used so the whole padded box fits. Example: panel 200x100
                ' with box 50x10 gives 4 and 10, so magnification 4 and a 200x40 viewer.
                Dim bbWidth As Double = PanelWidth / W
                Dim bbHeight As Double = PanelHeight / H

                .Display.FillPattern = CType(g_pApp.Settings("Application", "Images").[Get]("BackgroundPattern", CInt(mcFillPattern.mcFPSolid)), mcFillPattern)
                If .Display.FillPattern = mcFillPattern.mcFPSolid Then
                    Dim bkClr As System.Drawing.Color = g_pApp.Settings("Application", "Images").[Get]("BackgroundColor", g_pApp.MainForm.BackColor)
                    ' Packs the colour with red in the low byte. Non-solid patterns use each
                    ' component inverted, so white becomes 0.
                    AxMcView1.Display.FillColors(mcWhichFillColors.mcFCBackColor) = CInt(bkClr.B * 65536 + bkClr.G * 256 + bkClr.R)
                Else
                    Dim bkClr As System.Drawing.Color = g_pApp.Settings("Application", "Images").[Get]("BackgroundColor", g_pApp.MainForm.BackColor)
                    AxMcView1.Display.FillColors(mcWhichFillColors.mcFCBackColor) = CInt((255 - bkClr.B) * 65536 + (255 - bkClr.G) * 256 + (255 - bkClr.R))
                End If

                ' The viewer shows the image plus overlays and does not auto-scroll. It is later
                ' panned so the padded box's minimum corner sits at its origin.
                .ViewerGroup = mcViewGroupEnum.mcCreateViewerGroup
                .Display.DisplayWhat = mcDisplayWhat.mcDisplayWhatImage Or mcDisplayWhat.mcDisplayWhatSF
                .SetImageToDisplay(g_ActiveImage(False))
                .AutoScrollMethod = mcAutoScrollMethods.mcNoAutoScroll
                .EnableScrollBars = False
                .Magnification = Math.Min(bbWidth, bbHeight)
                PanelWidth = CLng(.Magnification * W)
                PanelHeight = CLng(.Magnification * H)
                ' The viewer is resized to the magnified box, so only the object region is
                ' visible.
                .Width = CInt(PanelWidth)
                .Height = CInt(PanelHeight)
                .SetPanScroll(pMinBoundingX, pMinBoundingY)
                .TrackActiveFrame = True
            End If
        End With
    End Sub

    Private Sub AMcView1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles AxMcView1.PreviewKeyDown
        ' Marks the arrow keys as input keys so the viewer receives them instead of the form using
        ' them for focus navigation.
        Select Case e.KeyData And Keys.KeyCode
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                e.IsInputKey = True
        End Select
    End Sub

    Private Sub mLocalEvents_UpdateData(ByVal Flag As Globals.eChangeFlags, ByVal DataFrom As Globals.eSource, ByVal DirtyFlags As McMMData.enumSFDirtyFlags) Handles mLocalEvents.UpdateData
        ' Refreshes only for object, selection or tab changes whose dirty flags include general,
        ' calibration, selection or custom data. All other updates are ignored.
        If (Flag And (Globals.eChangeFlags.NewActiveFeature Or _
                Globals.eChangeFlags.ViewerSelChange Or _
                Globals.eChangeFlags.DataGridSelChange Or _
                Globals.eChangeFlags.TabChanged)) = 0 Then Exit Sub
        If (DirtyFlags And (McMMData.enumSFDirtyFlags.sfdfGeneral + McMMData.enumSFDirtyFlags.sfdfCalibration + McMMData.enumSFDirtyFlags.sfdfSelection + McMMData.enumSFDirtyFlags.sfdfCustom)) = 0 Then Exit Sub

        FillGrid(Flag)
    End Sub

    ''' <summary>
    ''' Only user edits change the selection; the counter is 1-based and object indexes are 0-based.
    ''' </summary>
    Private Sub NumericUpDownObjectN_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDownObjectN.ValueChanged
        If IgnoreObjectNumberChange Then Exit Sub
        HighlightSelectedFeature(CLng(NumericUpDownObjectN.Value - 1))
    End Sub

    ''' <summary>
    ''' Selects the object at Index, replacing the current selection. An out-of-range index snaps
    ''' the counter back into range without reselecting, e.g. with Rows = 5, typing 9 gives index 8
    ''' and sets the counter to 5.
    ''' </summary>
    Private Sub HighlightSelectedFeature(ByVal Index As Long)
        Try
            ' Change selected object
            m_MMData = GetMD(Nothing, True)
            If m_MMData Is Nothing Then Exit Sub

            ' We'll select only one object
            Dim sfIndex As Integer = CInt(Index)

            If sfIndex >= 0 AndAlso sfIndex < m_MMData.Rows Then
                Dim selfs As New McMMData.CollectionSf
                selfs.Add(m_MMData.SubFeature(sfIndex))
                m_MMData.UpdateSelection(selfs, 4, McMeasurements.enumMMSelTypes.mcmmsfAddWithReset)
            Else
                ' The counter writes below must not call this method again.
                IgnoreObjectNumberChange = True
                If sfIndex < 0 Then NumericUpDownObjectN.Value = 1
                If sfIndex >= m_MMData.Rows Then NumericUpDownObjectN.Value = m_MMData.Rows
                IgnoreObjectNumberChange = False
            End If
        Catch ex As Exception
            ' Failures are reported in a message box, not propagated.
            QuavoFen.IQL.Application.Globals.MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Re-runs the fill so the magnification fits the new panel size.
    ''' </summary>
    Private Sub PanelEx1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelEx1.SizeChanged
        If Not IsVisible() Then Exit Sub
        FillGrid(Globals.eChangeFlags.PanelControls)
    End Sub

    Public Sub CopyToClipboard()
        ' Places the grid contents on the clipboard as tab-separated text.
        System.Windows.Forms.Clipboard.SetDataObject(Globals.GridEXTablesToString(Me.GridEXObjectData, Nothing, ControlChars.Tab))
    End Sub

    Private Sub ButtonItemCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemCopy.Click

        ' Copying goes through ObjectWindowToClipboardCommand, with the active document as input.
        Dim pCmd As ObjectWindowToClipboardCommand = New ObjectWindowToClipboardCommand
        pCmd.Input.Value = g_pApp.ActiveDocument
        pCmd.Execute()
        pCmd = Nothing
    End Sub

#Region "Manage McColorScheme"

    ' This is up to the addin to manage the Control ColorScheme
    Private WithEvents m_mcColorScheme As QuavoFen.IQL.Application.McColorScheme

    Private Sub UpdateColorScheme()
        ' The grid is recoloured when the application is set and whenever the preferred colours
        ' change.
        m_mcColorScheme.UpdateGridEXColorScheme(GridEXObjectData)
    End Sub

    ''' <summary>True while the window sets itself up (colour changes then wait).</summary>
    Private m_bInit As Boolean

    Private Sub m_mcColorScheme_PreferredColorsChanged(ByVal preferredColors As System.Collections.Generic.Dictionary(Of QuavoFen.IQL.Application.McColorScheme.McPreferredColors, System.Drawing.Color)) Handles m_mcColorScheme.PreferredColorsChanged
        If m_bInit Then Exit Sub
        UpdateColorScheme()
    End Sub

#End Region

    Private WithEvents _panels As QuavoFen.IQL.Application.McPanels
    Private Sub _panels_BeforeRemoveControl(ByVal control As System.Windows.Forms.Control, ByVal key As String, ByRef cancel As Boolean) Handles _panels.BeforeRemoveControl
        ' Detaches the image from the viewer before the panel system removes this window.
        If control Is Me AndAlso AxMcView1.ImageToDisplay IsNot Nothing Then
            AxMcView1.SetImageToDisplay(Nothing)
        End If
    End Sub

End Class
