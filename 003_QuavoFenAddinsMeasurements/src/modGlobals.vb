' Shared state and helpers for the measurements add-in: notification-suppression flags,
' deferred-operation codes, and lazily resolved references to the host application, its settings,
' calibrations and the measurements add-in object. Nearly every member reaches the host through
' g_pApp, which is found on first read through the object manager and cached until Terminate
' clears it. GetMD finds or creates the per-image measurement data object. MergeStrings and
' SplitName form a matched pair for joining and splitting names with a delimiter. The
' Add*ManualMeasures routines fill a DescrCollection with descriptors built from the region, point
' or line operators' measures, keeping only those whose category bits overlap
' MeasurementCategories.
Option Explicit On

Imports System.Xml.Serialization
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.ObjectManager.Collection
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.FeatureIDs
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Overlays.Tools

Partial Module modGlobals
    ''' <summary>
    ''' Module-wide flags for the add-in; none of them is read or written inside this module, so
    ''' their meaning is set by the code that uses them.
    ''' </summary>
    Public m_FeaturesDispalyChanged As Boolean
    Public m_IgnoreChangeToolNotifications As Boolean
    Public m_IgnoreModifiedNotification As Boolean
    Public m_IgnoreOverlayChange As Boolean
    Public m_ToolOptionsChanged As Boolean
    Public m_gbDeletingAll As Boolean
    Public m_IgnoreDataTableUpdate As Boolean
    Public m_TabNumber As Short

    Public Const ArchiveStructure45 = True
    Public Const StatsItems As Short = 9
    ''' <summary>
    ''' Codes for a deferred operation, numbered 0 to 4, where 0 means no operation is pending.
    ''' </summary>
    Public Const dlyopNone As Short = 0
    Public Const dlyopResetContainers As Short = 1
    Public Const dlyopModify As Short = 2
    Public Const dlyopRemeasure As Short = 3
    Public Const dlyopShowDataTable As Short = 4

    ''' <summary>
    ''' Backing field for gManualMeasurements; it is public, so callers may also assign it directly,
    ''' and Terminate resets it so the next read repeats the add-in lookup.
    ''' </summary>
    Public _gManualMeasurements As McMeasurements
    Public gDelayedOper As Integer
    ''' <summary>
    ''' Created when the module loads; after Terminate it stays Nothing until something assigns it
    ''' again.
    ''' </summary>
    Public gLocalEvents As LocalEvents = New LocalEvents
    Public g_DataTable As McMMDataTable
    ''' <summary>
    ''' Both collections are created eagerly and are not cleared by Terminate, so their contents
    ''' outlive a terminate cycle.
    ''' </summary>
    Public gDecimalPlaces As Collection = New Collection
    Public gGlobKeys As Collection = New Collection

    ''' <summary>
    ''' Stays Nothing until m_Options first loads it from MeasurementSettings; Terminate resets it,
    ''' so the next read reloads the options from settings.
    ''' </summary>
    Private _options As McMMOptions = Nothing
    Private m_AutoCountEnabled As Integer = -1
    Private _configuration As Integer = -1
    Private _MeasurementCategories As mcMeasurementCategoryFlags = 0
    Public m_AutoShowDataTableExecuted As Boolean = False
    Friend _bAnalysisLicensed As Boolean = False

    Public Const cMcMMeasurements As String = "McManualMeasurementsMeasurements"
    Public Const cMcManMeasurements As String = "McManualMeasurements"
    Public Const cMcMeasurementFeatures As String = "McMeasurementFeatures"
    Public Const cMcMeasurementsSmallIcon As String = "McMeasurements.bmp"
    Public Const cMcMeasurementsLargeIcon As String = "McMeasurements-120.jpg"

    Public Const sCrossLinesOverlay As String = "CrossLinesOverlay"
    Public Const sSnapMarkerOverlay As String = "SnapMarkerOverlay"
    Public Const sMeasSeparator As String = ":"

    Public PointShapeEnums As Object

    ''' <summary>
    ''' Feeds GenerateMMKey; it starts at 0 and is never reset in this module, so keys stay distinct
    ''' for the process lifetime.
    ''' </summary>
    Public m_Counter As Integer = 0

    Public m_actButtonItem As DevComponents.DotNetBar.ButtonItem
    Public m_actButtonTooltip As String
    Public g_NSignifDig As Short
    Public Const eAutoTraceMask As Integer = 256

    Private WithEvents m_hTimer As System.Windows.Forms.Timer
    Public gLastSnapCurPos As LONGPOINT
    Public gLastMouseWindow As Integer
    Public m_CalibFeatureLength As Double
    Public m_LastUnitsIndex As Integer
    Public m_LastUnits As Integer
    Public m_DefCalibName As String
    Public m_bShowCalibDialog As Boolean
    Public m_DefAutoCalibName As String
    Public m_bPreserveAxes As Boolean
    Public m_bAdjustNextObject As Boolean
    Public gDelayTimer As System.Windows.Forms.Timer
    Public gActView As QuavoFen.IQL.Display.Viewer.McView

    Private Declare Function GetNumberFormat Lib "kernel32" Alias "GetNumberFormatA" (ByVal Locale As Integer, ByVal dwFlags As Integer, ByVal lpValue As String, ByVal lpFormat As Integer, ByVal lpNumberStr As String, ByVal cchNumber As Integer) As Integer
    Private Declare Function GetLocaleInfo Lib "kernel32" Alias "GetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String, ByVal cchData As Integer) As Integer
    Private Declare Function GetUserDefaultLCID Lib "kernel32" () As Short
    Public Declare Function ClientToScreen Lib "user32" (ByVal hwnd As Integer, ByRef lpPoint As LONGPOINT) As Integer
    Public Declare Function GetCursorPos Lib "user32" (ByRef lpPoint As LONGPOINT) As Integer
    Public Declare Function SetCursorPos Lib "user32" (ByVal X As Integer, ByVal Y As Integer) As Integer
    Public Declare Function WindowFromPoint Lib "user32" (ByVal xpoint As Integer, ByVal ypoint As Integer) As Integer

    Private Const LOCALE_SCURRENCY As Short = &H14
    Private Const LOCALE_IMEASURE As Short = &HD
    Private Const LOCALE_IDIGITS As Short = &H11

    ''' <summary>
    ''' -1 means the angle-units setting has not been read yet; g_bDegrees fills it once, and
    ''' Terminate does not reset it.
    ''' </summary>
    Friend _iAngleUnits As Integer = -1

    Public ReadOnly Property g_bDegrees() As Boolean
        Get
            ' The setting is read only on first use, with a default of 0, so later changes to it
            ' are not seen by this property.
            If _iAngleUnits = -1 Then
                _iAngleUnits = g_pApp.Settings("Application", "Formats").Get("AngleUnits", 0)
            End If
            ' True only when the stored value is 0; for example, a stored value of 1 makes
            ' g_bDegrees False.
            Return _iAngleUnits = 0
        End Get
    End Property

    Public ReadOnly Property m_Options() As McMMOptions
        Get
            If _options Is Nothing Then
                _options = New McMMOptions
                ' The options load from whichever settings section MeasurementSettings selects for
                ' the current product tier.
                _options.Load(MeasurementSettings, True, Nothing)
            End If
            Return _options
        End Get
    End Property

    Public ReadOnly Property MeasurementSettings() As McSettings
        Get
            ' Chooses the settings section by product tier: when the tier flags include the bit
            ' with value 8 (for example, flags 9), the section is named after the application; for
            ' other flags (for example, 4), the shared "Application" section is used.
            If g_pApp.Info.ProductTier.HasFlag(CType(8, McApplication.McInformation.ProductTiers)) Then
                Return g_pApp.Settings(g_pApp.Name, "McMeasurements")
            End If
            Return g_pApp.Settings("Application", "McMeasurements")
        End Get
    End Property

    Public ReadOnly Property gManualMeasurements() As McMeasurements
        Get
            ' If the add-in lookup returns Nothing, the field stays Nothing and the next read
            ' tries the lookup again.
            If _gManualMeasurements Is Nothing Then
                _gManualMeasurements = g_pApp.AddIns.ItemObject("QuavoFen.Addins.Measurements.McMeasurements")
            End If
            Return _gManualMeasurements
        End Get
    End Property

    Public Function GetTheApplication() As QuavoFen.IQL.Application.McApplication
        Try
            Dim objs As New QuavoFen.IQL.ObjectManager.McObjectsSingleton

            ' Resolves the host application through the object manager singleton using a fixed tag
            ' number; any exception is logged and Nothing is returned, so g_pApp can stay
            ' unresolved.
            GetTheApplication = objs.LookupByTagNumber(20001).Interface

        Catch ex As Exception
            My.Application.Log.WriteException(ex)
            Return Nothing
        End Try

    End Function

    Public g_pAppVar As QuavoFen.IQL.Application.McApplication
    Public Property g_pApp() As McApplication

        Get
            ' Because a failed lookup leaves g_pAppVar Nothing, each later read retries; an
            ' assignment through the setter replaces the looked-up instance.
            If g_pAppVar Is Nothing Then
                g_pAppVar = GetTheApplication()
            End If
            g_pApp = g_pAppVar
        End Get

        Set(ByVal Value As McApplication)
            g_pAppVar = Value
        End Set
    End Property

    Public ReadOnly Property g_ActiveImage(Optional ByVal bAllowAllViews As Boolean = False) As McImage
        Get
            ' Takes its result from gActView, so it depends on that field having been assigned,
            ' which Terminate undoes.
            Return GetImageFromView(gActView, bAllowAllViews, Nothing)
        End Get
    End Property

    Public ReadOnly Property g_DecimalPlaces() As Short
        Get
            Dim sBuf As String = " "
            ' Queries the locale on every read with no caching, always using the fixed locale
            ' identifier 2048 rather than the user's default; the text written into the buffer is
            ' converted with CShort.
            GetLocaleInfo(2048, LOCALE_IDIGITS, sBuf, 2)
            g_DecimalPlaces = CShort(sBuf)
        End Get
    End Property

    Public ReadOnly Property g_DecimalSeparator() As String
        Get
            Dim sBuf As String = " "
            ' Same call pattern as g_DecimalPlaces, returning the buffer text as the separator.
            GetLocaleInfo(2048, 14, sBuf, 2)
            g_DecimalSeparator = sBuf
        End Get
    End Property

    Public ReadOnly Property m_pSpatialCalibs() As McSpatialCalibs
        Get
            ' If reading the engine throws, control jumps to Err with the result still Nothing.
            ' Both the error path and a plain Nothing result show the same message and return
            ' Nothing to the caller without raising an error.
            On Error GoTo Err
            m_pSpatialCalibs = g_pApp.Engine.SpatialCalibs
            On Error GoTo 0

            If m_pSpatialCalibs Is Nothing Then
                QuavoFen.IQL.Application.Globals.MsgBox("Error in SpatialCalibs")
            End If

            Exit Property
Err:
            On Error GoTo 0

            If m_pSpatialCalibs Is Nothing Then
                QuavoFen.IQL.Application.Globals.MsgBox("Error in SpatialCalibs")
            End If

        End Get

    End Property

    Public ReadOnly Property m_pIntensityCalibs() As McIntensityCalibs
        Get
            ' Same error handling as m_pSpatialCalibs: a throw or a Nothing result shows a message
            ' and hands Nothing back to the caller.
            On Error GoTo Err
            m_pIntensityCalibs = g_pApp.Engine.IntensityCalibs
            On Error GoTo 0

            If m_pIntensityCalibs Is Nothing Then
                QuavoFen.IQL.Application.Globals.MsgBox("Error in IntensityCalibs")
            End If

            Exit Property
Err:
            On Error GoTo 0
            If m_pIntensityCalibs Is Nothing Then
                QuavoFen.IQL.Application.Globals.MsgBox("Error in IntensityCalibs")
            End If

        End Get

    End Property

    Private m_OMGlobal As QuavoFen.IQL.ObjectManager.McOMGlobal
    Public ReadOnly Property OMGlobal() As QuavoFen.IQL.ObjectManager.McOMGlobal
        Get
            ' Created once and kept; Terminate does not clear this cache.
            If m_OMGlobal Is Nothing Then
                m_OMGlobal = New QuavoFen.IQL.ObjectManager.McOMGlobalClass
            End If
            OMGlobal = m_OMGlobal
        End Get
    End Property

    Public Function GenerateMMKey() As String
        ' Str gives a non-negative number a leading space, so the first key is "key_ 0" and the
        ' next is "key_ 1".
        GenerateMMKey = "key_" & Str(m_Counter)
        m_Counter = m_Counter + 1
    End Function

    Function LocalString(ByVal sText As String) As String

        ' Looks up the translated text using this assembly's name as context.
        LocalString = g_pApp.Localized(sText, My.Application.Info.AssemblyName)

    End Function

    ''' <summary>
    ''' This releases the cached references. The lazily filled properties rebuild theirs on next
    ''' access, but gLocalEvents, g_DataTable and gActView stay Nothing until assigned again
    ''' (gLocalEvents by the next connection).
    ''' </summary>
    Public Sub Terminate()

        ' Not reset here: the OMGlobal cache, _iAngleUnits, m_Counter, gDecimalPlaces and
        ' gGlobKeys.
        g_pAppVar = Nothing
        _gManualMeasurements = Nothing
        _options = Nothing
        g_DataTable = Nothing
        gLocalEvents = Nothing
        gActView = Nothing

    End Sub

    Public Function GetMD(Optional ByVal Im As McImage = Nothing, Optional ByVal CreateMD As Boolean = True) As McMMData
        Dim Img As McImage = Im
        ' Without an explicit image, the active image is used with all views allowed; if none is
        ' found, the function returns Nothing before touching the object manager.
        If Im Is Nothing Then
            Img = g_ActiveImage(True)
        End If

        If Img Is Nothing Then
            Return Nothing
        End If

        Try
            If CreateMD Then

                ' The data object is looked up by name under the image's own object, and is added
                ' only when missing, so repeated calls return the same instance rather than
                ' stacking new ones.
                If g_pApp.McObjects("MeasurementsData", g_pApp.McObject(Img)) Is Nothing Then
                    g_pApp.McObjects.Add(CType(25, mcobjTypeEnum), _
                    "MeasurementsData", , New McMMData, g_pApp.McObject(Img), 16996)

                End If

                GetMD = g_pApp.McObjects("MeasurementsData", g_pApp.McObject(Img))

            Else
                ' With CreateMD False, the function only queries: it returns the existing data
                ' object or Nothing, and never adds one.
                If g_pApp.McObjects("MeasurementsData", _
                    g_pApp.McObject(Img)) IsNot Nothing Then
                    GetMD = g_pApp.McObjects("MeasurementsData", g_pApp.McObject(Img))
                Else
                    GetMD = Nothing
                End If

            End If

        Catch Exc As Exception
            ' Any failure is reported through the host's error display, and Nothing is returned
            ' instead of rethrowing.
            g_pApp.ShowError("GetMD", Exc)
            Return Nothing
        End Try

    End Function

    Public Function GetPointToolIndex(ByVal FeatureType As McMeasurements.enumMMTools) As Integer
        Dim Index As Integer = 0
        ' Maps each tool to a distinct power-of-two value (1, 2, 4, 8, 16, 32, 65536), so results
        ' can be combined as bits; any tool not listed returns 0. For example, mmtAngle gives 16.
        Select Case FeatureType
            Case McMeasurements.enumMMTools.mmtPointToPoint
                Index = 8
            Case McMeasurements.enumMMTools.mmtBestFitCircle
                Index = 2
            Case McMeasurements.enumMMTools.mmtBestFitArc
                Index = 4
            Case McMeasurements.enumMMTools.mmtBestFitLine
                Index = 1
            Case McMeasurements.enumMMTools.mmtPitchWithLine
                Index = 32
            Case McMeasurements.enumMMTools.mmtAngle
                Index = 16
            Case McMeasurements.enumMMTools.mmtAngleBetweenLines
                Index = 65536

        End Select

        GetPointToolIndex = Index

    End Function

    Public Function MergeStrings(ByVal coll As Collection, Optional ByVal Delimiter As String = ".") As String
        Dim i
        Dim sVal As String = ""
        Dim sItem As String
        ' Walks the 1-based Collection and places the delimiter only between items, so an empty
        ' collection yields "". Any delimiter inside an item is swapped for a placeholder
        ' character that SplitName turns back. For example, items "a.b" and "c" become "a",
        ' placeholder, "b.c".
        For i = 1 To coll.Count
            sItem = CType(coll(i), String)
            sItem = Replace(sItem, Delimiter, "�")
            sVal = sVal & sItem
            If i < coll.Count Then
                sVal = sVal & Delimiter
            End If
        Next i
        MergeStrings = sVal
    End Function

    Public Function MergeMeasCollToString(ByVal coll As MeasCollection) As String
        Dim sVal As String = ""
        Dim Descriptor As MeasEntry
        ' Joins with commas and, unlike MergeStrings, does no placeholder substitution on the
        ' names.
        For Each Descriptor In coll
            If sVal.Length > 0 Then
                sVal += ","
            End If
            sVal += Descriptor.CombinedName
        Next
        Return sVal
    End Function

    Public Sub SplitName(ByVal n As String, ByRef OutArr As Collection, Optional ByVal Delimiter As String = ".", Optional ByVal UseKeys As Boolean = False)
        Dim dPos As Integer
        Dim s As String
        ' OutArr is emptied first, so it holds only this call's pieces. An input without the
        ' delimiter, including "", produces a single item.
        OutArr.Clear()
        dPos = InStr(n, Delimiter)
        ' Each piece before a delimiter has its placeholders restored and is trimmed; the
        ' remainder after the last delimiter is added as it stands.
        Do Until dPos = 0
            s = Left(n, dPos - 1)
            s = Replace(s, "�", Delimiter)
            n = Right(n, Len(n) - dPos)
            s = Trim(s)
            ' With UseKeys, each piece is also its key, and a duplicate is dropped silently
            ' through Resume Next. Collection keys ignore case, so "A" and "a" count as
            ' duplicates. For example, "a. b.a" gives the items "a" and "b".
            If UseKeys Then
                On Error Resume Next
                OutArr.Add(s, CType(s, String))
                On Error GoTo 0
            Else
                OutArr.Add(s)
            End If
            dPos = InStr(n, Delimiter)
        Loop
        If UseKeys Then
            On Error Resume Next
            OutArr.Add(n, CType(n, String))
            On Error GoTo 0
        Else
            OutArr.Add(n)
        End If
    End Sub

    Public Sub AddMcRegionManualMeasures(ByRef MeasColl As DescrCollection)
        Dim i As Integer
        Dim Measures As McMeasures
        Dim Measure As McMeasure
        Dim Mcr As McRegions
        Dim Descr As MeasDescriptor
        Dim CombinedCategories As mcMeasurementCategoryFlags
        Dim defOn As Boolean

        ' A fresh regions operator supplies the full measure list; a measure is kept only when its
        ' attribute 11 equals result type 0 and its category bits overlap MeasurementCategories.
        Mcr = g_pApp.CreateOperator("McRegions")
        Measures = Mcr.Measures
        Measures.AddAll()
        CombinedCategories = 0
        ' When IsAutoCountEnabled returns False, measures whose DB name starts with "maRgnColoc"
        ' are skipped after their descriptor has been built.
        defOn = Not IsAutoCountEnabled()
        For i = 1 To Measures.Count
            Measure = Measures.Item(i)
            If Measure.Attributes(CType(11, mcMeasurementAttributeID)) = CType(0, mcMeasurementResultType) AndAlso _
               (Measure.Attributes(mcMeasurementAttributeID.mcMsrAttributeCategories) And MeasurementCategories) <> 0 Then
                If (Measure.Attributes(mcMeasurementAttributeID.mcMsrAttributeCategories) And CombinedCategories) = 0 Then
                    Descr = New MeasDescriptor
                    Descr.Name = LocalString("Region") & ":" & Measure.DisplayName
                    Descr.Description = Measure.Description
                    Descr.ID = Measure.Attributes(mcMeasurementAttributeID.mcMsrAttributeMeasID)
                    ' Reading the cartoon variable can fail for some measures; Resume Next leaves
                    ' VarCartoon at its prior value and processing continues.
                    On Error Resume Next
                    Descr.VarCartoon = Measure.Attributes(mcMeasurementAttributeID.mcMsrAttributeCartoonVarName)
                    On Error GoTo 0
                    Descr.ImageName = "UseCartoon"
                    Descr.MeasType = McMMSubFeature.mcmmsfTypes.mcmmsfRegion
                    Descr.NameForDB = Measure.Attributes(mcMeasurementAttributeID.mcMsrAttributeName)
                    Descr.AllowedParent = Measure.Attributes(mcMeasurementAttributeID.mcMsrAttributePrerequisite)
                    ' The descriptor's measurement comes from a MeasEntry built from the same DB
                    ' name that keys the collection entry.
                    Descr.Measure = (New MeasEntry(Descr.NameForDB)).Measurement
                    Descr.AddRange(Measure)
                    If defOn Then
                        If Descr.NameForDB.StartsWith("maRgnColoc") Then
                            Continue For
                        End If
                    End If
                    MeasColl.Add(Descr.NameForDB, Descr)

                End If
            End If
        Next

        Mcr = Nothing

    End Sub


    Public Sub AddMcPointManualMeasures(ByRef MeasColl As DescrCollection)
        Dim i As Integer
        Dim Measures As McMeasures
        Dim Measure As McMeasure
        Dim pts As McPoints
        Dim Descr As MeasDescriptor
        ' Same filter and descriptor construction as the region routine, but tagged as a point
        ' type, with no colocalization skip and no combined-category check.
        pts = g_pApp.CreateOperator("McPoints")
        Measures = pts.Measures
        Measures.AddAll()
        For i = 1 To Measures.Count
            Measure = Measures.Item(i)
            If Measure.Attributes(CType(11, mcMeasurementAttributeID)) = CType(0, mcMeasurementResultType) AndAlso _
              (Measure.Attributes(mcMeasurementAttributeID.mcMsrAttributeCategories) And MeasurementCategories) <> 0 Then
                Descr = New MeasDescriptor
                Descr.Name = LocalString("Point") & ":" & Measure.DisplayName
                Descr.Description = Measure.Description
                Descr.ID = Measure.Attributes(mcMeasurementAttributeID.mcMsrAttributeMeasID)
                On Error Resume Next
                Descr.VarCartoon = Measure.Attributes(mcMeasurementAttributeID.mcMsrAttributeCartoonVarName)
                On Error GoTo 0
                Descr.ImageName = "UseCartoon"
                Descr.MeasType = McMMSubFeature.mcmmsfTypes.mcmmsfPoint
                Descr.NameForDB = Measure.Attributes(mcMeasurementAttributeID.mcMsrAttributeName)
                Descr.AllowedParent = Measure.Attributes(mcMeasurementAttributeID.mcMsrAttributePrerequisite)
                Descr.Measure = (New MeasEntry(Descr.NameForDB)).Measurement
                Descr.AddRange(Measure)
                MeasColl.Add(Descr.NameForDB, Descr)
            End If
        Next i

        pts = Nothing

    End Sub

    Public Sub AddMcLineManualMeasures(ByRef MeasColl As DescrCollection)
        Dim i As Integer
        Dim Measures As McMeasures
        Dim Measure As McMeasure
        Dim lns As McLines
        Dim Descr As MeasDescriptor
        ' Line counterpart of AddMcPointManualMeasures, with names prefixed by the localized
        ' "Line".
        lns = g_pApp.CreateOperator("McLines")
        Measures = lns.Measures
        Measures.AddAll()
        For i = 1 To Measures.Count
            Measure = Measures.Item(i)
            If Measure.Attributes(CType(11, mcMeasurementAttributeID)) = CType(0, mcMeasurementResultType) AndAlso _
           (Measure.Attributes(mcMeasurementAttributeID.mcMsrAttributeCategories) And MeasurementCategories) <> 0 Then
                Descr = New MeasDescriptor
                Descr.Name = LocalString("Line") & ":" & Measure.DisplayName
                Descr.Description = Measure.Description
                Descr.ID = Measure.Attributes(mcMeasurementAttributeID.mcMsrAttributeMeasID)
                On Error Resume Next
                Descr.VarCartoon = Measure.Attributes(mcMeasurementAttributeID.mcMsrAttributeCartoonVarName)
                On Error GoTo 0
                Descr.ImageName = "UseCartoon"
                Descr.MeasType = McMMSubFeature.mcmmsfTypes.mcmmsfLine
                Descr.NameForDB = Measure.Attributes(mcMeasurementAttributeID.mcMsrAttributeName)
                Descr.AllowedParent = Measure.Attributes(mcMeasurementAttributeID.mcMsrAttributePrerequisite)
                Descr.Measure = (New MeasEntry(Descr.NameForDB)).Measurement
                Descr.AddRange(Measure)
                MeasColl.Add(Descr.NameForDB, Descr)
            End If
        Next i

        lns = Nothing

    End Sub

    Private Sub AddCompleteMeas(ByRef MeasColl As DescrCollection, _
                                ByVal MeasType As McMMSubFeature.mcmmsfTypes, _
                                ByVal MeasName As String, _
                                ByVal descr As String, _
                                ByVal MeasAbbrev As String, _
                                ByVal Categories As mcMeasurementCategoryFlags, _
                                Optional ByVal ImKey As String = "", _
                                Optional ByVal mType As System.Type = Nothing)

        ' Adds nothing unless the given categories share at least one bit with
        ' MeasurementCategories.
        If (Categories And MeasurementCategories) = 0 Then Return


        Dim Desc As New MeasDescriptor

        Desc.Name = MeasName
        Desc.Abbreviation = MeasAbbrev
        Desc.Description = descr
        Desc.ID = 0
        Desc.Categories = Categories
        Desc.ImageName = ImKey
        Desc.MeasType = MeasType
        ' ImKey serves as both the image name and the collection key, so its default of "" would
        ' key the entry by an empty name.
        Desc.NameForDB = ImKey
        Desc.Measure = (New MeasEntry(Desc.NameForDB)).Measurement
        ' The result value type defaults to Double when no type is given.
        Desc.ResultValueType = IIf(mType Is Nothing, GetType(System.Double), mType)
        MeasColl.Add(Desc.NameForDB, Desc)

    End Sub
End Module
