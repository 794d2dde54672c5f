' Part of the McMMData measurement collection: it computes statistics over the sub-features of the
' measured features, serializes the features to XML and keeps the measurement overlay in step with
' the data. The statistics properties build a MeasEntry, pick a class index or none, and pass it
' to CalcStatistics or CalcClassStatistics, which gather one value per sub-feature and hand them
' to CalcStats. The export path runs from ExportMeasurements or GetMeasurementsAsXMLStr through
' ExportMeas, and SaveLastValidXML reuses that string as a snapshot before recording a backup. The
' overlay event handlers share the m_IgnoreSelectionChange flag, so selection changes they cause
' themselves are not handled again.
#Region "Compilation Options"
Option Explicit On
Option Compare Binary
#End Region
#Region "Imports"
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Framework
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Application.Globals
Imports QuavoFen.IQL.Operations
Imports System.Xml
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Engine
Imports QuavoFen.Commands.Overlays
Imports QuavoFen.Utilities.SystemEx
Imports System.Drawing

#End Region

Partial Public Class McMMData
    Inherits McOperator
    Implements _McMMData, IMcUndoable, IDataAdapter

#Region "Private Variables"

#Region "Code Restructured Variables"
#End Region

    ''' <summary>
    ''' Maps the three selection modes to their own enum member names; any other value yields an
    ''' empty string.
    ''' </summary>
    Private Function enumMMSelTypesStr(ByVal v As McMeasurements.enumMMSelTypes) As String
        enumMMSelTypesStr = ""
        Select Case v
            Case McMeasurements.enumMMSelTypes.mcmmsfAddWithReset
                enumMMSelTypesStr = "mcmmsfAddWithReset"
            Case McMeasurements.enumMMSelTypes.mcmmsfAdd
                enumMMSelTypesStr = "mcmmsfAdd"
            Case McMeasurements.enumMMSelTypes.mcmmsfSubtract
                enumMMSelTypesStr = "mcmmsfSubtract"
        End Select
    End Function

    Private Sub SetAutoStartTrace(ByVal bAutoStartTrace As Boolean)
        ' Acts only when a polygon tool is active on the measurement overlay; with any other tool,
        ' or no overlay, the call does nothing.
        If (oMeasOverlay IsNot Nothing) AndAlso (Not oMeasOverlay.ActiveTool Is Nothing) AndAlso oMeasOverlay.ActiveTool.ActiveClassName = "McGraphObjPoly" Then

            With oMeasOverlay.ActiveTool
                .CommandFlags(0) = -1988531967
                Dim AutoTrace As McAutoTrace = CType(.CommandData, McAutoTrace)
                If AutoTrace IsNot Nothing Then
                    ' True switches auto trace to on-demand and also checks the auto tracing
                    ' options gadget; false only resets the trace control to unknown and leaves
                    ' the gadget as it is.
                    If bAutoStartTrace Then
                        AutoTrace.TraceControl(mcAutoTraceTraceControl.mcTCAutoTrace) = mcAutoTraceTraceControl.mcAutoTraceOnDemand
                        g_pApp.Commands("Application.Gadgets.AutoTracingOptions").Execute(String.Format("Checked=""{0}""", True))
                    Else
                        AutoTrace.TraceControl(mcAutoTraceTraceControl.mcTCAutoTrace) = mcAutoTraceTraceControl.mcAutoTraceUnknown
                    End If
                Else
                    AutoTrace = CType(.CommandData, McAutoTrace)
                End If
            End With
        End If
    End Sub
#End Region

#Region "Public Methods and variables"

#Region "PUBLIC Methods"


    Public Sub Remove(ByVal NItem As Object) Implements _McMMData.Remove
        ' Errors, including an NItem that is neither a String nor convertible to Integer, go to
        ' CatchAll and are reported rather than raised.
        On Error GoTo CatchAll

        ' A string is taken as a feature name, anything else as a zero-based position.
        If TypeName(NItem) = "String" Then
            Dim oFeat As McMMFeature = m_MeasData.Item(NItem)
            ' Each feature is reset before it leaves the collection, so its display state goes
            ' with it.
            oFeat.Reset()
            m_MeasData.Remove(oFeat)
        Else
            Dim i As Integer
            i = CType(NItem, Integer)
            ' An out-of-range index exits quietly, so neither the image nor this object is flagged
            ' as modified.
            If (i >= 0) And (i < m_MeasData.Count) Then
                m_MeasData.Item(i).Reset()
                m_MeasData.RemoveAt(i)
            Else
                Exit Sub
            End If
        End If
        ' Only a successful removal reaches here and marks the data dirty.
        SetImageModified(m_Options.SaveMeasToFile)
        m_Modified = True
        Exit Sub
CatchAll:
        g_pApp.ShowError("Error in procedure Remove of Class Module McMMData", Err(), "", 0, 0)
    End Sub

    Friend Function CreateUniqueName(ByVal Prefix As String) As String
        CreateUniqueName = ""
        ' Returns an empty name, and leaves the counter unchanged, when no feature collection
        ' exists yet.
        If m_MeasData Is Nothing Then Exit Function
        ' The counter only grows and nothing here lowers it, so a removed feature's name is not
        ' handed out again; with Prefix "Line" and m_fIndex at 4 the result is "Line5".
        m_fIndex = m_fIndex + 1
        CreateUniqueName = Prefix & CStr(m_fIndex)
    End Function

    ''' <summary>
    ''' The Statistics command returns statistics for all available areas.
    ''' </summary>
    ''' <param name="Measurement">Type of measurement.</param>
    ''' <value>Statistics.</value>
    Public Overloads ReadOnly Property Statistics(ByVal Measurement As eMeasures) As StatsClass Implements _McMMData.Statistics
        Get
            ' Wraps the bare measurement in a MeasEntry that asks for the Mean field, then defers
            ' to the MeasEntry overload.
            Dim Meas As MeasEntry = New MeasEntry(Measurement, mcmmStatField.Mean, -1)
            Return Statistics(Meas)
        End Get
    End Property

    Public Overloads ReadOnly Property Statistics(ByVal Meas As MeasEntry) As StatsClass Implements _McMMData.Statistics
        Get
            ' Nine slots match the indices 0 to 8 that CalcStats fills, with slot 8 holding the
            ' count.
            Dim OutStats() As Double = New Double(8) {}
            CalcStatistics(Meas, OutStats)
            Return New StatsClass(OutStats)
        End Get
    End Property

    Public Overloads ReadOnly Property ClassStatistics(ByVal ClassIndex As Integer, ByVal Meas As MeasEntry) As StatsClass Implements _McMMData.ClassStatistics
        Get
            Dim OutStats() As Double = New Double(8) {}
            CalcClassStatistics(ClassIndex, Meas, OutStats)
            Return New StatsClass(OutStats)
        End Get
    End Property

    Public Overloads ReadOnly Property ClassStatistics(ByVal ClassIndex As Integer, ByVal Measurement As eMeasures) As StatsClass Implements _McMMData.ClassStatistics
        Get
            ' Same wrapping as Statistics, restricted to one class index.
            Dim Meas As MeasEntry = New MeasEntry(Measurement, mcmmStatField.Mean, -1)
            Return ClassStatistics(ClassIndex, Meas)
        End Get
    End Property

    Public Overloads ReadOnly Property ClassStatistics(ByVal ClassName As String, ByVal Measurement As eMeasures) As StatsClass Implements _McMMData.ClassStatistics
        Get
            Dim Meas As MeasEntry = New MeasEntry(Measurement, mcmmStatField.Mean, -1)

            ' An unknown class name leaves the index at -1, which is passed on unchanged and
            ' matches only sub-features whose SfClass is -1.
            Dim oClass As MMClassDescr = m_OptionsLoc.Classes.Find(ClassName)
            Dim lClassIndex As Integer = -1
            If (oClass IsNot Nothing) Then lClassIndex = CInt(oClass.Value)
            Return ClassStatistics(lClassIndex, Meas)
        End Get
    End Property

    Public Overloads ReadOnly Property ClassStatistics(ByVal ClassName As String, ByVal Meas As MeasEntry) As StatsClass Implements _McMMData.ClassStatistics
        Get
            Dim oClass As MMClassDescr = m_OptionsLoc.Classes.Find(ClassName)
            Dim lClassIndex As Integer = -1
            If (oClass IsNot Nothing) Then lClassIndex = CInt(oClass.Value)
            Return ClassStatistics(lClassIndex, Meas)
        End Get
    End Property

    Public Sub CalcStatistics(ByVal MeasName As MeasEntry, ByRef OutStats As Double()) Implements _McMMData.CalcStatistics

        Dim oSubFeat As McMMSubFeature
        ' Single-blob path: with nothing hidden and the measurement supported on a lone blob, the
        ' blob's first sub-feature computes the statistics itself.
        If m_HasHiddenFeatures = False AndAlso IsSingleBlob(MeasName.MeasDBName) Then
            ' If there are No Hidden Features AND its a Single Blob,
            '   return the stats from the sub-feature
            Dim oFeature As McMMFeature = m_MeasData(0)
            oSubFeat = oFeature.SubFeature(0)
            ' When the sub-feature cannot supply statistics, every output slot becomes the missing
            ' value instead of keeping stale numbers.
            If oSubFeat.GetStats(MeasName, OutStats) = False Then
                Dim i As Integer
                For i = 0 To UBound(OutStats)
                    OutStats(i) = OMGlobal.McMissingDouble
                Next
            End If
        Else
            ' A single blob whose measurement is not supported on single blobs gives all-missing
            ' output, except for the class and percent-of-parent-area measurements, which fall
            ' through to the per-row calculation.
            If IsSingleBlob("", False) AndAlso (Not IsSingleBlob(MeasName.MeasDBName)) AndAlso MeasName.Measurement <> eMeasures.AnyClass AndAlso MeasName.Measurement <> eMeasures.RgnPercentParentArea Then
                Dim i As Integer
                For i = 0 To UBound(OutStats)
                    OutStats(i) = OMGlobal.McMissingDouble
                Next
                Exit Sub
            End If

            ' Sized Rows+1, so this relies on SubFeatures yielding no more than that many entries.
            Dim arrValues(Rows) As Object
            Dim ll As Integer = 0

            For Each oSubFeat In SubFeatures
                Dim ValueObject As Object
                ' Hidden sub-features still take a slot as a missing value, so the min and max
                ' indices that CalcStats reports stay aligned with row positions.
                If oSubFeat.Show() Then
                    ValueObject = oSubFeat.Value(MeasName)
                Else
                    ValueObject = OMGlobal.McMissingDouble
                End If
                arrValues(ll) = ValueObject
                ll = ll + 1
            Next
            ' ll is the number of rows gathered, not the array size, so unused trailing slots are
            ' ignored.
            CalcStats(ll, arrValues, OutStats)
        End If
    End Sub

    Public Sub CalcClassStatistics(ByVal ClassIndex As Integer, ByVal MeasName As MeasEntry, ByRef OutStats As Double()) Implements _McMMData.CalcClassStatistics
        Dim ValueObject As Object
        Dim oSubFeat As McMMSubFeature
        ' Unlike CalcStatistics there is no single-blob shortcut here; every sub-feature is tested
        ' against the class index.
        Dim arrValues(Rows) As Object
        Dim ll As Integer = 0
        For Each oSubFeat In SubFeatures
            ' Only matching sub-features are packed into the array, so the reported min and max
            ' indices count positions within the class, not overall rows.
            If oSubFeat.SfClass = ClassIndex Then
                If oSubFeat.Show() Then
                    ValueObject = oSubFeat.Value(MeasName)
                Else
                    ValueObject = OMGlobal.McMissingDouble
                End If
                arrValues(ll) = ValueObject
                ll = ll + 1
            End If
        Next
        CalcStats(ll, arrValues, OutStats)
    End Sub

    Friend Function IsSingleBlob(ByVal MeasName As String, Optional ByVal bCheckMeasurement As Boolean = True) As Boolean
        ' True only for exactly one feature that is a blob with at least one sub-feature; passing
        ' bCheckMeasurement False skips the per-measurement support test.
        If m_MeasData.Count() = 1 Then
            Dim MMFeat As McMMFeature
            MMFeat = m_MeasData(0)
            If (MMFeat.IsBlob) AndAlso (MMFeat.AllSubFeatures.Count > 0) Then
                Return (bCheckMeasurement = False) OrElse MMFeat.rawSubFeature(0).IsMeasurementSupportedOnSingleBlob((MeasName))
            End If
        End If
        Return False
    End Function

#End Region

#End Region

#Region "Event Handlers"


    Private Sub DeleteSelectionPolygon()
        ' Resets the outline features before dropping the reference so their graphics leave the
        ' overlay.
        If _polygonFeatures IsNot Nothing Then
            _polygonFeatures.Reset()
            _polygonFeatures = Nothing
        End If
    End Sub

    Friend Sub UpdateSelectionPolygon()
        ' The previous outline is always removed first, so at most one exists, and it disappears
        ' when the selection no longer starts with a large blob.
        DeleteSelectionPolygon()
        If (SelectedSubFeatures.Count > 0) AndAlso (SelectedSubFeatures(0).Parent.IsLargeBlob) Then
            Dim oSubF As McMMSubFeature = SelectedSubFeatures(0)
            Dim oFeats As McFeatures = oSubF.GetFeatures()
            Dim oPts As Object = Nothing
            oFeats.GetFeaturePoints(oSubF.FeatureIndex, oPts)
            ' Extracts just the selected feature into its own McFeatures, which is then attached
            ' to the measurement overlay as its master overlay.
            _polygonFeatures = CType(oFeats.GetFeatures(oSubF.FeatureIndex), McFeatures)
            _polygonFeatures.DisplayOverlays.Add(oMeasOverlay)
            _polygonFeatures.DisplayOverlays.MasterGraphOverlay = oMeasOverlay
            _polygonFeatures.DisplayOverlays.MasterGraphOverlay.Visible = True

            ' Drawn hollow, with no control points and left validated, so the outline marks the
            ' blob without offering editing handles.
            _polygonFeatures.DisplayedObjects.SetFillStyle(mcGraphObjFillStyle.mcGF_Hollow)
            _polygonFeatures.AutoDisplay = True

            Dim objs As McDisplayedObjects = _polygonFeatures.DisplayedObjects
            objs.SetStyle(mcGraphObjStyle.mcGSDrawFeature _
                                    Or mcGraphObjStyle.mcGSLeaveValidated _
                                    Or mcGraphObjStyle.mcGSNoControlPoints, mcGraphObjStyle.mcGSNothing)
            For Each o As McGraphObj In objs
                If o IsNot Nothing Then
                    ' Each outline takes the line color of the sub-feature's class, converted to
                    ' the OLE color form the graphics use.
                    o.BorderColor = ColorTranslator.ToOle(m_Options.Classes(oSubF.SfClass).LineColor)
                End If
            Next
            ' Marking the outline as selected shows it in the selected style alongside the
            ' measurement.
            objs.SetSelected(True)
        End If
    End Sub

    Private Function IsLargeSingleBlob() As Boolean
        ' Same test as IsSingleBlob but for a large blob, and with no measurement check.
        If m_MeasData.Count() = 1 Then
            Dim MMFeat As McMMFeature
            MMFeat = m_MeasData(0)
            If MMFeat.IsLargeBlob AndAlso MMFeat.AllSubFeatures.Count > 0 Then Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' CalcStats: Calculate array statistics
    ''' Returns array of:  OutStats(0) = Mean
    '''        --- Values are equivalent to the Mean command, however NMath Null Values
    '''          are in effect used to represent missing points and are not returned from
    '''          Mean
    '''                 OutStats(1) = Standarad Deviation
    '''                 OutStats(2) = Minimum
    '''                 OutStats(3) = Maximum
    '''                 OutStats(4) = Range
    '''                 OutStats(5) = Sum
    '''                 OutStats(6) = Index of Minimum
    '''                 OutStats(7) = Index of Maximum
    '''            Null values are stored in array in place of missing measurements, but
    '''               not included in the statistics (such as mean)</summary>
    ''' <param name="inLength">Array Length</param>
    ''' <param name="InArray">Array: Usually will be measurmenet for single Measurement
    ''' </param>
    ''' <param name="OutStats">Outstat Array of the type returned from CalcStats</param>
    Friend Sub CalcStats(ByVal inLength As Integer, ByVal InArray() As Object, ByRef OutStats() As Double)
        Dim k As Integer
        ' All outputs start as missing, so every early exit below returns a fully missing set.
        For k = 0 To UBound(OutStats)
            OutStats(k) = OMGlobal.McMissingDouble
        Next

        ' If no values, just exit and return missing values
        If inLength < 1 OrElse Not (IsNumeric(InArray(0))) Then
            Exit Sub
        End If

        ' Copies just the first inLength entries into a Double array for the library statistics
        ' call.
        Dim data() As Double = New Double(inLength - 1) {}

        For k = 0 To inLength - 1
            data(k) = CDbl(InArray(k))
        Next

        Dim stBasicStat As BASIC_STATISTICS
        stBasicStat = OMGlobal.McBasicStatistics(data)
        If stBasicStat.Count = 0 Then
            Exit Sub
        End If
        OutStats(0) = stBasicStat.Mean
        OutStats(1) = stBasicStat.StdDev
        OutStats(2) = stBasicStat.Minimum
        OutStats(3) = stBasicStat.Maximum
        OutStats(4) = stBasicStat.Range
        OutStats(5) = stBasicStat.Sum
        ' Indices are shifted to be one-based; for values 3, 7, 5 the mean is 5, range 4, sum 15,
        ' count 3, the minimum sits at position 1 and the maximum at position 2.
        OutStats(6) = stBasicStat.IndexOfMinimum + 1.0
        OutStats(7) = stBasicStat.IndexOfMaximum + 1.0
        OutStats(8) = stBasicStat.Count


    End Sub

    Public Function GetSubFeatureFromPoint(ByVal imPoint As SINGLEPOINT, ByVal sRadius As Single) As McMMSubFeature Implements _McMMData.GetSubFeatureFromPoint
        Try

            ' Without an overlay no graphic can be hit, so no sub-feature is returned.
            If oMeasOverlay Is Nothing Then
                Return Nothing
            End If

            ' An exact hit on a graphic at the point takes precedence over the radius search.
            Dim oGr As McGraphObj = oMeasOverlay.Item(imPoint)
            If oGr IsNot Nothing Then
                Return SubFeatureFromDisplObj(oGr, imPoint.x, imPoint.y)
            End If

            Dim l1 As Single
            Dim t1 As Single
            Dim r1 As Single
            Dim b1 As Single
            ' Builds a square box of half-width sRadius around the point; point 100,50 with radius
            ' 3 gives left 97, right 103, top 47, bottom 53.
            l1 = imPoint.x - sRadius
            r1 = imPoint.x + sRadius
            t1 = imPoint.y - sRadius
            b1 = imPoint.y + sRadius

            For Each oGr In oMeasOverlay
                Dim Obj As McGraphObj
                Obj = oGr
                ' Graphics that belong to a measurement feature are resolved at the exact point
                ' and the scan continues when they miss; other graphics are tested against the
                ' box.
                If TypeOf Obj.UserData Is McMMFeature Then
                    Dim sf As McMMSubFeature
                    sf = SubFeatureFromDisplObj(Obj, imPoint.x, imPoint.y)
                    If sf Is Nothing Then
                        'continue to see if any other features in the overlay are under the point
                    Else
                        Return sf
                    End If
                Else
                    If Obj.Intersects(l1, t1, r1, b1) Then
                        Return SubFeatureFromDisplObj(Obj, imPoint.x, imPoint.y)
                    End If
                End If
            Next
        Catch ex As Exception
            ' Errors are reported and the function falls through to return Nothing.
            g_pApp.ShowError("Error in procedure GetSubFeatureFromPoint", ex, "", 0, 0)
        End Try
        Return Nothing
    End Function

    ' Return the overlay managed by the Measurments object.
    Public ReadOnly Property Overlay() As McGraphOverlay Implements _McMMData.Overlay
        Get
            Overlay = oMeasOverlay
        End Get
    End Property

    Private Sub oMeasOverlay_ObjectAboutToBeDeleted(ByVal Overlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay, ByVal Object_Renamed As QuavoFen.IQL.Display.Overlays.McGraphObj) Handles oMeasOverlay.ObjectAboutToBeDeleted
        ' Resolves the graphic to its sub-feature; -1,-1 passes no hit point.
        Dim oSubFeat As McMMSubFeature = modGlobals.SubFeatureFromDisplObj(Object_Renamed, -1, -1)
        ' The current flag is saved so it can be restored on both the normal and the error path.
        Dim bIgnoreSelChange As Boolean = m_IgnoreSelectionChange

        On Error GoTo CatchAll
        ' During convert-to-poly the overlay selection is cleared first, so only this sub-feature
        ' is selected when the delete command runs.
        If s_bDoingConvertToPoly Then Overlay.Deselect()
        If Not (oSubFeat Is Nothing) Then
            ' Suppresses the selection handlers while this sub-feature is selected and deleted
            ' through the standard delete command, which keeps the measurement data in step with
            ' the overlay.
            m_IgnoreSelectionChange = True
            oSubFeat.SetSelected(True)
            Dim DelCmd As New DeleteSelectedCommand
            DelCmd.Execute()
            DelCmd = Nothing
            oSubFeat = Nothing
            m_IgnoreSelectionChange = bIgnoreSelChange
        End If
        Exit Sub
CatchAll:
        m_IgnoreSelectionChange = bIgnoreSelChange
        g_pApp.ShowError("Error in procedure oMeasOverlay_ObjectAboutToBeDeleted of Class Module McMeasurements", Err(), "", 0, 0)
    End Sub


    Friend Sub SaveLastValidXML()
        ' No snapshot or backup is taken while converting to a polygon.
        If s_bDoingConvertToPoly Then Exit Sub
        If CanBeBackedUp() Then
            ' The cached XML string ends with the NUL character that GetMeasurementsAsXMLStr
            ' appends.
            m_LastValidXML = GetMeasurementsAsXMLStr()
            Dim nBackupData As Integer
            Backup(s_CapturedBackupState, nBackupData, 0, s_nLastBackupOperationFlags, 1)
        End If
    End Sub


    Public Sub ExportMeasurements(ByVal Destination As Object) Implements _McMMData.ExportMeasurements
        Try


            Dim d As XmlDocument = Nothing
            Dim root As XmlNode = Nothing
            ' A string destination is treated as a file path: a new document with a root element
            ' is built and saved there.
            If Destination.GetType.FullName = GetType(String).FullName Then
                d = New XmlDocument
                d.AppendChild(d.CreateProcessingInstruction("xml", "version='1.0'"))
                root = d.CreateElement("root")
                d.AppendChild(root)
            Else
                ' Otherwise the destination must be an XmlNode; the elements are appended into it
                ' and saving is left to the caller.
                root = CType(Destination, XmlNode)
            End If
            ExportMeas(root)
            If d Is Nothing = False Then
                d.Save(Destination)
            End If
        Catch ex As Exception
            ' Export failures are shown in a message box rather than raised.
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Function GetMeasurementsAsXMLStr() As String Implements _McMMData.GetMeasurementsAsXMLStr
        ' With no features the result is an empty string with no NUL appended.
        If Count() = 0 Then
            Return ""
        Else
            Try
                Dim d As XmlDocument = New XmlDocument
                d.AppendChild(d.CreateProcessingInstruction("xml", "version='1.0'"))
                Dim root As XmlNode = d.CreateElement("root")
                d.AppendChild(root)
                ExportMeas(root)
                Dim result As String = d.InnerXml
                ' The returned text always ends with a Chr(0) after the XML.
                result = result + Chr(0)
                Return result
            Catch ex As Exception
                g_pApp.ShowError("Error in procedure GetMeasurementsAsXMLStr of Class Module McMeasurements", Err(), "", 0, 0)
                Return ""
            End Try
        End If
    End Function

    Friend Sub ExportMeas(ByVal root As XmlNode)
        On Error GoTo CatchAll

        Dim col As Collection

        Dim SubFeatureIdx As Integer
        Dim MeasDescr As Object
        Dim Feature As McMMFeature
        Dim subFeature As McMMSubFeature
        Dim ParentsStr As String
        Dim CollSf As New McMMData.CollectionSf

        ' All new elements are created from the node's own document so they can be appended to it.
        Dim d As XmlDocument = root.OwnerDocument

        Dim EltName As String
        ' The file type and version elements are written before any feature data.
        EltName = "FileType"
        Dim elt As XmlNode
        elt = d.CreateElement(EltName)
        elt.InnerText = "Manual Measurements"
        root.AppendChild(elt)

        EltName = "Version"
        elt = d.CreateElement(EltName)
        elt.InnerText = "1.0"
        root.AppendChild(elt)

        ' Now Write Data
        For Each Feature In Me
            ' Store Feature  Information.
            EltName = "Feature"
            Dim elt_feather As XmlNode
            elt_feather = d.CreateElement(EltName)

            elt = d.CreateElement("Type")
            ' The feature type is stored as the integer value of its enum.
            elt.InnerText = CStr(CType(Feature.FeatureType, Integer))
            elt_feather.AppendChild(elt)

            ' Exactly one geometry element per feature: Parents for derived features, BlobPoints
            ' for blobs, Points for the rest.
            If Feature.IsDerived Then
                ' DERIVED FEATURE
                col = New Collection
                CollSf = Feature.Parents
                For Each subFeature In CollSf
                    col.Add(subFeature.Name)
                Next
                ' Parent sub-feature names are joined with commas in collection order.
                ParentsStr = MergeStrings(col, ",")
                elt = d.CreateElement("Parents")
                elt.InnerText = ParentsStr
                If Feature.FeatureType = McMeasurements.enumMMTypes.mmttIncrementalDistance Then
                    Dim inc As IncrementalDistanceOptions
                    inc = Feature.IncrementalDistance
                    ' A feature with no incremental distance settings of its own exports the
                    ' global options instead.
                    If inc Is Nothing Then inc = Options.IncrementalDistance
                    Dim elt2 As XmlNode
                    elt2 = d.CreateElement("IncrementalDistance")
                    elt2.InnerText = Convert.ToBase64String(inc.ToArray())
                    ' The incremental distance data is nested inside the Parents element, after
                    ' its name text, as Base64.
                    elt.AppendChild(elt2)
                End If
            ElseIf Feature.IsBlob Then

                Dim ifl As IMcFeaturesList2 = CType(Feature.GetFeaturesList, IMcFeaturesList2)
                Dim FeatureList As Object = Nothing ' Byte()
                ' The blob's feature list is saved to a byte buffer and written as Base64 text.
                Dim nSize As Integer = ifl.SaveList(FeatureList)
                elt = d.CreateElement("BlobPoints")
                elt.InnerText = Convert.ToBase64String(CType(FeatureList, Byte()))
            Else
                Dim FeatPoints As Object = Nothing
                Feature.GetPoints(FeatPoints)
                Dim points As String
                ' Point coordinates are written as text using the %g format with space and
                ' semicolon separators.
                points = CStr(OMGlobal.McToText(FeatPoints, "%g", OMGlobal.McCStr(" "), "; ", " ", OMGlobal.McCStr("; ")).Value)
                elt = d.CreateElement("Points")
                elt.InnerText = points
            End If
            elt_feather.AppendChild(elt)

            Dim el_subFeats As XmlNode
            el_subFeats = d.CreateElement("SubFeatures")

            ' Each sub-feature contributes its name, snap options when it is a snap feature, and
            ' its class index.
            For SubFeatureIdx = 0 To Feature.AllSubFeatures.Count - 1
                subFeature = Feature.AllSubFeatures(SubFeatureIdx)
                Dim elt_sf As XmlNode
                elt_sf = d.CreateElement("SubFeature")
                elt = d.CreateElement("Name")
                elt.InnerText = subFeature.Name
                elt_sf.AppendChild(elt)
                If subFeature.IsSnapFeature Then
                    elt = d.CreateElement("SnapFeatureOptions")
                    elt.InnerText = subFeature.GetSnapFlags
                    elt_sf.AppendChild(elt)
                End If
                elt = d.CreateElement("SfClass")
                elt.InnerText = CStr(subFeature.SfClass)
                elt_sf.AppendChild(elt)
                el_subFeats.AppendChild(elt_sf)

            Next
            elt_feather.AppendChild(el_subFeats)

            ' The feature name is written after the sub-features, as the last child of each
            ' Feature element.
            elt = d.CreateElement("FeatureName")
            elt.InnerText = Feature.Name
            elt_feather.AppendChild(elt)
            root.AppendChild(elt_feather)

        Next

        Exit Sub
CatchAll:
        g_pApp.ShowError("Error in procedure ExportMeas of Class Module McMeasurements ", Err(), "", 0, 0)
    End Sub
    Private Sub oMeasOverlay_ObjectDeselected(ByVal Overlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay, ByVal Object_Renamed As QuavoFen.IQL.Display.Overlays.McGraphObj, ByVal SelectedIndex As Integer) Handles oMeasOverlay.ObjectDeselected
        On Error GoTo CatchAll

        ' Skips changes raised by this object's own selection handling.
        If m_IgnoreSelectionChange Then Exit Sub

        ' Set before clearing Selected so that change does not come back into this handler.
        m_IgnoreSelectionChange = True
        Dim col As Collection
        Dim oSubFeat As McMMSubFeature
        oSubFeat = modGlobals.SubFeatureFromDisplObj(Object_Renamed, -1, -1)

        col = New Collection

        If (oSubFeat IsNot Nothing) Then
            If oSubFeat.Selected Then
                oSubFeat.Selected = False
                ' When preview cross bars are shown, the sub-feature is redrawn so they match the
                ' new state.
                If m_Options.ShowPreviewCrossBars Then oSubFeat.Refresh()
            End If
        End If
        m_IgnoreSelectionChange = False


        Exit Sub
CatchAll:
        ' The flag is cleared on the error path too, so later deselections are not ignored.
        m_IgnoreSelectionChange = False
        g_pApp.ShowError("Error in procedure oMeasOverlay_ObjectDeselected of Class Module McMeasurements", Err(), "", 0, 0)
    End Sub


#End Region

End Class
