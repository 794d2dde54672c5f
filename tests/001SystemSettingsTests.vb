Imports System.Drawing.Imaging
Imports System.IO
Imports DevComponents.DotNetBar
Imports QuavoFen.Addins.SystemSettings
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Sets

''' <summary>Part 001 SystemSettings, through the start: its ribbon bar, lens panel and commands (JOBS.md §001).</summary>
<Collection("Program")>
Public Class SystemSettingsTests
    Implements IDisposable

    Private ReadOnly _app As McApplication
    Private ReadOnly _window As QuavoFen.Start.MainWindow
    Private ReadOnly _temp As String = Path.Combine(Path.GetTempPath(), "qf001-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_temp)
        _app = QuavoFen.Start.Program.Start()
        _window = CType(_app.MainForm, QuavoFen.Start.MainWindow)
        _window.Show()
        Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>Takes back what the test made (lenses named "Test ...", calibrations, the active lens and dye), so the saved files stay as they were.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each l As McLens In _app.Lenses.Where(Function(x) x.Name.StartsWith("Test ")).ToList()
            _app.Lenses.Remove(l.Name)
        Next
        For Each c As McSpatialCalib In _app.SpatialCalibs.Where(Function(x) x.Name.StartsWith("Test ")).ToList()
            _app.SpatialCalibs.Remove(c)
        Next
        LensCals.ActiveCameraLens = Nothing
        LensCals.ActiveCameraDye = Nothing
        LensCals.SystemCameraCalib = Nothing
        _app.Lenses.ActiveLens = Nothing
        _app.Dyes.ActiveDye = Nothing
        QuavoFen.Start.Program.Shutdown(_app)
        _window.Dispose()
        Directory.Delete(_temp, True)
    End Sub

#Region "Helpers"
    Private ReadOnly Property LensCals As LensCalibrations
        Get
            Return McSystemSettings.ThisAddin().LensCalibs("")
        End Get
    End Property

    ''' <summary>Opens a new image file (grey or colour) in a document window, as File > Open does.</summary>
    Private Function OpenImage(ByVal grey As Boolean) As McImage
        Dim file As String = Path.Combine(_temp, Guid.NewGuid().ToString("N") & ".png")
        Using b As New Bitmap(40, 30, If(grey, PixelFormat.Format8bppIndexed, PixelFormat.Format24bppRgb))
            b.Save(file, ImageFormat.Png)
        End Using
        _window.OpenDocument(file)
        Windows.Forms.Application.DoEvents()
        Return _app.ActiveImage
    End Function

    Private Function NewLens(ByVal name As String, ByVal magnification As Double) As McLens
        Dim cmd As New CreateLensCommand()
        cmd.Name = name
        cmd.Magnification = magnification
        cmd.Execute()
        Return cmd.Output.Value
    End Function

    Private Function NewCalib(ByVal name As String, ByVal pixelSize As Double) As McSpatialCalib
        Dim c As McSpatialCalib = CType(_app.Engine.CreateObject("McSpatialCalib"), McSpatialCalib)
        c.Name = name
        c.PixelSizeX = pixelSize
        c.PixelSizeY = pixelSize
        c.Flags = mccfCalibFlags.mccfID_PIXELSIZECAL
        Return c
    End Function

    Private Function RibbonBar() As McRibbonBarSystemSettings
        Return _window.Tabs.TabPages.Cast(Of TabPage)().SelectMany(Function(p) AllControls(p)).OfType(Of McRibbonBarSystemSettings)().Single()
    End Function

    Private Function RibbonItem(ByVal container As String, ByVal name As String) As BaseItem
        Return RibbonBar().RibbonBarSystemSettings.Items(container).SubItems(name)
    End Function

    Private Shared Function AllControls(ByVal root As Control) As IEnumerable(Of Control)
        Return root.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>Runs the lens panel's command and returns the panel shown in the side dock.</summary>
    Private Function ShowLensPanel() As LensList
        _app.Commands("Application.Gadgets.Lenses").Execute()
        Windows.Forms.Application.DoEvents()
        Return _window.SideDock.Controls.OfType(Of LensList)().Single()
    End Function

    Private Shared Function Find(Of T As Control)(ByVal root As Control, ByVal name As String) As T
        Return CType(root.Controls.Find(name, True).Single(), T)
    End Function

    Private Shared Function BarItem(ByVal panel As Control, ByVal bar As String, ByVal name As String) As BaseItem
        Return Find(Of Bar)(panel, bar).Items(name)
    End Function

    ''' <summary>Shows the lens panel with its library ("More" checked) and returns the library grid.</summary>
    Private Function ShowLibrary(ByRef panel As LensList) As Janus.Windows.GridEX.GridEX
        panel = ShowLensPanel()
        Dim more As Button = Find(Of Button)(panel, "ButtonMore")
        If Not CType(more, ButtonX).Checked Then more.PerformClick()
        Return Find(Of Janus.Windows.GridEX.GridEX)(panel, "GridEXData")
    End Function

    ''' <summary>Sends a control the events of a user's key press or click (their On... methods, in order).</summary>
    Private Shared Sub Send(ByVal c As Control, ByVal args As EventArgs, ParamArray events As String())
        For Each e As String In events
            GetType(Control).GetMethod(e, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {args})
        Next
    End Sub

    ''' <summary>Types the file name into the next file dialog that opens and presses its Open/Save button.</summary>
    Private Shared Sub AnswerFileDialog(ByVal file As String)
        Dim known As List(Of Form) = Windows.Forms.Application.OpenForms.Cast(Of Form)().ToList()
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dlg As Form = Windows.Forms.Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) Not known.Contains(f) AndAlso f.Visible)
                                   If dlg Is Nothing Then Return
                                   timer.Dispose()
                                   AllControls(dlg).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                   CType(dlg.AcceptButton, Button).PerformClick()
                               End Sub
        timer.Start()
    End Sub

    Private Shared Sub SelectItem(ByVal combo As ComboBox, ByVal text As String)
        combo.SelectedIndex = combo.Items.Cast(Of Object)().ToList().FindIndex(Function(i) combo.GetItemText(i) = text)
    End Sub
#End Region

    ' Job 1: OnConnection/OnStartupComplete load Lenses.xml and Dyes.xml; OnDisconnection saves them.
    <Fact>
    Public Sub ConnectLoadsLensesAndDyesAndDisconnectSavesThem()
        Assert.NotEqual(0, _app.Lenses.Count)
        Assert.NotNull(_app.Dyes("DAPI"))
        Dim lens As McLens = NewLens("Test saved on disconnect", 25)
        QuavoFen.Start.Program.Shutdown(_app)
        Dim saved As String = File.ReadAllText(Path.Combine(_app.Path(mcPathType.mcUserInfoPath), "Lenses.xml"))
        Assert.Contains("Test saved on disconnect", saved)
        _app.AddIns("QuavoFen.Addins.SystemSettings.McSystemSettings").Connect = True
    End Sub

    ' Job 2: the ribbon bar picks the active lens and dye and applies them to the opened image.
    <Fact>
    Public Sub RibbonBarPicksAndAppliesLensAndDye()
        Dim lens As McLens = NewLens("Test ribbon lens", 20)
        Dim im As McImage = OpenImage(True)
        Dim lenses As ComboBoxItem = CType(RibbonItem("ItemContainerLens", "ComboBoxItemLenses"), ComboBoxItem)
        lenses.Expanded = True
        lenses.Expanded = False
        SelectItem(CType(lenses.ItemControl, ComboBox), "Test ribbon lens")
        Assert.Same(lens, LensCals.ActiveCameraLens)
        Assert.Same(lens, _app.Lenses.ActiveLens)
        CType(RibbonItem("ItemContainerLens", "ButtonItemApplyLens").ItemControl, Button).PerformClick()
        Assert.Equal(20.0, CDbl(im.Properties("Magnification", "")))

        SelectItem(CType(RibbonItem("ItemContainerDyes", "m_cbDye2").ItemControl, ComboBox), "FITC")
        Assert.Same(_app.Dyes("FITC"), LensCals.ActiveCameraDye)
        CType(RibbonItem("ItemContainerDyes", "ButtonItemDyeApply").ItemControl, Button).PerformClick()
        Assert.Equal(_app.Dyes("FITC").Tint, im.LookupTable.DisplayTint)
    End Sub

    ' Job 2: a lens applied with its calibration: the status bar names the calibration with its unit.
    <Fact>
    Public Sub AppliedLensCalibrationShowsItsUnitInTheStatusBar()
        Dim lens As McLens = NewLens("Test unit lens", 40)
        Dim cal As McSpatialCalib = NewCalib("Test unit calibration", 0.4)
        cal.Unit = mcSpatialUnit.mcUnitMicrometer
        LensCals.SetCal(lens, cal)
        OpenImage(True)
        Dim lenses As ComboBoxItem = CType(RibbonItem("ItemContainerLens", "ComboBoxItemLenses"), ComboBoxItem)
        lenses.Expanded = True
        lenses.Expanded = False
        SelectItem(CType(lenses.ItemControl, ComboBox), "Test unit lens")
        CType(RibbonItem("ItemContainerLens", "ButtonItemApplyLens").ItemControl, Button).PerformClick()
        Assert.Equal("µm (Test unit calibration)", _app.StatusBar.Panes("sSCalib").Text)
        ' The pane is as wide as its whole text.
        Dim pane As Label = CType(_app.StatusBar.Panes("sSCalib").ItemControl, Label)
        Assert.True(pane.Width >= pane.PreferredWidth)
    End Sub

    ' Job 2: the calibration picker sets the system calibration; the zoom row shows the effective magnification;
    ' the option buttons open the calibration, lens and dye panels.
    <Fact>
    Public Sub RibbonBarPicksCalibrationShowsMagnificationAndOpensPanels()
        _app.Settings("Application", "General").Set("SystemSettingsEx", 15)
        SelectItem(CType(RibbonItem("ItemContainerLens", "ComboBoxItemLenses").ItemControl, ComboBox), "(None)")
        Dim cal As McSpatialCalib = NewCalib("Test ribbon calibration", 0.5)
        Dim im As McImage = OpenImage(False)
        Dim calCombo As ComboBoxItem = CType(RibbonItem("ItemContainerSpatial", "ComboBoxItemSysCalRibbon"), ComboBoxItem)
        Assert.True(calCombo.Visible)
        SelectItem(CType(calCombo.ItemControl, ComboBox), "Test ribbon calibration")
        Assert.Same(cal, _app.SpatialCalibs.SystemCalib)
        Dim apply As BaseItem = RibbonItem("ItemContainerSpatial", "m_BtnApplySpatialCalibration")
        CType(apply.ItemControl, Button).PerformClick()
        Assert.Same(cal, im.SpatialCalibration)
        Assert.False(apply.Enabled)

        im.Properties("Magnification", "") = 10.0
        Dim w As McWindow = _app.Windows.ActiveWindow
        _app.Windows.ActivateWindow(Nothing)
        _app.Windows.ActivateWindow(w)
        Dim label As String = RibbonItem("ItemContainerZoom", "m_lblEffMagnification").Text
        Assert.NotEqual("?", label)

        For Each b As String In {"m_BtnShowOptions", "ButtonItemLensOptions", "m_biDyeEditor"}
            Dim container As String = If(b = "m_BtnShowOptions", "ItemContainerSpatial", If(b = "m_biDyeEditor", "ItemContainerDyes", "ItemContainerLens"))
            CType(RibbonItem(container, b).ItemControl, Button).PerformClick()
        Next
        Windows.Forms.Application.DoEvents()
        Assert.Single(_window.SideDock.Controls.OfType(Of QuavoFen.Addins.SCalibration.SpatialCalibrationPanel)())
        Assert.Single(_window.SideDock.Controls.OfType(Of LensList)())
        Assert.Single(_window.SideDock.Controls.OfType(Of DyesEditorPanel)())
    End Sub
    ' Job 3: the lens panel creates a lens, edits it, derives its calibration from another lens, sets it active, deletes it.
    <Fact>
    Public Sub LensPanelCreatesEditsDerivesAndDeletesALens()
        Dim baseLens As McLens = NewLens("Test base lens", 10)
        LensCals.SetCal(baseLens, NewCalib("Test base calibration", 1.0))
        Dim panel As LensList = ShowLensPanel()
        Dim count As Integer = _app.Lenses.Count
        CType(BarItem(panel, "BarLens", "ButtonItemNewLens").ItemControl, Button).PerformClick()
        Assert.Equal(count + 1, _app.Lenses.Count)
        Dim lens As McLens = _app.Lenses(count)

        Find(Of QuavoFen.Controls.Common.Vb.McNumericUpDownForm)(panel, "McNumericUpDownFormMagn").Value = 40
        Find(Of ComboBox)(panel, "ComboBoxExMedium").Text = "Water"
        Assert.Equal(40.0, lens.Magnification)
        Assert.Equal(1.3333, lens.RefractiveIndex)
        Assert.Contains(".Magnification = 40", _app.RecordedCode.ToString())

        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim dlg As DerivedCalibrationDlg = Windows.Forms.Application.OpenForms.OfType(Of DerivedCalibrationDlg)().FirstOrDefault()
                                   If dlg Is Nothing OrElse Not dlg.Visible Then Return
                                   timer.Stop()
                                   dlg.TextBoxCalName.Text = "Test derived calibration"
                                   Find(Of Button)(dlg, "ButtonOk").PerformClick()
                               End Sub
        timer.Start()
        SelectItem(Find(Of ComboBox)(panel, "ComboBoxExSpatial"), "Derived from Test base lens")
        Dim derived As McSpatialCalib = LensCals.GetCal(lens)
        Assert.Equal("Test derived calibration", derived.Name)
        Assert.Equal(0.25, derived.PixelSizeX, 6)

        Find(Of Button)(panel, "ButtonXActive").PerformClick()
        Assert.Same(lens, LensCals.ActiveCameraLens)
        CType(BarItem(panel, "BarLens", "ButtonItemDel").ItemControl, Button).PerformClick()
        Assert.Null(_app.Lenses(lens.Name))
    End Sub

    ' Job 3: "Delete all" of the lens panel runs "Microscopy.Lens.DeleteAll" (a clone of it, as the panel does).
    <Fact>
    Public Sub DeleteAllRemovesEveryLensAndDeactivatesTheShownOne()
        Dim kept As String = Path.Combine(_temp, "kept.xml")
        _app.Lenses.Save(kept)
        Dim panel As LensList = ShowLensPanel()
        NewLens("Test delete all", 10)
        _app.Commands("Microscopy.Lens.DeleteAll").Clone().Execute()
        Assert.Equal(0, _app.Lenses.Count)
        Assert.Equal("(None)", Find(Of ComboBox)(panel, "ComboBoxExLenses").Text)
        _app.Lenses.Open(kept)
    End Sub

    ' Job 4: "More" shows the lens library's rows under their captions from its first opening, filtered by manufacturer and magnification; a click on a favourite box
    ' copies that lens into the list, Space on it takes it out again.
    <Fact>
    Public Sub LensLibraryFiltersAndCopiesAFavourite()
        Dim panel As LensList = Nothing
        Dim grid As Janus.Windows.GridEX.GridEX = ShowLibrary(panel)
        Assert.Equal("Manufacturer", grid.Columns("colManufacturer").HeaderText)
        Assert.Equal(_app.LensLibrary.Count, grid.Rows.Count)
        Assert.True(grid.DisplayedRowCount(False) > 2)
        SelectItem(Find(Of ComboBox)(panel, "ComboBoxExManufacturers"), "Sample Instruments")
        SelectItem(Find(Of ComboBox)(panel, "ComboBoxExMagnification"), "60")
        Assert.Equal(2, grid.Rows.Count)
        Dim name As String = CStr(grid.Rows(0).Cells("colName").Value)
        _app.Lenses.Remove(name)
        Dim box As Rectangle = grid.GetCellDisplayRectangle(grid.Columns("colFavorite").Index, 0, False)
        Send(grid, New MouseEventArgs(MouseButtons.Left, 1, box.X + box.Width \ 2, box.Y + box.Height \ 2, 0), "OnMouseDown", "OnMouseUp", "OnMouseClick")
        Dim copy As McLens = _app.Lenses(name)
        Assert.NotNull(copy)
        Assert.Equal(60.0, copy.Magnification)
        Send(grid, New KeyEventArgs(Keys.Space), "OnKeyDown", "OnKeyUp")
        Assert.Null(_app.Lenses(name))
    End Sub

    ' Job 4: the library's own bar shows with it: Add to list copies the selected lens, Save library and Load library
    ' write and read the library file that the file dialog names.
    <Fact>
    Public Sub LensLibraryBarAddsSavesAndLoads()
        Dim panel As LensList = Nothing
        Dim grid As Janus.Windows.GridEX.GridEX = ShowLibrary(panel)
        Assert.True(Find(Of Bar)(panel, "Bar2").Visible)
        Dim name As String = CStr(grid.Rows(2).Cells("colName").Value)
        _app.Lenses.Remove(name)
        grid.ClearSelection()
        grid.Rows(2).Selected = True
        CType(BarItem(panel, "Bar2", "ButtonItemFavorite").ItemControl, Button).PerformClick()
        Assert.NotNull(_app.Lenses(name))
        _app.Lenses.Remove(name)

        Dim whole As String = Path.Combine(_temp, "library.xml")
        AnswerFileDialog(whole)
        CType(BarItem(panel, "Bar2", "ButtonItemSaveAll").ItemControl, Button).PerformClick()
        Assert.Contains(name, File.ReadAllText(whole))
        Dim one As String = Path.Combine(_temp, "one.xml")
        File.WriteAllText(one, "<Lenses><Lens Name=""Test library lens"" Magnification=""5"" /></Lenses>")
        AnswerFileDialog(one)
        CType(BarItem(panel, "Bar2", "ButtonItemLoadTotal").ItemControl, Button).PerformClick()
        Windows.Forms.Application.DoEvents()
        Assert.Equal(1, _app.LensLibrary.Count)
        _app.LensLibrary.RemoveAll()
        _app.LensLibrary.Open(whole)
    End Sub

    ' Job 5: the lens commands of scripts create, modify, resolve, activate and delete lenses; SetSystemLens keeps the
    ' system calibration in step with the lens.
    <Fact>
    Public Sub LensScriptCommandsWorkOnTheLensList()
        Dim lens As McLens = NewLens("Test script lens", 63)
        Dim modify As QuavoFen.Addins.SystemSettings.Commands.ModifyLens = QuavoFen.Addins.SystemSettings.Commands.ModifyLens.FromLens(lens)
        modify.NumericalAperture = 1.4
        modify.Execute()
        Assert.Equal(1.4, lens.NumericalAperture)
        Dim define As New DefineLensVarCommand()
        define.Input.Value = "Test script lens"
        define.Execute()
        Assert.Same(lens, define.Output.Value)

        Dim cal As McSpatialCalib = NewCalib("Test script calibration", 0.1)
        LensCals.SetCal(lens, cal)
        Dim setSystem As New QuavoFen.Addins.SystemSettings.Commands.SetSystemLens()
        setSystem.Input.Value = lens
        setSystem.Execute()
        Assert.Same(lens, _app.Lenses.ActiveLens)
        Assert.Same(cal, _app.SpatialCalibs.SystemCalib)

        ShowLensPanel()
        Dim activate As New QuavoFen.Addins.SystemSettings.Commands.SetActiveLens()
        activate.Input.Value = lens
        activate.Execute()
        _app.Commands("Microscopy.Lens.Delete").Execute()
        Assert.Null(_app.Lenses("Test script lens"))
    End Sub

    <Fact>
    Public Sub DefineLensVarRejectsAnUnknownName()
        Dim define As New DefineLensVarCommand()
        define.Input.Value = "Test no such lens"
        Dim ex As ArgumentException = Assert.Throws(Of ArgumentException)(Sub() define.Execute())
        Assert.Contains("Test no such lens", ex.Message)
    End Sub

    ' Job 6: ApplyLens puts the lens and its calibration on every channel of an image set; Nothing takes the lens off.
    <Fact>
    Public Sub ApplyLensCoversEveryChannelAndNothingRemovesIt()
        Dim lens As McLens = NewLens("Test set lens", 20)
        Dim cal As McSpatialCalib = NewCalib("Test set calibration", 0.3)
        LensCals.SetCal(lens, cal)
        Dim imageSet As New McImageSet()
        For c As Integer = 0 To 1
            Dim loc As New McImageSetLocation()
            loc.Value(mcImageSetDimensions.Channel) = c
            imageSet.Sources.Add(New McImageSetSource(loc, New McImage(New Bitmap(8, 8))))
        Next
        Dim apply As New QuavoFen.Addins.SystemSettings.Commands.ApplyLens()
        apply.Run(imageSet, lens)
        For Each src As McImageSetSource In imageSet.Sources
            Assert.Equal("Test set lens", src.Image.Properties("Lens", ""))
            Assert.Same(cal, src.Image.SpatialCalibration)
        Next
        Dim remove As New QuavoFen.Addins.SystemSettings.Commands.ApplyLens()
        remove.Run(imageSet.Sources(0).Image, Nothing)
        Assert.False(imageSet.Sources(0).Image.Properties.Exists("Lens", ""))
    End Sub

    ' Job 7: the dye commands set the system dye, tint an image and a set's channel, remove the tint, apply the system dye by name.
    <Fact>
    Public Sub DyeCommandsTintAndRemoveTint()
        Dim fitc As McDye = _app.Dyes("FITC")
        Dim setDye As New QuavoFen.Addins.SystemSettings.Commands.SetSystemDye()
        setDye.Input.Value = fitc
        setDye.Execute()
        Assert.Same(fitc, _app.Dyes.ActiveDye)
        Dim im As McImage = OpenImage(True)
        _app.Commands("Microscopy.Dye.Apply").Execute()
        Assert.Equal(fitc.Tint, im.LookupTable.DisplayTint)
        Dim remove As New QuavoFen.Addins.SystemSettings.Commands.ApplyDye()
        remove.Run(im, Nothing)
        Assert.Equal(-1, im.LookupTable.DisplayTint)

        Dim imageSet As New McImageSet()
        imageSet.Sources.Add(New McImageSetSource(New McImageSetLocation(), New McImage(New Bitmap(8, 8))))
        Dim define As New DefineDyeVarCommand()
        define.Input.Value = "DAPI"
        define.Execute()
        Dim onSet As New QuavoFen.Addins.SystemSettings.Commands.ApplyDye()
        onSet.Run(imageSet, define.Output.Value)
        Assert.Same(_app.Dyes("DAPI"), imageSet.Channels(imageSet.GetCurrentLocation()).Dye)
        Assert.Equal(_app.Dyes("DAPI").Tint, imageSet.Sources(0).Image.LookupTable.DisplayTint)
    End Sub

    ' Job 8: "Capture.SystemSettings.Apply", run as the capture part runs it, puts the system lens, its calibration and the dye on a new image.
    <Fact>
    Public Sub CaptureApplyPutsSystemSettingsOnANewImage()
        Dim lens As McLens = NewLens("Test capture lens", 50)
        Dim cal As McSpatialCalib = NewCalib("Test capture calibration", 0.2)
        LensCals.SetCal(lens, cal)
        LensCals.ActiveCameraLens = lens
        LensCals.ActiveCameraDye = _app.Dyes("Cy5")
        Dim im As New McImage(New Bitmap(16, 16))
        _app.Commands("Capture.SystemSettings.Apply").Execute(im)
        Assert.Equal(50.0, CDbl(im.Properties("Magnification", "")))
        Assert.Same(cal, im.SpatialCalibration)
        Assert.Equal(_app.Dyes("Cy5").Tint, im.LookupTable.DisplayTint)
    End Sub

    ' Job 9: the lens file commands save and open the lens list, and export and import a .lcf package with the lens calibrations.
    <Fact>
    Public Sub LensFilesSaveOpenExportAndImport()
        Dim lens As McLens = NewLens("Test file lens", 5)
        Dim cal As McSpatialCalib = NewCalib("Test file calibration", 2.0)
        LensCals.SetCal(lens, cal)
        Dim xml As String = Path.Combine(_temp, "lenses.xml")
        Dim save As New QuavoFen.Addins.SystemSettings.Commands.Save() With {.FileName = xml}
        save.Execute()
        Dim lcf As String = Path.Combine(_temp, "lenses.lcf")
        Dim export As New QuavoFen.Addins.SystemSettings.Commands.Export() With {.FileName = lcf}
        export.Execute()
        Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(lcf)
            Assert.Equal({"Calibrations.iqc", "LensCalibrations.txt", "Lenses.xml"}, zip.EntryFileNames.OrderBy(Function(n) n).ToArray())
        End Using

        _app.Lenses.Remove(lens.Name)
        Dim open As New QuavoFen.Addins.SystemSettings.Commands.Open() With {.FileName = xml}
        open.Execute()
        Assert.Equal(5.0, _app.Lenses("Test file lens").Magnification)

        _app.Lenses.Remove("Test file lens")
        Dim import As New QuavoFen.Addins.SystemSettings.Commands.Import() With {.FileName = lcf}
        import.Execute()
        Dim imported As McLens = _app.Lenses("Test file lens")
        Assert.NotNull(imported)
        Assert.Same(cal, LensCals.GetCal(imported))
    End Sub

    ' Job 10: the lens calibrations of the camera are saved to LensCalibrations.txt and read back after a restart, with
    ' the calibrations that the host kept; without the capture tier there is one camera, "", whatever camera is named.
    <Fact>
    Public Sub LensCalibrationsAreSavedPerCameraAndReadBack()
        Dim lens As McLens = NewLens("Test camera lens", 4)
        Dim cal As McSpatialCalib = NewCalib("Test camera calibration", 2.5)
        LensCals.SetCal(lens, cal)
        Assert.Same(LensCals, McSystemSettings.ThisAddin().LensCalibs("Capture Simulation"))
        QuavoFen.Start.Program.Shutdown(_app)
        Dim saved As String = File.ReadAllText(Path.Combine(_app.Path(mcPathType.mcPathTypeCalibrations), "LensCalibrations.txt"))
        Assert.Contains("Test camera lens,Test camera calibration", saved)
        ' A new start holds no calibration of this run until the host's SCalibration add-in starts.
        _app.SpatialCalibs.Remove(cal)
        _app.SCalibration.OnStartupComplete(Nothing)
        Dim read As New LensCalibrations()
        read.Load("")
        Assert.Equal("Test camera calibration", read.GetCal(lens).Name)
        Assert.Equal(2.5, read.GetCal(lens).PixelSizeX)
        _app.AddIns("QuavoFen.Addins.SystemSettings.McSystemSettings").Connect = True
    End Sub

    ' Job 10: a lens calibrated again under the same name (the wizard's Back, then a new calibration) has the second
    ' after a restart, though the host kept both.
    <Fact>
    Public Sub ALensCalibratedTwiceKeepsTheSecondAfterARestart()
        Dim lens As McLens = NewLens("Test twice lens", 40)
        LensCals.SetCal(lens, NewCalib("Test twice", 0.8))
        LensCals.SetCal(lens, NewCalib("Test twice", 0.4))
        QuavoFen.Start.Program.Shutdown(_app)
        For Each c As McSpatialCalib In _app.SpatialCalibs.Where(Function(x) x.Name = "Test twice").ToList()
            _app.SpatialCalibs.Remove(c)
        Next
        _app.SCalibration.OnStartupComplete(Nothing)
        Dim read As New LensCalibrations()
        read.Load("")
        Assert.Equal(0.4, read.GetCal(lens).PixelSizeX)
        _app.AddIns("QuavoFen.Addins.SystemSettings.McSystemSettings").Connect = True
    End Sub

    <Fact>
    Public Sub LensCalibrationsLoadStopsAtAnEmptyLineAndKeepsTheFirstEntry()
        Dim lens As McLens = NewLens("Test load lens", 4)
        Dim first As McSpatialCalib = NewCalib("Test first", 1)
        Dim second As McSpatialCalib = NewCalib("Test second", 1)
        Dim file As String = Path.Combine(_temp, "cals.txt")
        System.IO.File.WriteAllLines(file, {"Test load lens,Test first", "Test load lens,Test second", "", "Test load lens,ActiveCameraLensName"})
        Dim read As New LensCalibrations()
        read.Load(file, False)
        Assert.Same(first, read.GetCal(lens))
        Assert.Null(read.ActiveCameraLens)
    End Sub

    ' Job 11: a settings import from an older version offers "Lenses", copies Lenses.xml and the lens calibrations, and
    ' the program goes on with them, now and after it closes.
    <Fact>
    Public Sub SettingsImportCopiesTheLensFilesAndUsesThem()
        Dim kept As String = Path.Combine(_temp, "kept.xml")
        _app.Lenses.Save(kept)
        Dim old As String = Path.Combine(_temp, "old")
        Directory.CreateDirectory(old)
        File.WriteAllText(Path.Combine(old, "Lenses.xml"), "<Lenses><Lens Name=""Test imported lens"" Magnification=""7"" /></Lenses>")
        File.WriteAllText(Path.Combine(old, "LensCalibrations.txt"), "Test imported lens,ActiveCameraLensName")
        Dim categories As List(Of String) = _app.ImportSettingsFrom(old)
        Assert.Contains("Lenses", categories)
        Assert.Equal(1, _app.Lenses.Count)
        Assert.Same(_app.Lenses("Test imported lens"), LensCals.ActiveCameraLens)
        QuavoFen.Start.Program.Shutdown(_app)
        Assert.Contains("Test imported lens", File.ReadAllText(Path.Combine(_app.Path(mcPathType.mcUserInfoPath), "Lenses.xml")))
        Assert.Contains("Test imported lens,ActiveCameraLensName", File.ReadAllText(Path.Combine(_app.Path(mcPathType.mcPathTypeCalibrations), "LensCalibrations.txt")))
        _app.AddIns("QuavoFen.Addins.SystemSettings.McSystemSettings").Connect = True
        _app.Lenses.Open(kept)
    End Sub

    ' Job 11: after the add-in is disconnected and connected again, a settings import offers "Lenses" once.
    <Fact>
    Public Sub SettingsImportAfterAReconnectOffersLensesOnce()
        Dim kept As String = Path.Combine(_temp, "kept.xml")
        _app.Lenses.Save(kept)
        Dim old As String = Path.Combine(_temp, "old")
        Directory.CreateDirectory(old)
        File.WriteAllText(Path.Combine(old, "Lenses.xml"), "<Lenses><Lens Name=""Test imported lens"" Magnification=""7"" /></Lenses>")
        _app.AddIns("QuavoFen.Addins.SystemSettings.McSystemSettings").Connect = False
        _app.AddIns("QuavoFen.Addins.SystemSettings.McSystemSettings").Connect = True
        Dim categories As List(Of String) = _app.ImportSettingsFrom(old)
        Assert.Equal(1, categories.Where(Function(c) c = "Lenses").Count())
        _app.Lenses.Open(kept)
    End Sub
End Class
