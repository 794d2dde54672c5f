Imports QuavoFen.Addins.Measurements
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine

''' <summary>Part 003: the measurement data views (table, histogram, object window), classification and the data provider, as the start joins them.</summary>
<Collection("Program")>
Public Class MeasurementsDataTests
    Inherits MeasurementsTestBase

    ''' <summary>Opens a grey image with two bright squares through the main window (File > Open) and measures two lines on it.</summary>
    Private Function OpenMeasuredImage() As McMMData
        OpenImage()
        For Each pts As PointF() In {New PointF() {New PointF(10, 10), New PointF(40, 50)}, New PointF() {New PointF(60, 10), New PointF(90, 10)}}
            Dim cmd As AddCommand = CType(_app.Commands("Measure.Measurements.Add").Instantiate(), AddCommand)
            cmd.Interactive = False
            cmd.MeasurementType = McMeasurements.enumMMSTypes.mmtsLine
            cmd.Points = pts.ToList()
            cmd.Execute()
        Next
        Return DataOf(_app.ActiveImage)
    End Function

    ' Job 13: the data table opens from the ribbon and saves its rows as a .csv file.
    <Fact>
    Public Sub DataTableOpensAndSavesAsCsv()
        OpenMeasuredImage()
        _app.Commands("Measure.Measurements.Gadgets.DataTable").Execute()
        Assert.IsType(Of McMMDataTable)(_app.Panels("Measurements.DataTable"))
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "MeasurementsDataTest.csv")
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Dim save As SaveTablesCommand = CType(_app.Commands("Measure.Measurements.DataTable.Save").Instantiate(), SaveTablesCommand)
        save.Interactive = False
        save.FileName = file
        save.Execute()
        Dim lines As String() = IO.File.ReadAllLines(file)
        Assert.Equal(3, lines.Length)
    End Sub

    ' Job 13: saving the table into a folder that does not exist tells the user the save failed.
    <Fact>
    Public Sub SaveTablesToAMissingFolderReportsTheError()
        OpenImage()
        _app.Commands("Measure.Measurements.SegmentBright").Execute()
        _app.Commands("Measure.Measurements.Count").Execute()
        _app.Commands("Measure.Measurements.Gadgets.DataTable").Execute()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "NoSuchFolder" & Guid.NewGuid().ToString("N"), "MeasurementsDataTest.csv")
        Dim errors As Integer = _app.Errors.Count
        Dim save As SaveTablesCommand = CType(_app.Commands("Measure.Measurements.DataTable.Save").Instantiate(), SaveTablesCommand)
        save.Interactive = False
        save.FileName = file
        save.Execute()
        Assert.False(IO.File.Exists(file))
        Assert.Equal(errors + 1, _app.Errors.Count)
    End Sub

    ' Job 13: the data table's grid fills the panel under its bar, a row per measurement (its .resx lays them out).
    <Fact>
    Public Sub DataTableGridFillsThePanelUnderItsBar()
        Dim md As McMMData = OpenMeasuredImage()
        _app.Commands("Measure.Measurements.Gadgets.DataTable").Execute()
        Dim table As McMMDataTable = CType(_app.Panels("Measurements.DataTable"), McMMDataTable)
        Dim area As Control = table.GridEXData.Parent
        Assert.Equal(New Rectangle(0, table.RibbonBarDTToolbar.Bottom, table.ClientSize.Width, table.ClientSize.Height - table.RibbonBarDTToolbar.Bottom), area.Bounds)
        Assert.Equal(area.ClientRectangle, table.GridEXData.Bounds)
        Assert.Equal(md.Count, CType(table.GridEXData, DataGridView).Rows.Count)
    End Sub

    ' Job 13: the data table's headers are its columns' captions (the grid binds the data set with the values table as its member).
    <Fact>
    Public Sub DataTableHeadersAreTheColumnsCaptions()
        OpenMeasuredImage()
        _app.Commands("Measure.Measurements.Gadgets.DataTable").Execute()
        Dim grid As DataGridView = CType(_app.Panels("Measurements.DataTable"), McMMDataTable).GridEXData
        Dim values As DataTable = CType(grid.DataSource, DataSet).Tables(grid.DataMember)
        For Each c As DataGridViewColumn In grid.Columns
            Assert.Equal(values.Columns(c.DataPropertyName).Caption, c.HeaderText)
        Next
        Assert.Equal("Feature name", grid.Columns.Cast(Of DataGridViewColumn).Single(Function(c) c.DataPropertyName = "sFeatureName").HeaderText)
    End Sub

    ' Job 13: GetData hands back the data values, a row per measurement.
    <Fact>
    Public Sub GetDataGivesARowPerMeasurement()
        OpenMeasuredImage()
        Dim cmd As GetDataCommand = CType(_app.Commands("Measure.Measurements.DataTable.GetData").Instantiate(), GetDataCommand)
        cmd.Execute()
        Assert.Equal(2, cmd.Output.Value.Rows.Count)
    End Sub

    ' Job 13: sorting the table by a column orders its saved rows.
    <Fact>
    Public Sub SortOrdersTheTableRows()
        OpenMeasuredImage()
        Dim sort As SortTableCommand = CType(_app.Commands("Measure.Measurements.DataTable.Sort").Instantiate(), SortTableCommand)
        sort.ColumnName = "sFeatureName"
        sort.Ascending = False
        sort.Execute()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "MeasurementsDataTest.txt")
        Dim save As SaveTablesCommand = CType(_app.Commands("Measure.Measurements.DataTable.Save").Instantiate(), SaveTablesCommand)
        save.Interactive = False
        save.FileName = file
        save.Execute()
        Dim lines As String() = IO.File.ReadAllLines(file)
        Assert.True(String.CompareOrdinal(lines(1), lines(2)) > 0, String.Join("|", lines))
    End Sub

    ' Job 14: the histogram opens and draws itself into a bitmap of the asked size.
    <Fact>
    Public Sub HistogramDrawsToABitmap()
        OpenMeasuredImage()
        _app.Commands("Measure.Measurements.Gadgets.Histogram").Execute()
        Assert.IsType(Of DataHistogramDlg)(_app.Panels("Measurements.Histogram"))
        Dim cmd As HistogramToBitmapCommand = CType(_app.Commands("Measure.Measurements.Histogram.ToBitmap").Instantiate(), HistogramToBitmapCommand)
        cmd.BitmapSize = New Size(300, 200)
        cmd.Execute()
        Assert.Equal(New Size(300, 200), cmd.Output.Value.Size)
    End Sub

    ' Job 14: the histogram options command sets the add-in's histogram options.
    <Fact>
    Public Sub HistogramOptionsApply()
        OpenMeasuredImage()
        Dim cmd As HistogramOptionsCommand = CType(_app.Commands("Measure.FalseColorRules.Gadgets.HistOptions").Instantiate(), HistogramOptionsCommand)
        Assert.False(cmd.HistogramLogY)
        cmd.HistogramLogY = True
        cmd.Execute()
        Assert.True(McMeasurements.ThisAddin.Options.HistOptions.HistogramLogY)
    End Sub

    ' Job 15: the object window's View On Top button puts its view above its values, which stay in view below it.
    <Fact>
    Public Sub ObjectWindowViewOnTop()
        OpenMeasuredImage()
        _app.Commands("Measure.Measurements.Gadgets.ObjectWindow").Execute()
        Dim ow As MObjectWindow = CType(_app.Panels("Measurements.ObjectWindow"), MObjectWindow)
        CType(ow.Controls.Find("RibbonBar1", True).Single(), DevComponents.DotNetBar.Bar).Items("ButtonItemViewOnTop").PerformClick()
        Assert.True(ow.VewLocationTop)
        Dim grid As Control = ow.Controls.Find("GridEXObjectData", True).Single()
        Assert.True(grid.Top >= ow.Controls.Find("PanelEx1", True).Single().Bottom AndAlso grid.Height > 0, grid.Bounds.ToString())
    End Sub

    ' Job 15: the object window, opened from the ribbon into the side dock, shows the last measurement's data table (its rows, the chosen measurements, rest on the Analysis tier).
    <Fact>
    Public Sub ObjectWindowShowsTheLastObject()
        OpenMeasuredImage()
        _app.Commands("Measure.Measurements.Gadgets.ObjectWindow").Execute()
        Dim grid As Control = _app.Panels("Measurements.ObjectWindow").Controls.Find("GridEXObjectData", True).Single()
        Assert.IsType(Of System.Data.DataTable)(CType(grid, DataGridView).DataSource)
    End Sub

    ' Job 16: Apply class gives the selected measurements the active class.
    <Fact>
    Public Sub ApplyClassSetsTheActiveClassOnTheSelection()
        Dim md As McMMData = OpenMeasuredImage()
        _app.Commands("Measure.Measurements.SelectAll").Execute()
        Dim old As Integer = md.Options.ActiveClass
        md.Options.ActiveClass = 2
        Try
            _app.Commands("Measure.Measurements.ApplyClass").Execute()
        Finally
            md.Options.ActiveClass = old
        End Try
        Assert.All(md.SubFeatures.Cast(Of McMMSubFeature)(), Sub(sf) Assert.Equal(2, CInt(sf.SfClass)))
    End Sub

    ' Job 17: a learning classification recipe saved to an .lcl file and opened again.
    <Fact>
    Public Sub LearningClassificationSavesAndOpens()
        Dim md As McMMData = OpenMeasuredImage()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "MeasurementsDataTest.lcl")
        md.LearningClassification.Accumulated = True
        md.LearningClassification.AutoWeight = False
        Dim save As SaveClassificationCommand = CType(_app.Commands("Measure.LearningClassification.Save").Instantiate(), SaveClassificationCommand)
        save.Interactive = False
        save.FileName = file
        save.Execute()
        md.LearningClassification.Accumulated = False
        md.LearningClassification.AutoWeight = True
        Dim open As LoadClassificationCommand = CType(_app.Commands("Measure.LearningClassification.Open").Instantiate(), LoadClassificationCommand)
        open.Interactive = False
        open.FileName = file
        open.Execute()
        Assert.True(md.LearningClassification.Accumulated)
        Assert.False(md.LearningClassification.AutoWeight)
    End Sub

    ' Job 20: measurements saved with the image in a TIFF file (its tag 38124) come back when the file is opened.
    <Fact>
    Public Sub MeasurementsComeBackWithTheTiffFile()
        OpenMeasuredImage()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "MeasurementsDataTest.tif")
        If IO.File.Exists(file) Then IO.File.Delete(file)
        _app.ActiveWindow.Document.SaveAs(file)
        CType(_app.MainForm, QuavoFen.Start.MainWindow).OpenDocument(file)
        Dim md As McMMData = CType(_app.McObjects("MeasurementsData", _app.McObject(_app.ActiveImage)), McMMData)
        Assert.Equal(2, md.Count)
    End Sub

    ' Job 20: Delete All is taken back by Edit > Undo (the active document's undo) and done again by Redo.
    <Fact>
    Public Sub DeleteAllIsUndone()
        Dim md As McMMData = OpenMeasuredImage()
        _app.Commands("Measure.Measurements.DeleteAll").Execute()
        Assert.Equal(0, md.Count)
        Dim edit As ToolStripMenuItem = _app.MainForm.MainMenuStrip.Items.OfType(Of ToolStripMenuItem)().Single(Function(m) m.Text = "&Edit")
        edit.DropDownItems(0).PerformClick()
        Assert.Equal(2, md.Count)
        edit.DropDownItems(1).PerformClick()
        Assert.Equal(0, md.Count)
    End Sub

    ' Job 21: the data provider's adapter fills the collector's Measurements table, a row per measurement; without a
    ' template (that threw) the statistics tables, whose columns only a template names, get nothing.
    <Fact>
    Public Sub DataAdapterFillsTheMeasurementsTable()
        OpenMeasuredImage()
        Dim provider As McMeasurements = _app.DataProviders.OfType(Of McMeasurements)().First()
        Dim adapter As DataAdapter = CType(provider.DataAdapter, DataAdapter)
        ' The collector's template: the provider's schema, without the object thumbnails.
        Dim template As System.Data.DataSet = provider.Schema.Clone()
        template.Tables("Measurements").Columns.Remove("ObjectView")
        adapter("TemplateObject") = template
        Dim ds As New System.Data.DataSet()
        adapter.Fill(ds)
        Assert.Equal(2, ds.Tables("Measurements").Rows.Count)
        Dim plain As DataAdapter = CType(provider.DataAdapter, DataAdapter)
        Assert.Equal(0, plain.FillDataOrStats(ds, DataAdapter.eTableType.Stats) + plain.FillDataOrStats(ds, DataAdapter.eTableType.ClassStats))
    End Sub

    ' Job 22: the measurement tools bar (which the image view shows in its context bar) joins the application when it is placed.
    <Fact>
    Public Sub MeasurementToolsBarJoinsTheApplicationWhenPlaced()
        Dim bar As QuavoFen.Controls.Common.Vb.McRibbonBar = New RibbonMeasControl().RibbonMeasControls
        Using f As New Form()
            f.Controls.Add(bar)
            Assert.Same(_app, bar.Application)
        End Using
    End Sub

    ' Job 22: the pointer resting on a measurement in the view shows its tooltip (700 ms after the view's mouse moves).
    <Fact>
    Public Sub HoverShowsTheMeasurementsTooltip()
        Dim md As McMMData = OpenMeasuredImage()
        Dim v As QuavoFen.IQL.Display.AxViewer.AxMcView = CType(_app.ActiveWindowEx.ImageView, QuavoFen.IQL.Display.AxViewer.AxMcView)
        v.Magnification = 1
        v.SetPanScroll(0, 0)
        Cursor.Position = v.PointToScreen(New Point(25, 30))
        GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(v, {New MouseEventArgs(MouseButtons.None, 0, 25, 30, 0)})
        Dim provider As McMeasurements = _app.DataProviders.OfType(Of McMeasurements)().First()
        Dim tip As DevComponents.DotNetBar.SuperTooltip = CType(GetType(McMeasurements).GetProperty("m_ToolTip", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(provider), DevComponents.DotNetBar.SuperTooltip)
        Dim until As Date = Date.Now.AddSeconds(3)
        While Not tip.IsTooltipVisible AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.True(tip.IsTooltipVisible)
        Assert.EndsWith(md.SubFeature(0).Name, tip.SuperTooltipInfoTable.Values.Single().HeaderText)
    End Sub

    ' Job 14: the histogram's Copy leaves its picture on the clipboard for reading (Mono serializes it as it is read, which
    ' threw while the picture handed over was disposed).
    <Fact>
    Public Sub HistogramCopyLeavesAPictureToRead()
        OpenMeasuredImage()
        _app.Commands("Measure.Measurements.Gadgets.Histogram").Execute()
        _app.Commands("Measure.FalseColorRules.Gadgets.Histogram.CopyToClipboard").Execute()
        Assert.True(Clipboard.ContainsImage())
        Assert.Null(Record.Exception(Sub() Clipboard.GetImage()))
    End Sub

    ' Job 13: exporting the open data table as CSV writes the table's text (its header line first) to the file.
    <Fact>
    Public Sub ExportDataWritesTheTableAsCsv()
        OpenMeasuredImage()
        _app.Commands("Measure.Measurements.Gadgets.DataTable").Execute()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "MeasurementsExportTest.csv")
        If IO.File.Exists(file) Then IO.File.Delete(file)
        McMeasurements.ThisAddin.ExportData(file, McMeasurements.mcDataExportFlags.mcdeCSV)
        Assert.StartsWith("Feature name", IO.File.ReadAllText(file))
    End Sub
End Class
