' Shared helpers for the measurements add-in, covering five areas. It reads statistics from
' measurement arrays. It maps category flags to names for measurement tooltips. It gets a
' smart-segmentation preview mask through an application command. It exports grouped GridEX tables
' to delimited text or Excel and collapses or expands their group rows. It also forwards
' edge-detection calls to modGlobals. Tooltip building runs SetTooltipInfo through
' GetCategoryText, GetCategoryByIndex and GetCartoon; text export runs SaveTables through
' GridEXTablesToString, TableToStr, RowToString and FormatGroupCaption; grouping runs
' CollapseGroupRows through CollapseGroupRow and CollapseDeepestGroup.
Imports QuavoFen.Utilities.System
Imports QuavoFen.Utilities.System.Drawing
Imports QuavoFen.IQL.Framework
Imports QuavoFen.IQL.Features.MeasurementConstants
Imports QuavoFen.IQL.Application.Interop
Imports DevComponents.DotNetBar
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Overlays.Constants
Imports QuavoFen.IQL.Operations
Imports System.Runtime.InteropServices
Imports QuavoFen.IQL.Display
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.IO
Imports QuavoFen.Controls.Common.Cs.Forms.UI
Imports QuavoFen.Controls.Common.Cs.Forms.XLGridEX
Imports QuavoFen.Controls.Common.Cs.Services.XLExcel
Imports QuavoFen.Controls.Common.Cs.Extensions.Text
Imports QuavoFen.Controls.Common.Vb.Extensions.Forms
Imports System.Text

Imports QuavoFen.Addins.ThresholdTool
Imports QuavoFen.IQL.Filters
Imports QuavoFen.IQL.Filters.Volume
Imports QuavoFen.IQL.Filters.Hough
Imports NMath.MathConstants

Public Module Globals

    ''' <summary>
    ''' Same value as mcatRegions (bit 24); GetCategoryByIndex uses it as the case label that
    ''' selects the Regions category.
    ''' </summary>
    Private Const GlobCategoriesMask As Integer = 16777216

    ''' <summary>
    ''' Global categories sit on bits 24 to 30, above the 20 per-measurement category bits that
    ''' GetCategoryByIndex returns for indices 1 to 20, so both kinds can share one flags value.
    ''' </summary>
    Public Enum GlobalMeasCategories
        mcatRegions = 16777216
        mcatLines = 33554432
        mcatPoints = 67108864
        mcatBestFit = 134217728
        mcatAngle = 268435456
        mcatCustom1 = 536870912
        mcatCustom2 = 1073741824
        ''' <summary>
        ''' Equals the sum of bits 24 to 28 (16777216 + 33554432 + 67108864 + 134217728 +
        ''' 268435456), so it covers Regions, Lines, Points, BestFit and Angle but not Custom1 or
        ''' Custom2.
        ''' </summary>
        mcatAll = 520093696
    End Enum

    Public Enum eSource
        AnyWindow = -1
        DataTable = 0
        DataHistogram = 1
        ScatterPlot = 2
        Image = 3
        ObjectWindow = 4
    End Enum

    ''' <summary>
    ''' Bit flags that can be ORed together; a handler tests a change by ANDing the received value
    ''' with one of these members.
    ''' </summary>
    Public Enum eChangeFlags
        Data = 1 << 0
        Selection = 1 << 1
        Hidden = 1 << 2
        View = 1 << 3
        ToolButtons = 1 << 4
        PanelControls = 1 << 5
        TabChanged = 1 << 6
        ViewerSelChange = 1 << 7
        DataGridSelChange = 1 << 8
        Overlay = 1 << 9
        ecfIQRPropsChanged = 1 << 10
        ecfMeasFeatureRefresh = 1 << 11
        ' Names the views' handlers test: the same bits as the changes they stand for, or bits of their own.
        DataTable = Data
        NewCount = Data
        NewDOH = Data
        Tools = ToolButtons
        NewActiveFeature = Data Or Selection
        ''' <summary>
        ''' ActiveClass uses bit 10 and eApplication uses bit 11, the same bits as
        ''' ecfIQRPropsChanged and ecfMeasFeatureRefresh, so a test for either member also matches
        ''' the other.
        ''' </summary>
        ActiveClass = 1 << 10
        eApplication = 1 << 11
        ePropertiesDialogBox = 1 << 12
        eWindow = 1 << 13
    End Enum


    ''' <summary>
    ''' Returns one statistic from inArray. With nItems below zero it uses the whole input;
    ''' otherwise it uses only the items from iStart to iStart + nItems - 1.
    ''' </summary>
    Public Function GetStatValueFromArray(ByVal inArray As Object, _
                                ByVal stField As mcmmStatField, Optional ByVal iStart As Integer = 0, Optional ByVal nItems As Integer = -1) As Double
        Dim lSelection As Object
        Dim bsS As BASIC_STATISTICS

        Dim val As Double = OMGlobal.McMissingDouble()

        ' A negative nItems means no subrange: 1-D arrays go straight to McBasicStatistics, and
        ' non-arrays are passed on as they are.
        If nItems < 0 Then
            If IsArray(inArray) Then
                If inArray.Rank < 2 Then 'array
                    bsS = OMGlobal.McBasicStatistics(inArray)
                ElseIf inArray.Rank = 2 Then
                    ' For a two-dimensional input only the element at (0, 0) is handed to
                    ' McBasicStatistics.
                    bsS = OMGlobal.McBasicStatistics(inArray(0, 0))
                End If
            Else
                'not an array, assume statistics object
                bsS = OMGlobal.McBasicStatistics(inArray)
            End If
        Else
            ' Builds the consecutive indices to select. For example, iStart = 3 and nItems = 2
            ' gives {3, 4}, and nItems = 0 gives an empty index array.
            Dim arrS(nItems - 1) As Integer
            For i = 0 To nItems - 1
                arrS(i) = i + iStart
            Next
            lSelection = OMGlobal.McOpSelect(inArray, arrS)
            bsS = OMGlobal.McBasicStatistics(lSelection)
        End If
        Select Case stField
            Case mcmmStatField.Mean
                Return bsS.Mean
            Case mcmmStatField.StDev
                Return bsS.StdDev
            Case mcmmStatField.Min
                Return bsS.Minimum
            Case mcmmStatField.Max
                Return bsS.Maximum
            Case mcmmStatField.Range
                Return bsS.Range
            Case mcmmStatField.Sum
                Return bsS.Sum
            Case mcmmStatField.IMin
                ' IMin and IMax add 1 to the reported index, so the result is 1-based. A minimum
                ' at index 0 is returned as 1.
                Return bsS.IndexOfMinimum + 1
            Case mcmmStatField.IMax
                Return bsS.IndexOfMaximum + 1
            Case Else
                ' Any field not listed above, including a count field, returns the number of
                ' values.
                Return bsS.Count
        End Select
    End Function

    ''' <summary>
    ''' Returns the full cartoon image, or, when bSmall is set, a new 16-pixel-high copy that keeps
    ''' the aspect ratio.
    ''' </summary>
    Public Function GetCartoon(ByRef vDescr As MeasDescriptor, Optional ByVal bSmall As Boolean = False) As Image
        If Not bSmall Then Return GetCartoonRaw(vDescr)

        Dim imFull As Image = GetCartoonRaw(vDescr)
        Dim gr As Graphics
        Dim iSHeigth As Integer = 16
        ' Width keeps the aspect ratio and is rounded to an Integer. For example, a 64 x 48
        ' cartoon gives 16 * 64 / 48 = 21.33, stored as 21.
        Dim iSWidth As Integer = iSHeigth * imFull.Width / imFull.Height
        Dim rgc As Bitmap = New Bitmap(iSWidth, iSHeigth, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        gr = System.Drawing.Graphics.FromImage(rgc)
        gr.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        gr.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        gr.DrawImage(imFull, 0, 0, iSWidth, iSHeigth)
        gr.Dispose()
        Return rgc
    End Function

    ''' <summary>
    ''' Maps Index to one category flag and returns its localized name and description through the
    ''' ByRef arguments. Indices 1 to 20 give bit (Index - 1); a GlobalMeasCategories value returns
    ''' itself.
    ''' </summary>
    Public Function GetCategoryByIndex(ByVal Index As Integer, ByRef Name As String, ByRef Descr As String) As mcMeasurementCategoryFlags

        ' Id1 to Id524288 are the single bits 2^0 to 2^19 handed out for indices 1 to 20.
        Const Id1 As Integer = 1
        Const Id2 As Integer = Id1 * 2
        Const Id4 As Integer = Id1 * 4
        Const Id8 As Integer = Id1 * 8
        Const Id16 As Integer = Id1 * 16
        Const Id32 As Integer = Id1 * 32
        Const Id64 As Integer = Id1 * 64
        Const Id128 As Integer = Id1 * 128
        Const Id256 As Integer = Id1 * 256
        Const Id512 As Integer = Id1 * 512
        Const Id1024 As Integer = Id1 * 1024
        Const Id2048 As Integer = Id1 * 2048
        Const Id4096 As Integer = Id1 * 4096
        Const Id8192 As Integer = Id1 * 8192
        Const Id16384 As Integer = Id1 * 16384
        Const Id32768 As Integer = Id1 * 32768
        Const Id65536 As Integer = Id1 * 65536
        Const Id131072 As Integer = Id1 * 131072
        Const Id262144 As Integer = Id1 * 262144
        Const Id524288 As Integer = Id1 * 524288

        Dim newFlags As mcMeasurementCategoryFlags

        ' Example: Index 6 returns 32 with the Size name and description; Index 33554432 returns
        ' 33554432 with the Lines texts.
        Select Case Index
            Case 1
                newFlags = Id1
                Name = My.Resources.Basic
                Descr = My.Resources.BasicMeasurement
            Case 2
                newFlags = Id2
                Name = My.Resources.Housekeeping
                Descr = My.Resources.HousekeepingMeasurement
            Case 3
                newFlags = Id4
                Name = My.Resources.Luminance
                Descr = My.Resources.LuminanceRelatedMeasurement
            Case 4
                newFlags = Id8
                Name = My.Resources.Density
                Descr = My.Resources.OpticalDensityRelatedMeasurement
            Case 5
                newFlags = Id16
                Name = My.Resources.Histogram1
                Descr = My.Resources.AHistogramOrPixelCountingBasedMeasurement '"A histogram or pixel counting based measurement."
            Case 6
                newFlags = Id32
                Name = My.Resources.Size
                Descr = My.Resources.SizeRelatedMeasurement
            Case 7
                newFlags = Id64
                Name = My.Resources.Position
                Descr = My.Resources.PositionRelatedMeasurement
            Case 8
                newFlags = Id128
                Name = My.Resources.Shape
                Descr = My.Resources.FeatureShapeRelatedMeasurement
            Case 9
                newFlags = Id256
                Name = My.Resources.Reference
                Descr = My.Resources.MeasurementRelatingToAReferenceFeature
            Case 10
                newFlags = Id512
                Name = My.Resources.Nesting
                Descr = My.Resources.NestingRelationshipMeasurement
            Case 11
                newFlags = Id1024
                Name = My.Resources.Marker
                Descr = My.Resources.SomeMarkerOrLandmarkMeasurement ' "Some marker or landmark measurement."
            Case 12
                newFlags = Id2048
                Name = My.Resources.Holes
                Descr = My.Resources.MeasurementIgnoresHoles '"Measurement ignores holes."
            Case 13
                newFlags = Id4096
                Name = My.Resources.Texture
                Descr = My.Resources.ATextureRelatedMeasurement
            Case 14
                newFlags = Id8192
                Name = My.Resources.Classified
                Descr = My.Resources.AClassificationRelatedMeasurement
            Case 15
                newFlags = Id16384
                Name = My.Resources.Color
                Descr = My.Resources.AColorRelatedMeasurement
            Case 16
                newFlags = Id32768
                Name = My.Resources.ManualMeasure
                Descr = My.Resources.AvailableInAsOneOfTheManualMeasurements
            Case 17
                newFlags = Id65536
                Name = My.Resources.Polyline
                Descr = My.Resources.TheMeasurementIsOnlyRelevantForLinesWithMo
            Case 18
                newFlags = Id131072
                Name = My.Resources.UserDefined
                Descr = My.Resources.TheMeasurementIsAUserDefinedOne
            Case 19
                newFlags = Id262144
                Name = My.Resources.AngleResult
                Descr = My.Resources.TheMeasurementResultsAreAnglesHaveUnitsOfD
            Case 20
                newFlags = Id524288
                Name = My.Resources.UncalibratedResult
                Descr = My.Resources.TheMeasurementResultsDoNotUseTheSpatialCal

            ' From here on the Index is itself a global category value, so the flag returned is
            ' Index unchanged.
            Case GlobCategoriesMask
                newFlags = Index
                Name = My.Resources.Regions
                Descr = My.Resources.RegionMeasurements

            Case GlobalMeasCategories.mcatLines
                newFlags = Index
                Name = My.Resources.Lines
                Descr = My.Resources.LineMeasurements

            Case GlobalMeasCategories.mcatPoints
                newFlags = Index
                Name = My.Resources.Points
                Descr = My.Resources.PointMeasurements

            Case GlobalMeasCategories.mcatBestFit
                newFlags = Index
                Name = My.Resources.BestFit
                Descr = My.Resources.BestFitMeasurements

            Case GlobalMeasCategories.mcatAngle
                newFlags = Index
                Name = My.Resources.Angle1 ' "Angle"
                Descr = My.Resources.AngleMeasurements

            ' Name and description are deliberately the same AllTypes text for this combined
            ' value.
            Case GlobalMeasCategories.mcatAll
                newFlags = Index
                Name = My.Resources.AllTypes ' "All"
                Descr = My.Resources.AllTypes

            Case GlobalMeasCategories.mcatCustom1
                newFlags = Index
                Name = My.Resources.Tracking ' "Tracking"
                Descr = My.Resources.TrackMeasurements

            Case GlobalMeasCategories.mcatCustom2
                newFlags = Index
                Name = My.Resources.Custom2 ' "Custom 2"
                Descr = My.Resources.Custom2Measurements ' "Custom 2 measurements"

            ' Any other Index, including 0 and negative values, returns -1 (all bits set) with the
            ' All Categories texts.
            Case Else
                newFlags = -1
                Name = My.Resources.AllCategories
                Descr = My.Resources.AllCategories
        End Select
        Return newFlags

    End Function

    ''' <summary>
    ''' Builds the tooltip footer, for example "Categories: Size, Shape", by testing the
    ''' descriptor's Categories against each per-measurement bit.
    ''' </summary>
    Private Function GetCategoryText(ByRef vDescr As MeasDescriptor) As String
        Dim Text As String = ""
        Dim sName As String, sDescr As String
        sName = "" : sDescr = ""
        Dim cats As mcMeasurementCategoryFlags
        ' Only indices 1 to 20 are tested, so global category bits such as Regions never appear in
        ' the footer. A descriptor with no matching bit gives the label followed by nothing.
        For Index As Integer = 1 To 20
            cats = GetCategoryByIndex(Index, sName, sDescr)
            If (vDescr.Categories And cats) <> 0 Then
                If Text.Length > 0 Then Text += ", "
                Text += sName
            End If
        Next
        ' The label and the ": " separator are always present, even when Text is empty.
        Return My.Resources.Categories & ": " & Text
    End Function

    ''' <summary>
    ''' Fills the SuperTooltip attached to sender from the descriptor named by key. It returns True
    ''' only when new content was set while no tooltip was visible, so the caller still needs to
    ''' show it.
    ''' </summary>
    Public Function SetTooltipInfo(ByVal opt As McMMOptions, ByVal mSuperTooltip As SuperTooltip, _
                                    ByVal key As MeasEntry, ByVal sender As Object, Optional ByVal bCanHide As Boolean = True, _
                                    Optional ByVal availMeas As DescrCollection = Nothing) As Boolean
        Try
            SetTooltipInfo = False

            Dim sti As SuperTooltipInfo = mSuperTooltip.GetSuperTooltip(sender)
            If sti Is Nothing Then Exit Function

            ' An empty key clears the header and hides a visible tooltip only when bCanHide allows
            ' it. Clearing the header means a later call for the same measurement is not skipped
            ' by the header comparison below.
            If key Is Nothing OrElse key.MeasDBName = "" Then
                If bCanHide Then
                    If mSuperTooltip.IsTooltipVisible Then
                        sti.HeaderText = ""
                        mSuperTooltip.HideTooltip()
                    End If

                End If
                Exit Function

            End If
            ' Without an explicit collection, the descriptor is looked up among all measurements
            ' known to the options.
            If availMeas Is Nothing Then availMeas = opt.AllMeasurements

            Dim vDescr As MeasDescriptor = availMeas(key.MeasDBName)
            If vDescr Is Nothing Then Exit Function

            ' If the header already shows this measurement's name for the same stats field,
            ' nothing is rebuilt. This keeps repeated hover events cheap.
            If sti.HeaderText = vDescr(key.StatsField2D) Then Exit Function

            sti.HeaderText = vDescr(key.StatsField2D)
            sti.BodyText = vDescr.Description

            Dim mtype As MeasTypeIndex = GetsfTypeIndex(vDescr.MeasType)

            ' Measurements listed in DefaultMeasNames get their type names appended after an HTML
            ' line break, for example "Type Region, Line.".
            If opt.DefaultMeasNames.ContainsMeas(vDescr.NameForDB) Then
                Dim lt = opt.DefaultMeasNames.TypesList(vDescr.NameForDB)
                Dim stTypes As String = ""
                For Each mtype In lt
                    If stTypes.Length > 0 Then stTypes += ", "
                    stTypes += GetMeasTypeName(mtype)
                Next
                sti.BodyText += "<br/><br/>" & My.Resources.sLabelType & " " & stTypes & "."
            End If

            sti.FooterText = GetCategoryText(vDescr)
            sti.BodyImage = GetCartoon(vDescr)

            ' A tooltip that is already showing is shown again so it takes the new content. A
            ' failure there is ignored, and the function returns False.
            If mSuperTooltip.IsTooltipVisible Then
                Try
                    mSuperTooltip.ShowTooltip(sender)
                Catch ex As Exception
                End Try
            Else
                ' Signals the caller that content is ready but the tooltip is not yet on screen.
                SetTooltipInfo = True
            End If


        Catch ex As Exception
            g_pApp.ShowError("Error in procedure SetTooltipInfo of MeasurementsListFilter", ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs the Measure.SmartSegmentation.GetPreviewMask command on im and returns its output mask.
    ''' The command's bounding-box corner is written to left and top only when the caller passes
    ''' values other than -1 for both.
    ''' </summary>
    Public Function GetSmartSegmentationMask(ByVal im As McImage, Optional ByRef left As Integer = -1, Optional ByRef top As Integer = -1) As McImage
        Dim cmd As McCommandExtended = g_pApp.Commands("Measure.SmartSegmentation.GetPreviewMask").Instantiate()
        cmd.GetInputArgument("Input").Value = im
        cmd.Execute()
        GetSmartSegmentationMask = cmd.GetOutputArgument("Output").Value
        ' Input and output arguments are reset to Nothing after the result has been read, so the
        ' command instance no longer refers to either image.
        cmd.GetInputArgument("Input").Value = Nothing
        cmd.GetOutputArgument("Output").Value = Nothing
        ' The default -1 means the caller does not want the offset; any other pair of values asks
        ' for the bounding box's top-left corner.
        If left <> -1 AndAlso top <> -1 Then
            Dim bccBoundingBox As Rectangle = cmd.GetPropertyDescriptor("BoundingBox").GetValue(cmd)
            left = bccBoundingBox.Left
            top = bccBoundingBox.Top
        End If
    End Function

    ''' <summary>
    ''' Builds the text for a group row. With prefix "Class:", value "A" and 5 records: extras
    ''' without names give "Class:&lt;tab&gt;A&lt;tab&gt;5", names give "Class:&lt;tab&gt;A Count:
    ''' 5", and neither gives "Class:A".
    ''' </summary>
    Public Function FormatGroupCaption(ByVal row As Janus.Windows.GridEX.GridEXRow, ByVal bWithPrefix As Boolean, ByVal bWithExtras As Boolean, ByVal bShowNames As Boolean) As String
        If row Is Nothing OrElse row.Group Is Nothing Then Return ""

        ' A tab follows the prefix only when names or extras are requested. A group value with
        ' empty text is shown as the localized "None".
        Dim stText As String = IIf(bWithPrefix, (row.Group.GroupPrefix & IIf((bShowNames Or bWithExtras), vbTab, "")), "") & _
            IIf(row.GroupValue.ToString().Length > 0, row.GroupValue.ToString(), My.Resources.sNone)
        If Not bWithExtras Then Return stText
        If bShowNames Then
            Return stText & " " & My.Resources.sCount & ": " & row.GetRecordCount().ToString()
        Else
            Return stText & vbTab & row.GetRecordCount().ToString()
        End If
    End Function

    ''' <summary>
    ''' A group header has totals when one of its direct children is a GroupFooter row. Rows that
    ''' are not group headers never count.
    ''' </summary>
    Private Function HasTotals(ByVal row As Janus.Windows.GridEX.GridEXRow) As Boolean
        If row.RowType <> Janus.Windows.GridEX.RowType.GroupHeader Then Return False

        Dim arows() As Janus.Windows.GridEX.GridEXRow = row.GetChildRows()
        If Not IsArray(arows) Then Return False

        Dim valid As Janus.Windows.GridEX.GridEXRow
        For Each valid In arows
            ' Only the first footer found matters; the scan stops there.
            If valid.RowType = Janus.Windows.GridEX.RowType.GroupFooter Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Recursively turns one grid row and its visible descendants into delimited text. HasLine says
    ''' whether this row must begin on a new line.
    ''' </summary>
    Private Function RowToString(ByVal row As Janus.Windows.GridEX.GridEXRow, ByVal cols As Janus.Windows.GridEX.GridEXColumnCollection, ByVal HasLine As Boolean, ByVal delim As String) As System.Text.StringBuilder
        Dim str As New System.Text.StringBuilder
        Dim i As Int32 = 0
        ' The line break goes before the row's text, not after it, so the output never ends with a
        ' trailing newline.
        If HasLine Then
            str.AppendLine()
        End If
        If row.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then
            ' A collapsed group with totals writes "value : " and turns HasLine off, so its footer
            ' totals follow on the same line. Otherwise the full caption with count is written and
            ' children start new lines.
            If (row.Expanded = False) AndAlso HasTotals(row) Then
                str.Append(row.GroupValue.ToString() & " : ")
                HasLine = False
            Else
                str.Append(FormatGroupCaption(row, True, True, False))
                HasLine = True
            End If
            Dim sub_row As Janus.Windows.GridEX.GridEXRow
            Dim arows() As Janus.Windows.GridEX.GridEXRow = row.GetChildRows()
            If IsArray(arows) Then
                For Each sub_row In arows
                    ' Children of an expanded group are all written; a collapsed group writes only
                    ' its footer rows.
                    If row.Expanded OrElse (sub_row.RowType = Janus.Windows.GridEX.RowType.GroupFooter) Then
                        str.Append(RowToString(sub_row, cols, HasLine, delim))
                    End If
                Next
            End If
        Else
            Dim col As Janus.Windows.GridEX.GridEXColumn
            ' Data rows join the text of visible columns with delim, in column order, with no
            ' delimiter before the first column.
            For Each col In cols
                If Not col.Visible Then
                    Continue For
                End If
                If i > 0 Then
                    str.Append(delim)
                End If
                str.Append(row.Cells(col).Text)

                i += 1
            Next

            If row.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then
                Dim childrow As Janus.Windows.GridEX.GridEXRow

                For Each childrow In row.GetChildRecords()
                    str.Append(RowToString(childrow, cols, HasLine, delim))
                Next
            End If

        End If


        Return str
    End Function


    ''' <summary>
    ''' Serializes a whole GridEX as comma- or tab-delimited text. It returns "" when there is no
    ''' grid or no root table.
    ''' </summary>
    Private Function TableToStr(ByVal TableFormat As enumTableFormat, ByVal t As Janus.Windows.GridEX.GridEX) As String
        If t Is Nothing Then Return ""
        If t.RootTable Is Nothing Then Return ""
        Dim str As New System.Text.StringBuilder
        Dim HeadersHere As New System.Text.StringBuilder
        Dim hasLine As Boolean = False
        Dim delim As String
        ' Only the comma-delimited format uses commas; every other format uses tabs.
        delim = IIf(TableFormat = enumTableFormat.tfCommaDelimited, ",", vbTab)

        'Check if Column Header needs to be used
        Dim ColumnHeaders As Boolean = CBool(g_pApp.Settings("Commands", "ExportToExcel").Get("ColumnHeaders", True))

        Dim rows() As Janus.Windows.GridEX.GridEXRow
        With t
            rows = t.GetRows()
            Dim cols As Janus.Windows.GridEX.GridEXColumnCollection = t.RootTable.Columns
            ' Headers are written only when the grid shows them and the ExportToExcel
            ' ColumnHeaders setting is on. That setting defaults to True when it is not stored.
            If t.ColumnHeaders <> Janus.Windows.GridEX.InheritableBoolean.False Then
                If (ColumnHeaders = True) Then
                    Dim col As Janus.Windows.GridEX.GridEXColumn
                    HeadersHere.Clear()
                    For Each col In cols

                        If Not col.Visible Then
                            Continue For
                        End If
                        If HeadersHere.Length > 0 Then HeadersHere.Append(delim)
                        Dim colTextToBeAppended As String = col.Caption
                        ' In CSV output, a caption containing a comma is wrapped in double quotes
                        ' so it stays one field.
                        If TableFormat = modGlobals.enumTableFormat.tfCommaDelimited AndAlso _
                            colTextToBeAppended.Contains(",") Then
                            HeadersHere.Append("""" & colTextToBeAppended & """")
                        Else
                            HeadersHere.Append(colTextToBeAppended)
                        End If
                    Next
                    str.Append(HeadersHere)
                    hasLine = True
                End If
            End If

            Dim row1 As Janus.Windows.GridEX.GridEXRow
            ' hasLine is True for each row after the first, and also for the first when headers
            ' were written, so rows are separated by line breaks.
            For Each row1 In rows
                str.Append(RowToString(row1, cols, hasLine, delim))
                hasLine = True
            Next
        End With
        Return str.ToString()
    End Function

    ''' <summary>
    ''' Returns the text of table, followed by statsTable when given, separated by a newline only if
    ''' the first part is not empty.
    ''' </summary>
    Public Function GridEXTablesToString(ByVal table As Janus.Windows.GridEX.GridEX, Optional ByVal statsTable As Janus.Windows.GridEX.GridEX = Nothing, _
                Optional ByVal delimiter As Char = vbTab) As Object
        Dim TableFormat As enumTableFormat
        ' Tab selects tab-delimited output; any other delimiter character produces comma-delimited
        ' output, so ";" also gives commas.
        TableFormat = CInt(IIf(delimiter = vbTab, enumTableFormat.tfTabDelimited, enumTableFormat.tfCommaDelimited))
        Dim str As String = ""
        str = TableToStr(TableFormat, table)
        If Not statsTable Is Nothing Then
            If str.Length > 0 Then str += vbNewLine
            str += TableToStr(TableFormat, statsTable)
        End If
        Return str
    End Function

    ''' <summary>
    ''' Exports one or both tables through the ExportToExcel command, using title as the command
    ''' input.
    ''' </summary>
    Public Sub GridEXTablesToExcel(ByVal table As Object, Optional ByVal statsTable As Object = Nothing, Optional ByVal title As String = "")

        ' PauseRecording is created before the export and disposed in Finally, so its lifetime
        ' ends even when Execute throws.
        Dim pause As New PauseRecording(Nothing)
        Try
            Dim exportOnce As QuavoFen.Commands.Export.ExportToExcel = New QuavoFen.Commands.Export.ExportToExcel
            Dim bDoTotals As Boolean = Not statsTable Is Nothing

            Dim cmd As New QuavoFen.Commands.Export.ExportToExcel()
            Dim arr As ArrayList = New ArrayList
            With cmd
                .SpecialGroupFormating = True
                .Input.Value = title
                ' When both tables exist, they go in as a list laid out horizontally. The second
                ' block gets no column headers and uses the same row-header setting as the first.
                If bDoTotals AndAlso Not (table Is Nothing) Then
                    .Direction = QuavoFen.Commands.Export.ExportToExcel.ExportDirection.Horizontal

                    'Does not matter if its a Statistics table or Object table
                    arr.Add(table)
                    arr.Add(statsTable)

                    .ColumnHeaders2 = False
                    .RowHeaders2 = .RowHeaders
                    .Input2.Value = arr
                Else
                    ' With only one table, that table is exported; statsTable is used when table
                    ' is Nothing.
                    If Not (table Is Nothing) Then
                        .Input2.Value = table
                    Else
                        .Input2.Value = statsTable
                    End If
                End If
                .Execute()
            End With

        Finally
            pause.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Save table content to an Excel or a tab-delimited text file
    ''' </summary>
    ''' <param name="FileName">Name of file</param>
    ''' <param name="table">Primary table object</param>
    ''' <param name="statsTable">Secondary table object (Statistics)</param>
    ''' <param name="delimiter">Char type delimiter</param>
    ''' <remarks></remarks>
    Public Sub SaveTables(ByVal FileName As String, ByVal table As Janus.Windows.GridEX.GridEX, _
        ByVal statsTable As Janus.Windows.GridEX.GridEX, Optional ByVal delimiter As Char = vbTab)

        ' Chekcks if the selected file type is Excel-base

        If FileName.EndsWith(".xls", StringComparison.CurrentCultureIgnoreCase) _
               OrElse FileName.EndsWith(".xlsx", StringComparison.CurrentCultureIgnoreCase) Then

            Dim cmd As New QuavoFen.Commands.Export.ExportToExcel()
            Dim arr As ArrayList = New ArrayList

            With cmd
                .Input.Value = ""

                ' condition that statistical table is present as well as data table
                If Not statsTable Is Nothing AndAlso Not table Is Nothing Then
                    ' Both tables are placed side by side; the statistics block reuses the first
                    ' table's row-header setting and omits its own column headers.
                    .Direction = QuavoFen.Commands.Export.ExportToExcel.ExportDirection.Horizontal
                    arr.Add(table)
                    arr.Add(statsTable)
                    .ColumnHeaders2 = False
                    .RowHeaders2 = .RowHeaders
                    .Input2.Value = arr
                Else
                    If Not table Is Nothing Then
                        .Input2.Value = table
                    Else
                        .Input2.Value = statsTable
                    End If
                End If

                .FileName = FileName

                ' The Excel export runs with no extra options, no visible UI and no recording, so
                ' saving the file does not show a window.
                .Options = QuavoFen.Commands.Export.ExportToExcel.ExportOptions.None


                .Visible = False
                .IsRecordable = False
                .Execute()
            End With

        Else 'For other formats

            ' For any extension other than .xls or .xlsx, the tables are written as delimited text
            ' using the same serialization as the clipboard path.
            Dim s As String = GridEXTablesToString(table, statsTable, delimiter)
            ' An existing file is deleted first, and the text is then written with append off, so
            ' the file holds only the new content.
            If My.Computer.FileSystem.FileExists(FileName) Then My.Computer.FileSystem.DeleteFile(FileName)
            My.Computer.FileSystem.WriteAllText(FileName, s, False)
        End If

    End Sub

    ''' <summary>
    ''' Collapses only the innermost expanded group headers under row and returns whether anything
    ''' collapsed. For groups A &gt; B, the first call collapses B and leaves A open; the next call
    ''' collapses A.
    ''' </summary>
    Private Function CollapseDeepestGroup(ByVal row As Janus.Windows.GridEX.GridEXRow) As Boolean
        Dim bChanged As Boolean = False
        If row.RowType = Janus.Windows.GridEX.RowType.GroupHeader AndAlso row.Expanded Then
            Dim valid_row As Janus.Windows.GridEX.GridEXRow
            For Each valid_row In row.GetChildRows()
                ' Or, not OrElse, is used so every child subtree is visited, and all sibling
                ' deepest groups collapse in the same pass.
                bChanged = bChanged Or CollapseDeepestGroup(valid_row)
            Next

            ' No descendant was collapsed, so this expanded header is itself the deepest level and
            ' is collapsed.
            If Not bChanged Then
                row.Expanded = False
                bChanged = True
            End If
        End If

        Return bChanged
    End Function

    ''' <summary>
    ''' Collapses or expands row. With bRecursive it applies the same state to the whole subtree;
    ''' without it, it changes only one level.
    ''' </summary>
    Private Sub CollapseGroupRow(ByVal row As Janus.Windows.GridEX.GridEXRow, _
                ByVal bCollapseElseExpand As Boolean, Optional ByVal bRecursive As Boolean = True)
        ' A non-recursive collapse delegates to CollapseDeepestGroup, so each call closes one
        ' level, starting at the bottom.
        If bCollapseElseExpand AndAlso Not bRecursive Then
            CollapseDeepestGroup(row)
            Return
        End If

        Dim bChanged As Boolean = False
        ' Expanded is set only when it differs from the target state, so bChanged tells whether
        ' this row actually changed.
        If (row.Expanded <> Not bCollapseElseExpand) Then
            row.Expanded = Not bCollapseElseExpand
            bChanged = True
        End If

        ' A non-recursive expand stops at the first row it opened. Already-open rows pass the call
        ' down, so each call opens one more level.
        If bChanged AndAlso Not bRecursive Then
            Exit Sub
        End If

        If row.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then
            Dim valid_row As Janus.Windows.GridEX.GridEXRow
            For Each valid_row In row.GetChildRows()
                CollapseGroupRow(valid_row, bCollapseElseExpand, bRecursive)

            Next
        End If
    End Sub

    ''' <summary>
    ''' Applies CollapseGroupRow to every top-level row of grid.
    ''' </summary>
    Public Sub CollapseGroupRows(ByVal grid As Janus.Windows.GridEX.GridEX, _
                ByVal bCollapseElseExpand As Boolean, Optional ByVal bRecursive As Boolean = True)
        Dim valid_row As Janus.Windows.GridEX.GridEXRow
        For Each valid_row In grid.GetRows()
            CollapseGroupRow(valid_row, bCollapseElseExpand, bRecursive)
        Next
        ' After collapsing, the grid scrolls back to the first row, because the previous scroll
        ' position may no longer point to a visible row.
        If bCollapseElseExpand Then grid.EnsureVisible(0)
    End Sub

#Region "EdgeDetection External Interface Functions"

    '-------------------------------------------------------------------------------
    'GetProfilePoints get the points (weak edges) over a line
    'L - the given line in px coordinates; OutLine1 - the longest sub-line of L
    'that contains only edge points
    '-------------------------------------------------------------------------------
    Public Function GetProfilePoints(ByVal w As Short, ByVal l As Short, ByVal pFeatures As McFeatures, _
            ByVal Line() As SINGLEPOINT, ByRef OutLine() As SINGLEPOINT, ByVal OneEdgeOnly As Boolean, _
            Optional ByRef Weights() As Double = Nothing) As Integer
        ' Forwards all arguments unchanged. OutLine and Weights are ByRef here, so arrays the
        ' callee assigns reach the caller.
        Return modGlobals.GetProfilePoints(w, l, pFeatures, Line, OutLine, OneEdgeOnly, Weights)
    End Function


    Public Sub AddEdgeDetector(ByVal EdgeDetectors As Collection, ByVal sName As String, ByVal sLabel As String, ByVal sKey As String, _
     ByVal lColor As Int32, ByVal eType As McProfileEdgeFindingMethod, ByVal bActive As Boolean, ByVal w As Short, ByVal l As Short)

        ' Forwards unchanged to modGlobals.AddEdgeDetector with the same detector collection,
        ' appearance values and width and length parameters.
        modGlobals.AddEdgeDetector(EdgeDetectors, sName, sLabel, sKey, lColor, eType, bActive, w, l)
    End Sub

    '-------------------------------------------------------------------------------
    'GetProfilePointsStep2 get the points (weak edges) over a line
    'L - the given line in px coordinates; OutLine1 - the longest sub-line of L
    'that contains only edge points
    '-------------------------------------------------------------------------------
    Public Function GetEdgePoints(ByVal mclinesTest As McLines, ByVal EdgeDetectors As Collection, _
                                    ByVal Line() As SINGLEPOINT, ByVal OutLine() As SINGLEPOINT, _
                                    ByVal OneEdgeOnly As Boolean, Optional ByRef Weights() As Double = Nothing) As Integer
        ' OutLine is taken by value here, unlike in GetProfilePoints. The caller sees elements
        ' changed in place, but not an array the callee replaces; Weights still passes back by
        ' reference.
        Return modGlobals.GetProfilePointsStep2(mclinesTest, EdgeDetectors, Line, OutLine, OneEdgeOnly, Weights)
    End Function

#End Region

End Module
