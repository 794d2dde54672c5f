' Fills an ADO.NET DataSet with measurement results from open images: one row per object, one
' statistics row per image, and one statistics row per object class. The adapter is itself a
' string-keyed dictionary, and its TemplateObject, FromTablename and From entries steer Fill. Fill
' runs FillDataOrStats once for each table type; that method resolves which images to read and the
' optional template, then Extract walks those images and passes each one's measurement data to
' AddMeasurements, which adds columns and rows. FillSchema builds the table layout from the
' measurement options without reading any image, and the update-side IDataAdapter members return
' Nothing.
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Engine
Imports QuavoFen.Utilities.SystemEx.DataAdapterHelpers
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.Controls.Common.Vb
Imports System.IO
Imports System.Drawing.Imaging

''' <summary>
''' Settings are passed as dictionary entries. "TemplateObject" is a DataSet whose tables restrict
''' and name the output, "FromTablename" is the parent table listing images, and "From" is a
''' semicolon-separated list of image names or "Documents=Active".
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class DataAdapter
    Inherits Dictionary(Of String, Object)
    Implements IDataAdapter

    ''' <summary>
    ''' Selects which output table FillDataOrStats and AddMeasurements produce; Fill runs the three
    ''' values in declaration order.
    ''' </summary>
    Enum eTableType
        Data = 0
        Stats = 1
        ClassStats = 2
    End Enum

    ''' <summary>
    ''' Per-object data is filled before both statistics passes. The total returned is the sum of
    ''' what each pass reports, and every pass reports object counts.
    ''' </summary>
    Public Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill
        Dim cnt As Integer = FillDataOrStats(dataSet, eTableType.Data)
        Dim cnt2 As Integer = FillDataOrStats(dataSet, eTableType.Stats)
        Dim cnt3 As Integer = FillDataOrStats(dataSet, eTableType.ClassStats)
        Return cnt + cnt2 + cnt3
    End Function

    ''' <summary>
    ''' These names serve as output table names, as template table names, and, for the last six, as
    ''' fixed column names that a template can request as "Table.Column".
    ''' </summary>
    Private Const _Measurements As String = "Measurements"
    Private Const _MeasurementStats As String = "MeasurementStats"
    Private Const _MeasurementClassStats As String = "MeasurementClassStats"
    Private Const _FeatureName As String = "FeatureName"
    Private Const _FeatureType As String = "FeatureType"
    Private Const _FeatureIndex As String = "FeatureIndex"
    Private Const _ObjectView As String = "ObjectView"
    Private Const _ClassIndex As String = "ClassIndex"
    Private Const _ClassName As String = "ClassName"

    ''' <summary>
    ''' Returns 0 without touching the DataSet when the template lacks the table for this type or
    ''' includes nothing. Otherwise it maps image names to parent-row IDs and hands that map to
    ''' Extract.
    ''' </summary>
    Public Function FillDataOrStats(ByVal dataSet As System.Data.DataSet, ByVal TableType As eTableType) As Integer
        Dim count As Integer = 0
        Dim dtf As DataTemplateFields = Nothing
        ' The template table name becomes the output table name in Extract, so Stats output lands
        ' in MeasurementStats and ClassStats output lands in MeasurementClassStats.
        Dim templateTableName As String = _Measurements
        If (TableType = eTableType.Stats) Then templateTableName = _MeasurementStats _
        Else If (TableType = eTableType.ClassStats) Then templateTableName = _MeasurementClassStats
        Dim rowfilterClass As Boolean = True
        Dim rowfilterFeature As Boolean = True
        If Me.ContainsKey("TemplateObject") Then

            Dim dsTemp As DataSet = TryCast(Me.Item("TemplateObject"), DataSet)
            If dsTemp IsNot Nothing Then
                If (dsTemp IsNot Nothing) AndAlso Not dsTemp.Tables.Contains(templateTableName) Then Return 0
                dtf = New DataTemplateFields(templateTableName, dsTemp)
                ' An inclusive template with no include list would select no columns, so nothing
                ' is filled.
                If dtf.Inclusive AndAlso (dtf.Include Is Nothing) Then
                    Return 0
                End If
            End If

        End If
        ' Without a template, the statistics tables have no columns to compute, so only Data is
        ' filled, with the selected measurements.
        If (dtf Is Nothing) AndAlso (TableType <> eTableType.Data) Then Return 0

        ' The parent table supplies the Name/ID pairs written into the hidden Image_ID column. It
        ' defaults to "Image", and dt stays Nothing if the DataSet has no such table.
        Dim tblTargetName As String = Nothing
        If (Me.ContainsKey("FromTablename")) Then _
        tblTargetName = TryCast(Me.Item("FromTablename"), String)
        If String.IsNullOrEmpty(tblTargetName) Then tblTargetName = "Image"


        Dim dt As DataTable = dataSet.Tables(tblTargetName)
        Dim dictDocumentSrc As New Dictionary(Of String, Integer)

        Dim fromADOString As String = Nothing
        If (Me.ContainsKey("From")) Then _
        fromADOString = TryCast(Me.Item("From"), String)
        ' The comparison ignores case. Clearing dt as well leaves the map empty, so the fallback
        ' below reads the active image with no parent ID.
        If String.Compare("Documents=Active", fromADOString, True) = 0 Then
            fromADOString = Nothing
            dt = Nothing
        End If
        If Not String.IsNullOrEmpty(fromADOString) Then
            ' Blank entries between semicolons are dropped, so "a;;b" names two images.
            For Each fs As String In fromADOString.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim imageID As Integer = -1
                Dim drParent As DataRow
                Dim refDocID As Integer
                ' An image keeps ID -1, and so gets no Image_ID, when the parent table is missing
                ' or empty or no row's Name matches. When several rows share the name, the last
                ' one wins.
                If (Not dt Is Nothing) AndAlso (dt.Rows.Count > 0) Then
                    If dt.Columns.Contains("Name") Then
                        For Each drParent In dt.Rows
                            If drParent("Name") = fs Then
                                refDocID = CInt(drParent("ID"))
                                imageID = refDocID
                            End If
                        Next
                    Else
                        ' Without a Name column every listed image is tied to the ID of the parent
                        ' table's last row.
                        drParent = dt.Rows(dt.Rows.Count - 1)
                        refDocID = CInt(drParent("ID"))
                        imageID = refDocID
                    End If
                End If
                ' Dictionary.Add throws if the same image name is listed twice.
                dictDocumentSrc.Add(fs, imageID)
            Next
        Else
            If Not dt Is Nothing Then
                Dim dr As DataRow
                For Each dr In dt.Rows
                    ' Every parent row is read, keyed by its Name, so two rows with the same Name
                    ' make Add throw.
                    dictDocumentSrc.Add(dr("Name"), CInt(dr("ID")))
                Next
            End If
            ' The empty key tells Extract to use the active image, and -1 suppresses Image_ID.
            If (dictDocumentSrc.Count <= 0) Then dictDocumentSrc.Add(String.Empty, -1)
        End If

        Dim config As McMMOptions = m_Options
        count = Extract(dataSet, dictDocumentSrc, dt, config, False, dtf, TableType)
        Return count
    End Function

    ''' <summary>
    ''' Builds columns from the measurement options and returns Nothing in all cases, including when
    ''' no options are set. Source creates all three tables with every known measurement; Mapped
    ''' creates only Measurements with the selected measurements.
    ''' </summary>
    Public Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
        Dim config As McMMOptions = m_Options
        If config Is Nothing Then Return Nothing

        Dim dtMeas As DataTable = McData.AddOrGet(dataSet.Tables, _Measurements, Nothing)
        McData.SetCaption(dtMeas, My.Resources.Measurements)
        Dim dcMeasOut As DataColumnCollection = dtMeas.Columns
        Dim dcMeasStatsOut As DataColumnCollection
        Dim dcMeasClassStatsOut As DataColumnCollection
        Dim dtCol As DataColumn

        Select Case schemaType
            Case schemaType.Source

                ' McData.AddOrGet returns an existing table of that name, so calling FillSchema
                ' again reuses tables instead of duplicating them.
                Dim dtMeasStats As DataTable = McData.AddOrGet(dataSet.Tables, _MeasurementStats, Nothing)
                McData.SetCaption(dtMeasStats, My.Resources.MeasurementStats)
                dcMeasStatsOut = dtMeasStats.Columns

                Dim dtMeasClassStats As DataTable = McData.AddOrGet(dataSet.Tables, _MeasurementClassStats, Nothing)
                McData.SetCaption(dtMeasClassStats, My.Resources.MeasurementClassStats)
                dcMeasClassStatsOut = dtMeasClassStats.Columns

                CreateColumn(dcMeasOut, _FeatureIndex, GetType(Integer), My.Resources.Feature, Nothing)
                CreateColumn(dcMeasOut, _FeatureName, GetType(String), My.Resources.FeatureName, Nothing)
                CreateColumn(dcMeasOut, _FeatureType, GetType(String), My.Resources.FeatureType, Nothing)
                CreateColumn(dcMeasOut, _ObjectView, GetType(Byte()), My.Resources.ObjectView, Nothing)

                CreateColumn(dcMeasClassStatsOut, _ClassIndex, GetType(Integer), My.Resources.ClassInd, Nothing)
                CreateColumn(dcMeasClassStatsOut, _ClassName, GetType(String), My.Resources.ClassName, Nothing)

                Dim relName As String = "Measure_ClassStats"

                ' The relation's existence guards the Block_ID columns. They are added at ordinal
                ' 0 of both statistics tables and linked, making each class-statistics row a child
                ' of a statistics row.
                If Not dataSet.Relations.Contains(relName) Then
                    Dim chID As String = "Block_ID"
                    dtCol = Nothing
                    dtCol = dtMeasStats.Columns.Add(chID, GetType(Integer))
                    dtCol.SetOrdinal(0)
                    dtCol.Caption = My.Resources.Collect
                    dtCol = dtMeasClassStats.Columns.Add(chID, GetType(Integer))
                    dtCol.SetOrdinal(0)
                    dtCol.Caption = My.Resources.Collect
                    dataSet.Relations.Add(relName, dtMeasStats.Columns.Item(chID), dtMeasClassStats.Columns.Item(chID))
                End If

                ' Every known measurement gets a read-only column typed by its result type in
                ' Measurements, and a Double column in the statistics tables.
                For Each kvp As KeyValuePair(Of String, MeasDescriptor) In config.AllMeasurements
                    Dim md As MeasDescriptor = kvp.Value
                    Dim dc As DataColumn
                    dc = McData.AddOrGet(dcMeasOut, kvp.Key, md.ResultValueType, Nothing)
                    dc.ReadOnly = True
                    dc.Caption = md.Name
                    ' A stat type of -1 is passed to AddStatsSuffix; the name it produces comes
                    ' from that helper.
                    dc = McData.AddOrGet(dcMeasStatsOut, StatUtils.AddStatsSuffix(kvp.Key, CType(-1, McStatTypes)), GetType(Double), Nothing)
                    dc.ReadOnly = True
                    dc.Caption = md.Name

                    ' Measurements whose key starts with "mAnyClass" get no per-class statistics
                    ' column.
                    If (Not kvp.Key.StartsWith("mAnyClass")) Then
                        dc = McData.AddOrGet(dcMeasClassStatsOut, StatUtils.AddStatsSuffix(kvp.Key, CType(-1, McStatTypes)), GetType(Double), Nothing)
                        dc.ReadOnly = True
                        dc.Caption = md.Name
                    End If
                Next
            ' Mapped reads AllMeasurements by each selected entry's name, so a selected entry
            ' missing from AllMeasurements raises a lookup error.
            Case schemaType.Mapped
                CreateColumn(dcMeasOut, _FeatureName, GetType(String), My.Resources.FeatureName, Nothing)
                For Each me2 As MeasEntry In config.SelMeasurements
                    Dim md As MeasDescriptor = config.AllMeasurements(me2.MeasDBName)
                    Dim dc As DataColumn = McData.AddOrGet(dcMeasOut, me2.MeasDBName, md.ResultValueType, Nothing)
                    dc.ReadOnly = True
                    dc.Caption = md.Name
                Next
        End Select

        Return Nothing
    End Function

    ''' <summary>
    ''' The remaining IDataAdapter members are stubs. Getters return Nothing, setters discard the
    ''' value, and Update returns 0.
    ''' </summary>
    Public Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        Return Nothing
    End Function

    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            Return Nothing
        End Get
        Set(ByVal value As System.Data.MissingMappingAction)
        End Set
    End Property

    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return Nothing
        End Get
        Set(ByVal value As System.Data.MissingSchemaAction)
        End Set
    End Property

    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            Return Nothing
        End Get
    End Property

    Public Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
        Return Nothing
    End Function

    ''' <summary>
    ''' Visits the images in map order. Images that can't be found or have no measurement data are
    ''' skipped, and the returned total sums AddMeasurements over the rest.
    ''' </summary>
    Private Function Extract(ByVal dataSetOut As DataSet, ByVal dictDocumentSrc As Dictionary(Of String, Integer), ByVal dtParent As System.Data.DataTable, ByVal config As McMMOptions, _
                             ByVal calculateNewValues As Boolean, ByVal dtf As DataTemplateFields, ByVal TableType As eTableType) As Integer

        Dim count As Integer = 0

        Dim app As McApplication = McApplication.ThisApplication
        Dim docsIn As IMcImages = app.Engine.Images
        Dim dtOut As DataTable = Nothing
        Try
            For Each kvp As KeyValuePair(Of String, Integer) In dictDocumentSrc
                Dim imageIdent As String = kvp.Key, refDocID As Integer = kvp.Value
                Dim imageIn As IMcImage = Nothing
                ' The empty key is the one FillDataOrStats adds when no parent rows or names are
                ' given.
                If String.IsNullOrEmpty(imageIdent) Then
                    imageIn = app.Engine.ActiveImage
                Else
                    imageIn = docsIn.Item(imageIdent)
                End If
                If (imageIn Is Nothing) Then Continue For
                Dim countImage As Integer = 0

                ' GetMD is called with True, and a Nothing result or an empty result skips the
                ' image without creating the output table.
                Dim src As McMMData = GetMD(imageIn, True)
                If (src Is Nothing) Then Continue For
                Dim rows As Integer = src.Count
                If (src.Count <= 0) Then Continue For
                ' The output table is created on the first image that has objects, so no table is
                ' added when none has. It is named after the template table, or Measurements
                ' without a template. MinimumCapacity is taken from that first image only.
                If (dtOut Is Nothing) Then
                    Dim dtOutCols As DataTableCollection = dataSetOut.Tables
                    Dim dtOutName As String = If(dtf Is Nothing, _Measurements, dtf.TemplateTable.TableName)
                    If dtOutCols.Contains(dtOutName) Then
                        dtOut = dtOutCols(dtOutName)
                    Else
                        dtOut = New DataTable(dtOutName)
                        dtOutCols.Add(dtOut)
                        dtOut.MinimumCapacity = rows
                    End If
                    If (dtOut Is Nothing) Then Return 0
                    ' BeginLoadData suspends constraint checks and index upkeep while rows are
                    ' loaded. The Finally block runs EndLoadData even if an image throws, which
                    ' turns those checks back on.
                    dtOut.BeginLoadData()
                End If
                ' All images append to one shared output table, and the parent ID tells their rows
                ' apart.
                count += AddMeasurements(src, dataSetOut, refDocID, dtOut, config, dtf, TableType)
            Next
        Finally
            If Not dtOut Is Nothing Then dtOut.EndLoadData()
        End Try
        Return count
    End Function

    ''' <summary>
    ''' Renders the image with its overlays through an McDisplay operator into a new McImage. It
    ''' then detaches the image from the display before returning.
    ''' </summary>
    Private Function GetImageWithOverlays(ByVal im As McImage) As McImage
        Dim disp As McDisplay
        disp = DirectCast(g_pApp, McEngineWrapper).CreateOperator("McDisplay", im, "")
        disp.AutoZoomMode = 1
        disp.DisplayWhat = mcDisplayWhat.mcWhatImageAndOverlays
        Dim dest As McImage
        dest = disp.CreateImage(False)
        disp.ImageToDisplay = Nothing
        disp = Nothing
        Return dest
    End Function

    ''' <summary>
    ''' Renders image and overlays the same way but as a picture. Its handle is wrapped into a
    ''' System.Drawing.Image so GDI+ can crop and encode it.
    ''' </summary>
    Private Function GetImageBitmap(ByVal im As McImage) As Image
        Dim hbitmap As Integer

        Dim disp As McDisplay = DirectCast(g_pApp, McEngineWrapper).CreateOperator("McDisplay", im, "")
        disp.AutoZoomMode = 1
        disp.DisplayWhat = mcDisplayWhat.mcWhatImageAndOverlays
        hbitmap = disp.CreatePicture(True).Handle
        Dim ih As New System.IntPtr(hbitmap)
        Dim imBmp As Image = Image.FromHbitmap(ih)
        disp.ImageToDisplay = Nothing
        disp = Nothing
        Return imBmp
    End Function

    ''' <summary>
    ''' Draws the region r onto a white size-by-size square. The region is scaled to fit while
    ''' keeping its aspect ratio and is anchored at the top-left corner.
    ''' </summary>
    Private Function CropBitmap(ByVal im As Image, ByVal r As SINGLERECT, ByVal size As Integer) As Image

        Dim imsize As Integer = size
        Dim side As Integer = imsize
        Dim dest As Bitmap = New Bitmap(imsize, side)
        Dim g = Graphics.FromImage(dest)
        ' The bounding box is inclusive, hence +1. Left 10 and right 49 give w = 40.
        Dim w As Integer = CInt(r.right - r.left + 1)
        Dim h As Integer = CInt(r.bottom - r.top + 1)
        Dim proportions As Double = h / w
        With g
            .FillRectangle(Brushes.White, New Rectangle(0, 0, imsize, side))
            ' For w = 40 and h = 20 the ratio is 0.5 and a size of 64 draws into 64x32; for w = 40
            ' and h = 80 the ratio is 2 and it draws into 32x64. The fractional sides are rounded
            ' to integers.
            If proportions < 1 Then
                .DrawImage(im, New Rectangle(0, 0, imsize, side * proportions), r.left, r.top, w, h, GraphicsUnit.Pixel)
            Else
                .DrawImage(im, New Rectangle(0, 0, imsize / proportions, side), r.left, r.top, w, h, GraphicsUnit.Pixel)
            End If


        End With
        g.Dispose()
        g = Nothing
        Return CType(dest, Image)


    End Function

    ''' <summary>
    ''' Produces the PNG bytes stored in the ObjectView column: a thumbnail of one object's bounding
    ''' box cut from the rendered image.
    ''' </summary>
    Private Function GetObjectView(ByVal sf As McMMSubFeature, ByVal im As Image, ByVal size As Integer) As Byte()
        Dim r As SINGLERECT
        sf.GetBoundingBox(r.left, r.top, r.right, r.bottom)
        Dim tmp As Image = CropBitmap(im, r, size)
        Dim format As ImageFormat = ImageFormat.Png
        Dim ms As New MemoryStream
        tmp.Save(ms, format)
        tmp.Dispose()

        Return ms.ToArray()

    End Function

    ''' <summary>
    ''' Writes one image's data into dtMeas according to TableType. It returns the image's object
    ''' count for all three types, not the number of rows added.
    ''' </summary>
    Private Function AddMeasurements(ByVal src As McMMData, ByVal dataSet As DataSet, ByVal parentTableID As Integer, ByVal dtMeas As DataTable, ByVal opt As McMMOptions, _
                                     ByVal dtf As DataTemplateFields, ByVal TableType As eTableType) As Integer

        Dim numRows As Integer = 0
        If Not src Is Nothing Then
            numRows = src.Rows
        End If
        If (numRows <= 0) Then Return 0

        Dim dcMeasOut As DataColumnCollection = dtMeas.Columns

        Dim typeDouble As System.Type = GetType(Double)
        Dim meIndex As Integer = 0

        Dim rowsOut As DataRowCollection = dtMeas.Rows

        Dim dc As DataColumn = Nothing
        Dim dcImageId As DataColumn = Nothing
        ' Image_ID is created only when a parent ID exists. Its mapping is Hidden, which keeps the
        ' column out of XML output while leaving it usable as a link to the parent row.
        If parentTableID >= 0 Then
            If dcMeasOut.Contains("Image_ID") Then
                dcImageId = dcMeasOut.Item("Image_ID")
            Else
                dcImageId = dcMeasOut.Add("Image_ID", GetType(Integer))
                If (dcImageId.ColumnMapping <> MappingType.Hidden) Then dcImageId.ColumnMapping = MappingType.Hidden
            End If
        End If

        Dim dcObjectView As DataColumn = Nothing

        ' Data adds one row per object, Stats adds one row per image, and ClassStats adds one row
        ' per defined class.
        If TableType = eTableType.Data Then

            ' The fixed descriptive columns appear only when the template asks for them under this
            ' table's name.
            If dtf.IsValueNeeded(dtMeas.TableName & "." & _FeatureName, dc) Then CreateColumn(dcMeasOut, _FeatureName, GetType(String), My.Resources.FeatureName, Nothing)
            If dtf.IsValueNeeded(dtMeas.TableName & "." & _FeatureIndex, dc) Then CreateColumn(dcMeasOut, _FeatureIndex, GetType(Integer), My.Resources.Feature, Nothing)
            If dtf.IsValueNeeded(dtMeas.TableName & "." & _FeatureType, dc) Then CreateColumn(dcMeasOut, _FeatureType, GetType(String), My.Resources.FeatureType, Nothing)
            If dtf.IsValueNeeded(dtMeas.TableName & "." & _ObjectView, dc) Then CreateColumn(dcMeasOut, _ObjectView, GetType(Byte()), My.Resources.ObjectView, Nothing)

            Dim measCollection As MeasCollection = opt.SelMeasurements

            ' An inclusive template replaces the user's selected measurements with every known
            ' measurement the template names for this table.
            If (dtf IsNot Nothing) AndAlso (dtf.Inclusive) Then
                measCollection = New MeasCollection
                measCollection.Clear()
                For Each kvp As KeyValuePair(Of String, MeasDescriptor) In opt.AllMeasurements
                    If dtf.IsValueNeeded(dtMeas.TableName & "." & kvp.Key, dc) Then
                        measCollection.Add(New MeasEntry(kvp.Key))
                    End If
                Next
            End If


            Dim meCollectionDescr As DescrCollection = opt.AllMeasurements

            Dim maxFeature As Integer = numRows - 1
            ' Holds one cached column type per measurement. It starts at TypeCode.Empty, which
            ' marks a column not yet created during this call.
            Dim preColumnObjectType() As Integer = New Integer(measCollection.Count - 1) {}

            Dim objectImageView As Image = Nothing
            Dim iObjectView As Integer

            ' The thumbnail side length comes from application settings, with 64 when unset.
            iObjectView = g_pApp.Settings("DataCollector", _Measurements).Get("ObjectViewSize", 64)

            For featureIndex As Integer = 0 To maxFeature
                Dim sf As McMMSubFeature = src.SubFeature(featureIndex)
                If (sf Is Nothing) Then Continue For
                Dim r As DataRow = dtMeas.NewRow
                If dcMeasOut.Contains(_FeatureName) Then r(_FeatureName) = sf.Name
                ' FeatureIndex is 1-based, so the object at index 0 is written as 1.
                If dcMeasOut.Contains(_FeatureIndex) Then r(_FeatureIndex) = featureIndex + 1
                ' The first six characters of the feature type's enum name are dropped before the
                ' text is localized.
                If dcMeasOut.Contains(_FeatureType) Then r(_FeatureType) = LocalString(sf.FeatureType.ToString.Substring(6))

                If dcMeasOut.Contains(_ObjectView) Then
                    ' The image is rendered at most once per call, and only when some row needs a
                    ' thumbnail. It is disposed after the loop.
                    If objectImageView Is Nothing Then objectImageView = GetImageBitmap(src.Image)
                    r.Item(_ObjectView) = GetObjectView(sf, objectImageView, iObjectView)
                End If

                If (parentTableID >= 0) Then r(dcImageId) = parentTableID

                Dim measTypeIndex As Integer = -1
                For Each [me] As MeasEntry In measCollection
                    Dim sName As String = [me].CombinedName
                    Dim Key As String = [me].MeasDBName

                    Dim o As Object = sf([me])

                    measTypeIndex += 1
                    ' measTypeIndex follows the order of measCollection, so each measurement keeps
                    ' the same cache slot in every row.
                    Dim type As TypeCode = preColumnObjectType(measTypeIndex)
                    Dim isValid As Boolean = False
                    Dim isNumeric As Boolean = False
                    If (o IsNot Nothing) Then
                        ' Once a column is known to be Double, the value counts as numeric.
                        ' Otherwise the options decide for each row; a Nothing value is never
                        ' numeric or valid.
                        If (TypeCode.Double = type) Then isNumeric = True Else isNumeric = opt.IsMeasurementNumerical(Key)
                        If Not isNumeric Then
                            isValid = True
                        Else
                            Dim d As Double = CDbl(o)
                            ' NaN and infinite results are not stored, leaving the cell DBNull.
                            ' Non-numeric values are stored whenever they are not Nothing.
                            If Not (Double.IsNaN(d) OrElse Double.IsInfinity(d) OrElse Double.IsNegativeInfinity(d) OrElse Double.IsPositiveInfinity(d)) Then
                                isValid = True
                            End If
                        End If
                    End If

                    ' The first row reaching a measurement creates or reuses its column. If that
                    ' row's value is Nothing, isNumeric is False and the column is made
                    ' String-typed.
                    If (TypeCode.Empty = type) Then
                        Dim colCaption As String = Nothing
                        Dim colUnits As String = Nothing
                        Dim col As DataColumn
                        Dim md As MeasDescriptor
                        Dim preType As TypeCode
                        If isNumeric Then
                            col = CreateColumn(dcMeasOut, sName, typeDouble, Nothing, Nothing)
                            preType = TypeCode.Double
                        Else
                            col = CreateColumn(dcMeasOut, sName, GetType(String), Nothing, Nothing)
                            preType = TypeCode.String
                        End If
                        ' CreateColumn returns Nothing for a column typed DBNull. That measurement
                        ' is then skipped for this row and stays uncached, so later rows retry.
                        If (col Is Nothing) Then Continue For

                        preColumnObjectType(measTypeIndex) = preType
                        If Not meCollectionDescr.ContainsKey(Key) Then Continue For
                        md = meCollectionDescr(Key)

                        If isNumeric Then
                            ' Units are read from the first object, on the assumption that every
                            ' object shares them. A caption such as "Area(units)" is used only
                            ' when units exist.
                            Dim sf0 As McMMSubFeature = src.SubFeature(0)
                            colUnits = sf0.UnitsAbbreviation([me])
                            If Not String.IsNullOrEmpty(colUnits) Then
                                colCaption = md.Name & "(" & colUnits & ")"
                            End If
                        End If
                        If String.IsNullOrEmpty(colCaption) Then colCaption = md.Name
                        Dim dcCapt As String = col.Caption
                        ' A caption is only replaced when it is empty or still equals the column
                        ' name, so captions from FillSchema or the template survive.
                        If (dcCapt <> colCaption) AndAlso _
                        ((String.IsNullOrEmpty(dcCapt) Or dcCapt = sName)) Then
                            col.Caption = LocalString(colCaption)
                        End If
                        ' The units property is written only once per column and may be stored as
                        ' Nothing.
                        If Not col.ExtendedProperties.ContainsKey("units") Then
                            col.ExtendedProperties("units") = colUnits
                        End If
                    End If

                    If isValid Then r(sName) = o
                Next [me]
                rowsOut.Add(r)
            Next
            If objectImageView IsNot Nothing Then objectImageView.Dispose()

        ElseIf TableType = eTableType.Stats Then

            ' A single row holds this image's statistics for every statistics column in the
            ' template.
            Dim r As DataRow = dtMeas.NewRow
            If (parentTableID >= 0) Then r(dcImageId) = parentTableID

            For Each dcInMeas As DataColumn In dtf.TemplateTable.Columns
                Dim colName As String = dcInMeas.ColumnName
                Dim measbase As String = StatUtils.StripColStatsSuffix(colName)
                Dim typeStats As McStatTypes = StatUtils.GetStatField(colName)
                ' Template columns whose name carries no statistics suffix, such as Block_ID, give
                ' a negative stat type and are ignored.
                If CInt(typeStats) >= 0 Then
                    Dim statistics(8) As Double
                    src.CalcStatistics(New MeasEntry(measbase), statistics)
                    ' A value is written, and its Double column created if missing, only when
                    ' element 8 of the result is positive. The stat type itself is the index into
                    ' the nine-element array.
                    If (statistics(8) > 0) Then
                        If Not dtMeas.Columns.Contains(colName) Then dtMeas.Columns.Add(colName, typeDouble)
                        r(colName) = statistics(typeStats)
                    End If
                End If
            Next
            rowsOut.Add(r)
        ElseIf TableType = eTableType.ClassStats Then
            ' These columns are created with an empty caption, so a caption can still be set later
            ' by another source.
            If dtf.IsValueNeeded(dtMeas.TableName & "." & _ClassIndex, dc) Then CreateColumn(dcMeasOut, _ClassIndex, GetType(Integer), "", Nothing)
            If dtf.IsValueNeeded(dtMeas.TableName & "." & _ClassName, dc) Then CreateColumn(dcMeasOut, _ClassName, GetType(String), "", Nothing)


            Dim classCount As Integer = src.Options.Classes.Items.Count
            ' Every defined class gets an entry, keyed by its class value, before any object is
            ' read. A class with no objects still gets a row.
            Dim dictClassColl As New Dictionary(Of Long, OneClassValues)
            For Each cls As MMClassDescr In src.Options.Classes.Items.Values
                dictClassColl.Add(cls.Value, New OneClassValues)
            Next

            ' Several statistics columns can share one base measurement, for example two
            ' statistics of the same value. distStats keeps each object's value from being
            ' collected more than once.
            Dim distStats As New List(Of String)
            For Each dcInMeas As DataColumn In dtf.TemplateTable.Columns
                Dim colName As String = dcInMeas.ColumnName
                Dim measbase As String = StatUtils.StripColStatsSuffix(colName)
                Dim typeStats As McStatTypes = StatUtils.GetStatField(colName)
                If CInt(typeStats) >= 0 Then
                    If distStats.Contains(measbase) Then Continue For
                    Dim me2 As MeasEntry = New MeasEntry(measbase)
                    Dim classInd As Integer
                    ' Each object's raw value is appended to the list for its class under the base
                    ' measurement name.
                    For Each sfc As McMMSubFeature In src.SubFeatures
                        classInd = CInt(sfc.SfClass)
                        Dim dict As OneClassValues = dictClassColl(classInd)
                        If Not dict.ContainsKey(measbase) Then
                            dict.Add(measbase, New OneClassMeasureValues(measbase))
                            distStats.Add(measbase)
                        End If
                        dict(measbase).Values.Add(sfc(me2))
                    Next
                End If
            Next

            ' One row is added per class. Its statistics come from that class's values only,
            ' through CalcStats on the collected list.
            For Each classInd As Integer In dictClassColl.Keys
                Dim cls As MMClassDescr = src.Options.Classes(classInd)
                Dim dictVal As OneClassValues = dictClassColl(classInd)
                Dim r As DataRow = dtMeas.NewRow
                If (parentTableID >= 0) Then r(dcImageId) = parentTableID
                If dcMeasOut.Contains(_ClassIndex) Then r(_ClassIndex) = cls.Value
                If dcMeasOut.Contains(_ClassName) Then r(_ClassName) = cls.DisplayName
                For Each dcInMeas As DataColumn In dtf.TemplateTable.Columns
                    Dim colName As String = dcInMeas.ColumnName
                    Dim measbase As String = StatUtils.StripColStatsSuffix(colName)
                    Dim typeStats As McStatTypes = StatUtils.GetStatField(colName)
                    If CInt(typeStats) >= 0 Then
                        Dim statistics(8) As Double
                        ' A class that had no objects has no values, so its row carries only the
                        ' identity columns.
                        If dictVal.ContainsKey(measbase) Then
                            Dim oneMeasure As OneClassMeasureValues = dictVal(measbase)
                            src.CalcStats(oneMeasure.Values.Count, oneMeasure.Values.ToArray(), statistics)
                            If (statistics(8) > 0) Then
                                If Not dtMeas.Columns.Contains(colName) Then dtMeas.Columns.Add(colName, typeDouble)
                                r(colName) = statistics(typeStats)
                            End If
                        End If
                    End If
                Next
                rowsOut.Add(r)
            Next

        End If
        Return numRows
    End Function

    ''' <summary>
    ''' Returns the existing column when there is one, but never changes its type. An existing
    ''' column typed DBNull makes it return Nothing, which callers read as a column to leave out.
    ''' </summary>
    Private Function CreateColumn(ByVal dtcols As DataColumnCollection, ByVal colname As String, ByVal type As System.Type, ByVal caption As String, ByVal units As String) As DataColumn
        Dim dc As DataColumn = Nothing
        If dtcols.Contains(colname) Then
            dc = dtcols(colname)
            If dc.DataType Is GetType(System.DBNull) Then Return Nothing
        End If

        If dc Is Nothing Then
            dc = New DataColumn(colname, type)
            If Not caption Is Nothing Then dc.Caption = caption
            dtcols.Add(dc)
            If Not units Is Nothing Then dc.ExtendedProperties("units") = units
        Else
            ' On an existing column, the caption and units are filled in only when missing, so
            ' earlier values win.
            If Not caption Is Nothing AndAlso (String.IsNullOrEmpty(dc.Caption)) Then
                dc.Caption = caption
            End If
            If Not units Is Nothing AndAlso Not dc.ExtendedProperties.ContainsKey("units") Then
                dc.ExtendedProperties("units") = units
            End If
        End If
        Return dc
    End Function

#Region "Class definitions"

    ''' <summary>
    ''' Maps a base measurement name to the values collected for one class.
    ''' </summary>
    Private Class OneClassValues
        Inherits Dictionary(Of String, OneClassMeasureValues)
    End Class

    ''' <summary>
    ''' Keeps one class's raw values for one measurement in an untyped list; AddMeasurements turns
    ''' it into an array for CalcStats.
    ''' </summary>
    Private Class OneClassMeasureValues
        Public Key As String
        Public Values As ArrayList

        Sub New(ByVal k As String)
            Key = k
            Values = New ArrayList
        End Sub
    End Class

#End Region

End Class
