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

    Public Sub Dispose() Implements IDisposable.Dispose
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

    Private Shared Sub SelectItem(ByVal combo As ComboBox, ByVal text As String)
        combo.SelectedIndex = combo.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString() = text)
    End Sub
#End Region

    ' Job 1: OnConnection/OnStartupComplete load Lenses.xml and Dyes.xml; OnDisconnection saves them.
    <Fact>
    Public Sub ConnectLoadsLensesAndDyesAndDisconnectSavesThem()
        Assert.NotEqual(0, _app.Lenses.Count)
        Assert.NotNull(_app.Dyes("DAPI"))
        Dim lens As McLens = NewLens("Saved on disconnect", 25)
        QuavoFen.Start.Program.Shutdown(_app)
        Dim saved As String = File.ReadAllText(Path.Combine(_app.Path(mcPathType.mcUserInfoPath), "Lenses.xml"))
        Assert.Contains("Saved on disconnect", saved)
        _app.Lenses.Remove(lens.Name)
        _app.AddIns("QuavoFen.Addins.SystemSettings.McSystemSettings").Connect = True
    End Sub

    ' Job 2: the ribbon bar picks the active lens and dye and applies them to the opened image.
    <Fact>
    Public Sub RibbonBarPicksAndAppliesLensAndDye()
        Dim lens As McLens = NewLens("Ribbon lens", 20)
        Dim im As McImage = OpenImage(True)
        Dim lenses As ComboBoxItem = CType(RibbonItem("ItemContainerLens", "ComboBoxItemLenses"), ComboBoxItem)
        lenses.Expanded = True
        lenses.Expanded = False
        SelectItem(CType(lenses.ItemControl, ComboBox), "Ribbon lens")
        Assert.Same(lens, LensCals.ActiveCameraLens)
        Assert.Same(lens, _app.Lenses.ActiveLens)
        CType(RibbonItem("ItemContainerLens", "ButtonItemApplyLens").ItemControl, Button).PerformClick()
        Assert.Equal(20.0, CDbl(im.Properties("Magnification", "")))

        SelectItem(CType(RibbonItem("ItemContainerDyes", "m_cbDye2").ItemControl, ComboBox), "FITC")
        Assert.Same(_app.Dyes("FITC"), LensCals.ActiveCameraDye)
        CType(RibbonItem("ItemContainerDyes", "ButtonItemDyeApply").ItemControl, Button).PerformClick()
        Assert.Equal(_app.Dyes("FITC").Tint, im.LookupTable.DisplayTint)
    End Sub

    ' Job 2: the calibration picker sets the system calibration; the zoom row shows the effective magnification;
    ' the option buttons open the calibration, lens and dye panels.
    <Fact>
    Public Sub RibbonBarPicksCalibrationShowsMagnificationAndOpensPanels()
        _app.Settings("Application", "General").Set("SystemSettingsEx", 15)
        SelectItem(CType(RibbonItem("ItemContainerLens", "ComboBoxItemLenses").ItemControl, ComboBox), "(None)")
        Dim cal As McSpatialCalib = NewCalib("Ribbon calibration", 0.5)
        Dim im As McImage = OpenImage(False)
        Dim calCombo As ComboBoxItem = CType(RibbonItem("ItemContainerSpatial", "ComboBoxItemSysCalRibbon"), ComboBoxItem)
        Assert.True(calCombo.Visible)
        SelectItem(CType(calCombo.ItemControl, ComboBox), "Ribbon calibration")
        Assert.Same(cal, _app.SpatialCalibs.SystemCalib)
        CType(RibbonItem("ItemContainerSpatial", "m_BtnApplySpatialCalibration").ItemControl, Button).PerformClick()
        Assert.Same(cal, im.SpatialCalibration)

        im.Properties("Magnification", "") = 10.0
        Dim w As McWindow = _app.Windows.ActiveWindow
        _app.Windows.Activate(Nothing)
        _app.Windows.Activate(w)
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
End Class
