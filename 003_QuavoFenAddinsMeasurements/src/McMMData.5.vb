' Switches the measurement overlay's interactive tool, imports measurements from XML or binary tag
' files, and builds derived measurements from sub-features. SelectCurrentTool maps the active tool
' to overlay and graph-object names, then either selects a plain drawing tool or configures the
' pick-points tool through paired CommandData/CommandFlags assignments. Both import paths raise
' m_Busy and m_IgnoreDataTableUpdate around bulk additions, so UpdateDataTable skips its work
' until they clear the flags, refresh and update once at the end. XML import hands
' derived-measurement nodes to AddDerivedMeasurement, which resolves parent sub-features by name
' or from the current selection.
Option Strict Off
Option Explicit On

Imports System.Xml
Imports System.Runtime.CompilerServices
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Framework
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.Addins.Measurements.McMeasurements

Partial Public Class McMMData
    Inherits McOperator
    Implements IMcUndoable
    Implements IDataAdapter

    ''' <summary>
    ''' Clears m_resultsPoints on every call; only pick-points tool index 16 sets it again further
    ''' down, so any other tool leaves it Nothing.
    ''' </summary>
    Friend Sub SelectCurrentTool()
        m_resultsPoints = Nothing
        ' The split tool is handled apart and returns before the overlay check; every other tool
        ' first turns the split tool off, and nothing more happens when no measurement overlay
        ' exists.
        If m_ActiveTool = enumMMTypes.mmttSplit Then
            ActivateSplitTool(True)
            Exit Sub
        Else
            ActivateSplitTool(False)
            If oMeasOverlay Is Nothing Then Exit Sub
        End If

        Dim dOffset() As Double
        Dim iIndex As Integer
        Dim oImage As McImage
        Dim gs As IMcGraphToolServer
        Dim bCloseIt As Boolean
        Dim bRollBackNewPoint As Boolean
        ' Index 0 means a plain drawing tool selected directly on the overlay; any other index
        ' configures the shared pick-points tool with command data below.
        iIndex = modGlobals.GetPointToolIndex(CType(m_ActiveTool, enumMMTools))
        bCloseIt = False
        bRollBackNewPoint = False

        Select Case m_ActiveTool
            Case enumMMTypes.mmttNone
                SetOverlayAndToolNames("", "")
            Case enumMMTypes.mmttSelect
                SetOverlayAndToolNames("McGraphToolSelect", "MySelect")
            Case enumMMTypes.mmttLine
                SetOverlayAndToolNames("", "McGraphObjLine")
            Case enumMMTypes.mmttPointToPoint
                SetOverlayAndToolNames("McOvrMgr.McPickPointsTool", "")
            Case enumMMTypes.mmttPolygonalLine
                ' bCloseIt is set when the previous poly template had the opposite closed state
                ' (closed for a polyline, open for a polygon), so the overlay tool is first
                ' deselected and the template change takes effect on reselection.
                If (s_strGraphObjectName = "McGraphObjPoly") And
                    (s_bClosedPoly = True) Then
                    bCloseIt = True
                End If
                SetOverlayAndToolNames("", "McGraphObjPoly")
                ' Poly tools request auto-trace after selection, using the AutoTrace option.
                bRollBackNewPoint = True
            Case enumMMTypes.mmttPolygon
                If (s_strGraphObjectName = "McGraphObjPoly") And
                    (s_bClosedPoly = False) Then
                    bCloseIt = True
                End If
                SetOverlayAndToolNames("", "McGraphObjPoly", , True)
                bRollBackNewPoint = True
            Case enumMMTypes.mmttCircle
                ' Snap-to-circle takes a single point object; otherwise the creation option
                ' chooses a bounding-box ellipse or a true circle.
                If m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapToCircle Then
                    SetOverlayAndToolNames("", "McGraphObjPoint")
                ElseIf m_Options.CircleCreationMethod = McMMOptions.mcmmccMethods.mcmmccBoundingBox Then
                    SetOverlayAndToolNames("", "McGraphObjEllipse", True)
                Else
                    SetOverlayAndToolNames("", "McGraphObjCircle", True)
                End If
            Case enumMMTypes.mmttEllipse
                SetOverlayAndToolNames("", "McGraphObjEllipse")
            Case enumMMTypes.mmttRectangle
                SetOverlayAndToolNames("", "McGraphObjRect")
            Case enumMMTypes.mmttBestFitCircle
                SetOverlayAndToolNames("McOvrMgr.McPickPointsTool", "")
            Case enumMMTypes.mmttStar
                SetOverlayAndToolNames("McOvrMgr.McPickPointsTool", "")
            Case enumMMTypes.mmttPitchWithLine
                SetOverlayAndToolNames("McOvrMgr.McPickPointsTool", "")
            Case enumMMTypes.mmttAngle
                SetOverlayAndToolNames("McOvrMgr.McPickPointsTool", "")
            Case enumMMTypes.mmttAngleBetweenLines
                SetOverlayAndToolNames("McOvrMgr.McPickPointsTool", "")
            Case enumMMTypes.mmttFlowPattern,
                 enumMMTypes.mmttVelocity,
                 enumMMTypes.mmttVelocityX,
                 enumMMTypes.mmttVelocityY,
                 enumMMTypes.mmttMagnitude,
                 enumMMTypes.mmttDirection
                SetOverlayAndToolNames("McGraphToolSelect", "MySelect")
            Case enumMMTypes.mmttManualTag
                SetOverlayAndToolNames("", "McGraphObjPoint")
            Case enumMMTypes.mmttBestFitLine
                SetOverlayAndToolNames("McOvrMgr.McPickPointsTool", "")
        End Select
        ' Pushes the square-ellipse or closed-poly flag to the template of the chosen graph object
        ' before the tool is selected.
        If s_strGraphObjectName = "McGraphObjEllipse" Then
            luSetEllipseTemplateSquareProperty(s_bSquareEllipse)
        End If
        If s_strGraphObjectName = "McGraphObjPoly" Then
            luSetPolyTemplateClosedProperty(s_bClosedPoly)
        End If

        ' Only element 0 is filled, with the angle range type; the array is cloned so the tool
        ' receives its own copy.
        ReDim dOffset(0 To 10)

        oImage = Image

        Select Case iIndex
            Case 0 'no drawing
                ' m_IgnoreChangeToolNotifications stays True during SelectTool so tool-change
                ' notifications raised by the selection are ignored; if it is already True, no
                ' tool is selected at all.
                If m_IgnoreChangeToolNotifications = False Then
                    m_IgnoreChangeToolNotifications = True
                    If m_ActiveTool <> enumMMTypes.mmttNone Then
                        If bCloseIt Then
                            ' Selecting an empty tool first forces the overlay to drop the current
                            ' poly tool, so the new closed state is picked up.
                            oMeasOverlay.SelectTool("", "")
                        End If
                        oMeasOverlay.SelectTool(s_strGraphToolName, s_strGraphObjectName, s_mcgotTemplatIDToUse)
                        If bRollBackNewPoint = True Then
                            SetAutoStartTrace(m_Options.AutoTrace)
                        End If
                    End If
                    m_IgnoreChangeToolNotifications = False
                End If
            Case Else
                Dim obj As Object
                Dim oLines As McLines
                Dim oPoints As McPoints
                ' Points, lines and regions collections are created on the current image and each
                ' gets the measurement overlay as its master, so pick results draw there.
                oPoints = g_pApp.CreateOperator("McPoints", oImage)
                oLines = g_pApp.CreateOperator("McLines", oImage)
                Dim oRegions As McRegions
                oRegions = g_pApp.CreateOperator("McRegions", oImage)

                oPoints.DisplayOverlays.Add(oMeasOverlay)
                oPoints.DisplayOverlays.MasterGraphOverlay = oMeasOverlay
                ' Index 16 keeps the points collection as the results collection and enables drag
                ' tracking on it.
                If iIndex = 16 Then
                    m_resultsPoints = oPoints
                    SetTrackDragging(m_resultsPoints)
                End If

                oLines.DisplayOverlays.Add(oMeasOverlay)
                oLines.DisplayOverlays.MasterGraphOverlay = oMeasOverlay

                oRegions.DisplayOverlays.Add(oMeasOverlay)
                oRegions.DisplayOverlays.MasterGraphOverlay = oMeasOverlay
                m_IgnoreChangeToolNotifications = True
                ' The pick-points tool is selected under the ignore flag, and gs is the tool just
                ' activated.
                oPoints.DisplayOverlays.MasterGraphOverlay.SelectTool("McOvrMgr.McPickPointsTool") : gs = oPoints.DisplayOverlays.MasterGraphOverlay.ActiveTool
                m_IgnoreChangeToolNotifications = False
                ' Each CommandData assignment is followed by a CommandFlags(-1) assignment
                ' carrying the value paired with that data, so data must be set before its flag;
                ' the order here hands over points, lines, regions, then the angle options.
                gs.CommandData = oPoints
                gs.CommandFlags(-1) = 64
                gs.CommandData = oLines
                gs.CommandFlags(-1) = 1024
                gs.CommandData = oRegions
                gs.CommandFlags(-1) = 4096
                dOffset(0) = CInt(m_Options.AngleRangeType)
                obj = dOffset.Clone
                gs.CommandData = obj
                gs.CommandFlags(-1) = 131072
                ' Point limits come from options for index 1 (lines), 2 (circles) and 4 (arcs);
                ' every other index passes -1.
                Select Case iIndex
                    Case 1
                        gs.CommandData = m_Options.NMaxPointsLines   'maximum number of points
                    Case 2
                        gs.CommandData = m_Options.NMaxPointsCircles   'maximum number of points
                    Case 4
                        gs.CommandData = m_Options.NMaxPointsArcs   'maximum number of points
                    Case Else
                        gs.CommandData = -1
                End Select
                ' After the limit is paired with its flag, the tool index itself is passed as the
                ' last flag value.
                gs.CommandFlags(-1) = 524288
                gs.CommandFlags(-1) = iIndex
        End Select
    End Sub

    ''' <summary>
    ''' Does nothing while m_Busy is set, so imports don't rebuild the table per feature.
    ''' FeatureCountChanged is raised only when DirtyFlags shares a bit with sfdfAll; the default
    ''' sfdfAll always raises it.
    ''' </summary>
    Friend Sub UpdateDataTable(Optional ByVal DirtyFlags As enumSFDirtyFlags = enumSFDirtyFlags.sfdfAll)
        If Not m_Busy Then
            gManualMeasurements.UpdateDataTable(DirtyFlags)
            If DirtyFlags And enumSFDirtyFlags.sfdfAll Then
                RaiseEvent FeatureCountChanged()
            End If
        End If
    End Sub

    Public Sub Archive()


    End Sub

    ''' <summary>
    ''' Source is handed late-bound to XmlDocument.Load. Existing data is reset only when location
    ''' options exist and Accumulate is off; errors go to ShowError and are not rethrown.
    ''' </summary>
    Public Sub ImportMeasurements(ByVal Source As Object)
        Dim bResetData As Boolean
        Dim xXmlDoc As XmlDocument
        Try
            xXmlDoc = New XmlDocument()
            xXmlDoc.Load(Source)
            If (m_OptionsLoc Is Nothing) OrElse m_OptionsLoc.Segmentation.Accumulate Then
                bResetData = False
            Else
                bResetData = True
            End If
            ImportMeas(xXmlDoc, bResetData)
        Catch ex As Exception
            g_pApp.ShowError("Error in procedure ImportMeasurements of Class Module McMeasurements", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False for a missing file or a wrong header; otherwise returns True, even when
    ''' parsing stops early on short data or an exception.
    ''' </summary>
    Public Function LoadTagFile(ByVal FileName As String) As Boolean
        If System.IO.File.Exists(FileName) = False Then Return False

        Dim rsTag As System.IO.FileStream
        Dim bBuff() As Byte
        Dim strTemp As String
        Dim strFileHeader As String

        Dim hdrlen As Integer
        Dim nRead As Integer

        Dim ncTemp As Integer
        Dim cBuff() As Char

        Dim iMFeat As Integer
        Dim offs As Integer
        Dim iNClass As Integer

        Dim bColor() As Integer
        Dim sShape() As ePointShape

        rsTag = System.IO.File.OpenRead(FileName)
        strFileHeader = "Manual Tag Version 3.0"
        hdrlen = strFileHeader.Length
        ncTemp = CInt(rsTag.Length)
        nRead = 0
        ' The whole file is read in one call into a buffer of its length; an empty file gives an
        ' empty buffer and fails the header length check.
        ReDim bBuff(0 To ncTemp - 1)
        nRead = rsTag.Read(bBuff, nRead, ncTemp)
        rsTag.Close()
        If nRead < hdrlen Then
            QuavoFen.IQL.Application.Globals.MsgBox("Wrong file header", MsgBoxStyle.Exclamation)
            Return False
        End If
        ReDim cBuff(0 To ncTemp - 1)
        ' Copying Byte to Char widens each byte to one character, so the header is compared as
        ' single-byte text.
        Array.Copy(bBuff, cBuff, hdrlen)
        strTemp = New String(cBuff, 0, hdrlen)
        If strTemp <> strFileHeader Then
            QuavoFen.IQL.Application.Globals.MsgBox("Wrong file header", MsgBoxStyle.Exclamation)
            Return False
        End If

        bColor = {RGB(255, 0, 0), RGB(0, 255, 0), RGB(0, 0, 255),
                  RGB(255, 255, 0), RGB(0, 255, 255), RGB(255, 0, 255),
                  RGB(0, 128, 128), RGB(128, 0, 0), RGB(128, 0, 128),
                  RGB(255, 255, 255), RGB(0, 0, 0)}
        sShape = {ePointShape.SmallCircle, ePointShape.SmallCross90, ePointShape.Star8,
                  ePointShape.SmallSquare, ePointShape.SmallTarget45, ePointShape.Point,
                  ePointShape.TriangleUp, ePointShape.TriangleDown}

        m_Busy = True
        m_IgnoreDataTableUpdate = True
        Try
            ' One byte after the header is skipped. With the 22-character header, the Int16
            ' feature count sits at offsets 23-24 and the first 22-byte record starts at 25, the
            ' second at 47.
            offs = hdrlen + 1
            'read in the mesh points for features
            iMFeat = BitConverter.ToInt16(bBuff, offs)
            offs += 2
            Dim xx As Single
            Dim yy As Single
            Dim ic As Short
            Dim iP As Short
            Dim dDims(2) As Single
            Dim newF As McMMFeature
            Dim rsp As Integer

            For iFeat As Integer = 0 To iMFeat - 1
                Dim iX As Short
                ' A record holds three Int16 and four Single values (22 bytes); the loop stops
                ' once fewer than 24 bytes remain past the current offset.
                If offs + 24 > nRead Then Exit For
                ic = BitConverter.ToInt16(bBuff, offs)
                offs += 2
                iX = BitConverter.ToInt16(bBuff, offs)
                offs += 2
                iP = BitConverter.ToInt16(bBuff, offs)
                offs += 2
                yy = BitConverter.ToSingle(bBuff, offs)
                offs += 4
                xx = BitConverter.ToSingle(bBuff, offs)
                offs += 4
                dDims(1) = BitConverter.ToSingle(bBuff, offs)
                offs += 4
                dDims(2) = BitConverter.ToSingle(bBuff, offs)
                offs += 4
                Dim arP() As Single
                ReDim arP(0 To 1)
                ' Only the first two Int16 values become the point coordinates; the four Singles
                ' are read just to advance the offset.
                arP(0) = ic
                arP(1) = iX
                rsp = -1
                newF = AddFeatureFromPoints(enumMMSTypes.mmstPoint, arP, rsp)

                If newF IsNot Nothing Then
                    Dim sf As McMMSubFeature
                    sf = newF.SubFeature(0)
                    ' Tag classes are stored zero-based in the file and one-based on the
                    ' sub-feature, so file class 0 becomes class 1.
                    sf.SfClassInt = iP + 1
                End If
            Next iFeat
            'read the object class information
            iNClass = BitConverter.ToInt16(bBuff, offs)
            offs += 2
            Dim cBuffName() As Char
            ReDim cBuffName(0 To 31)
            ' Classes are reset before being filled, and entries are addressed one-based as iClass
            ' + 1.
            Options.Classes.Reset()
            For iClass As Integer = 0 To iNClass - 1
                Dim oClass As MMClassDescr
                Dim iShape As Short
                Dim jColor As Short
                Dim ikk As Short
                Dim jkk As Short
                Dim sName As String
                If offs + 40 > nRead Then Exit For
                Array.Copy(bBuff, offs, cBuffName, 0, 32)
                offs += 32

                ' ikk and jkk are read but not applied.
                ikk = BitConverter.ToInt16(bBuff, offs)
                offs += 2 : iShape = BitConverter.ToInt16(bBuff, offs)
                offs += 2
                jColor = BitConverter.ToInt16(bBuff, offs)
                offs += 2 : jkk = BitConverter.ToInt16(bBuff, offs)

                offs += 2
                oClass = Options.Classes(iClass + 1)

                sName = New String(cBuffName)
                oClass.DisplayName = sName.Replace(Chr(0), "")
                ' ((v Mod n) + n) Mod n wraps any index, negatives included, into the table:
                ' jColor = -1 with 11 colors gives -1, then 10, then 10, black; iShape = 9 with 8
                ' shapes gives SmallCross90.
                oClass.LineColor = ColorTranslator.FromOle(bColor(((jColor Mod (UBound(bColor) + 1)) + (UBound(bColor) + 1)) Mod (UBound(bColor) + 1)))
                oClass.PointShape = sShape(((iShape Mod (UBound(sShape) + 1)) + (UBound(sShape) + 1)) Mod (UBound(sShape) + 1))
            Next iClass
        Catch ex As Exception

        End Try
        ' The flags are cleared after the Try block, so they are reset even when parsing threw.
        m_Busy = False
        m_IgnoreDataTableUpdate = False

        SetDirtySf(enumSFDirtyFlags.sfdfFeaturesDisplay)
        Refresh()
        UpdateDataTable()
        Return True

    End Function

    ''' <summary>
    ''' This overload always clears existing measurements before importing.
    ''' </summary>
    Friend Sub ImportMeas(ByVal xmlDoc As XmlDocument)
        ImportMeas(xmlDoc, True)
    End Sub

    ''' <summary>
    ''' Exits silently unless the first FileType element reads "Manual Measurements". Each Feature
    ''' node holds the type code in child 0, the data in child 1, sub-feature settings in child 2
    ''' and an optional name in child 3.
    ''' </summary>
    Friend Sub ImportMeas(ByVal xmlDoc As XmlDocument, ByVal bResetData As Boolean)
        On Error GoTo ErrHandler
        Dim xXmlDoc As XmlDocument
        Dim xElement As XmlElement
        Dim xNodes As XmlNodeList
        Dim xNode As XmlNode
        Dim iName As Integer
        Dim xSf As XmlNode
        Dim xColl As Collection

        Dim Points() As Single
        Dim xChild As XmlNode, xSubF As XmlNode
        Dim oMFeat As McMMFeature
        Dim v1 As Object
        Dim j As Integer
        Dim oClass As MMClasses
        Dim oSF As McMMSubFeature

        Dim xSFC As XmlNode
        Dim nOffs As Integer

        Dim nClass As Long
        Dim bError As Boolean
        Dim sDumm As String
        Dim oDist As IncrementalDistanceOptions

        xXmlDoc = xmlDoc
        xElement = xXmlDoc.DocumentElement
        xNodes = xElement.GetElementsByTagName("FileType")
        bError = False
        If xNodes.Count = 0 Then
            bError = True
        ElseIf xNodes(CInt(0)).InnerText <> "Manual Measurements" Then
            bError = True
        End If
        If bError Then Exit Sub

        xNodes = xElement.GetElementsByTagName("Feature")
        oMFeat = Nothing
        m_IgnoreDataTableUpdate = True
        If bResetData Then _
        Reset()
        ' Recording is paused during the import and resumed only if it ended up paused.
        If MyRecorder.Recording Then MyRecorder.Pause()

        m_Busy = True

        Dim arPoints As Object
        arPoints = Nothing
        oClass = m_Options.Classes
        Dim collDist As List(Of McMMFeature)
        Dim lPointSfIndex As Integer
        Dim buff() As Byte
        Dim fl As McFeaturesList
        Dim oData As McMMData
        Dim oFeatures As McFeatures
        Dim i As Integer
        For Each xNode In xNodes 'add features
            ' From here on, Resume Next replaces the error handler, so a malformed node skips its
            ' failing statements and the loop continues; ErrHandler only covers errors raised
            ' before the first node.
            On Error Resume Next
            oMFeat = Nothing
            xSf = xNode.ChildNodes(CInt(1))
            lPointSfIndex = -1
            ' "Points" holds a semicolon-separated list; each item is parsed with McFromText and
            ' its first value kept as a Single coordinate.
            If xSf.Name = "Points" Then
                xColl = New Collection
                SplitName(xSf.InnerText, xColl, ";", False)
                ReDim Points(0 To xColl.Count - 1)
                For i = 1 To xColl.Count
                    OMGlobal.McFromText(Trim(xColl.Item(i)), arPoints)
                    Points(i - 1) = arPoints(0)
                Next i
                v1 = Points.Clone
                iName = CShort(xNode.ChildNodes(0).InnerText())
                oMFeat = AddFeatureFromPoints(iName, Points, lPointSfIndex)

                If xNode.ChildNodes.Count > 3 Then
                    ' The optional name is applied only when AddFeatureFromPoints left
                    ' lPointSfIndex at 0 or below.
                    If lPointSfIndex <= 0 Then oMFeat.Name = xNode.ChildNodes(3).InnerText
                End If
            ElseIf xSf.Name = "BlobPoints" Then
                ' "BlobPoints" carries a Base64 feature list; codes 12, 2 and 6 select points,
                ' lines or regions, and any other code aborts the whole import after restoring the
                ' recorder and flags.
                buff = System.Convert.FromBase64String(xSf.ChildNodes(0).InnerText)
                fl = New McFeaturesList
                fl.LoadList(buff)
                iName = CShort(xNode.ChildNodes(0).InnerText)
                oFeatures = Nothing
                Select Case iName
                    Case 12
                        oFeatures = g_pApp.CreateOperator("McPoints", GetParent())
                    Case 2
                        oFeatures = g_pApp.CreateOperator("McLines", GetParent())
                    Case 6
                        oFeatures = g_pApp.CreateOperator("McRegions", GetParent())
                End Select
                If oFeatures Is Nothing Then
                    QuavoFen.IQL.Application.Globals.MsgBox("Error reading BlobPoints node")
                    If MyRecorder.Paused Then MyRecorder.Resume()
                    m_Busy = False
                    m_IgnoreDataTableUpdate = False
                    Exit Sub
                End If
                oFeatures.CopyFrom(fl(0))
                Me.AddFeaturesAsManualMeasurements(oFeatures, False)
                oData = Me
                If oData IsNot Nothing Then
                    ' The imported feature is taken as the last item in the collection after the
                    ' add.
                    If oData.Count > 0 Then
                        oMFeat = oData.Item(oData.Count - 1)
                    End If
                End If
            Else
                ' Other nodes are derived measurements: child 0 of the data node lists parent
                ' names, and incremental distance reads Base64 options from child 1 if present.
                iName = CShort(xNode.ChildNodes(0).InnerText())
                sDumm = xSf.ChildNodes(0).InnerText
                oDist = Nothing
                If iName = enumMMDTypes.mmtdIncrementalDistance Then
                    Dim element As XmlElement = xSf.ChildNodes(1)
                    If element IsNot Nothing Then
                        Dim bytes As Byte() = Convert.FromBase64String(element.InnerText)
                        oDist = New IncrementalDistanceOptions(bytes)
                    End If
                End If
                collDist = AddDerivedMeasurement(CType(iName, enumMMDTypes), sDumm, oDist)
                If collDist.Count > 0 Then
                    oMFeat = collDist(0)
                Else
                    oMFeat = Nothing
                End If
            End If
            ' Sub-feature settings are applied from index 0 upward, or only to the single
            ' sub-feature at lPointSfIndex when that is 0 or more.
            xSFC = xNode.ChildNodes(CInt(2))
            nOffs = 0
            If lPointSfIndex >= 0 Then nOffs = lPointSfIndex
            If oMFeat IsNot Nothing Then
                For Each xSubF In xSFC.ChildNodes
                    xChild = xSubF.ChildNodes(0)
                    oSF = oMFeat.SubFeature(nOffs)
                    oSF.Name = xChild.InnerText
                    For j = 1 To xSubF.ChildNodes.Count - 1
                        xChild = xSubF.ChildNodes(j)
                        Select Case xChild.Name
                            Case "SnapFeatureOptions"
                                oSF.SetSnapFlags(True, xChild.InnerText)
                            Case "SfClass"
                                nClass = xChild.InnerText
                                oSF.SfClassInt = nClass
                                ' Unknown class numbers are added to the class list so the
                                ' imported class ids resolve.
                                If Not oClass.Items.ContainsKey(nClass) Then
                                    oClass.Add(New MMClassDescr(oClass, nClass), False)
                                End If
                        End Select
                    Next j
                    nOffs += 1
                    If lPointSfIndex >= 0 Then
                        Exit For
                    End If
                Next xSubF
            End If
            ' Marks selection and object lists dirty for each node; the display refresh and table
            ' update happen once after the loop.
            SetDirtySf(CType(enumSFDirtyFlags.sfdfFeaturesSelect + enumSFDirtyFlags.sfdfObjectsList Or enumSFDirtyFlags.sfdfObjectsSelect, enumSFDirtyFlags))
        Next xNode
        If MyRecorder.Paused Then MyRecorder.Resume()
        m_Busy = False
        m_IgnoreDataTableUpdate = False
        Refresh()
        UpdateDataTable()
        On Error GoTo 0

Cleanup:
        Exit Sub
ErrHandler:
        g_pApp.ShowError("Error in procedure ImportMeas of Class Module McMeasurements", Err)
        GoTo Cleanup
    End Sub

    ''' <summary>
    ''' Returns the features created, empty when none were. Named parents (comma-separated) produce
    ''' one feature from all resolved sub-features and are the only path that applies incrOptions.
    ''' Without names, the selection is used; first/last/center point, and incremental distance on
    ''' one sub-feature, make one feature per selected sub-feature, while other types pair the most
    ''' recently selected sub-feature with each other one.
    ''' </summary>
    Public Function AddDerivedMeasurement(ByVal MeasType As enumMMDTypes,
        Optional ByVal sParents As String = "", Optional ByVal incrOptions As IncrementalDistanceOptions = Nothing) As List(Of McMMFeature)
        Dim bResults As Boolean
        Dim i As Integer
        Dim sFeatName As String
        Dim oNewMFeat As McMMFeature
        Dim oSFc As CollectionSf
        Dim oSF As McMMSubFeature
        Dim xColl As Collection
        Dim bUseting As Boolean
        Dim oSFLast As McMMSubFeature
        Dim oSFTest As McMMSubFeature
        Dim oSFCTest As CollectionSf

        AddDerivedMeasurement = New List(Of McMMFeature)
        oSFc = New CollectionSf()
        xColl = New Collection
        bUseting = False

        ' Names that don't resolve are dropped; if none resolve, the empty list is returned.
        If Len(sParents) Then
            SplitName(sParents, xColl, ",", False)
            For i = 1 To xColl.Count
                oSF = SubFeature(xColl.Item(i))
                If oSF IsNot Nothing Then _
                oSFc.Add(oSF)
            Next i
            If oSFc.Count = 0 Then Exit Function
        Else
            bUseting = True
            If Not IsToolEnabled(CType(MeasType, enumMMTypesButtons), oSFc, False) Then
                QuavoFen.IQL.Application.Globals.MsgBox(LocalString(My.Resources.NoObjectsAreSelectedPleaseSelect2OrMoreObj), MsgBoxStyle.Exclamation, LocalString(My.Resources.DerivedMeasurements))
                Exit Function
            End If
        End If
        oNewMFeat = Nothing

        Dim bUseAll As Boolean
        bUseAll = MeasType = enumMMDTypes.mmtdFirstPt OrElse
            MeasType = enumMMDTypes.mmtdLastPt OrElse
            MeasType = enumMMDTypes.mmtdCenterPt
        If MeasType = enumMMDTypes.mmtdIncrementalDistance AndAlso
             oSFc.Count = 1 Then
            bUseAll = True
        End If
        sFeatName = ""
        bResults = False
        ' Starts from the last sub-feature; with a selection, a strictly later SelectionTime
        ' replaces it, so ties keep the last. Example: A at t1, B at t3, C at t2 gives B, then
        ' features (B, A) and (B, C).
        oSFLast = oSFc.Item(oSFc.Count - 1)
        If bUseAll = False Then
            If bUseting Then
                For i = 0 To oSFc.Count - 1
                    oSFTest = oSFc.Item(i)
                    If oSFTest.SelectionTime > oSFLast.SelectionTime Then
                        oSFLast = oSFTest
                    End If
                Next i
            End If
        End If
        If bUseting Then
            For i = 0 To oSFc.Count - 1
                oSFCTest = New CollectionSf()
                oSFTest = oSFc.Item(i)
                If (bUseAll = False) Then
                    If oSFLast Is oSFTest Then Continue For
                    oSFCTest.Add(oSFLast)
                End If
                oSFCTest.Add(oSFTest)
                oNewMFeat = New McMMFeature(Me)
                sFeatName = oNewMFeat.CreateDerived(CType(MeasType, enumMMTypes), oSFCTest)
                ' CreateDerived returns a non-empty name on success; only such features are added,
                ' and the table is updated once if any were.
                If Len(sFeatName) > 0 Then
                    bResults = True
                    Add(oNewMFeat)
                    AddDerivedMeasurement.Add(oNewMFeat)
                End If
            Next i
        Else
            oNewMFeat = New McMMFeature(Me)
            oNewMFeat.IncrementalDistance = incrOptions
            sFeatName = oNewMFeat.CreateDerived(CType(MeasType, enumMMTypes), oSFc)
            If Len(sFeatName) > 0 Then
                bResults = True
                Add(oNewMFeat)
                AddDerivedMeasurement.Add(oNewMFeat)
            End If
        End If
        If bResults Then
            UpdateDataTable()
        End If
    End Function

    ''' <summary>
    ''' Returns 0 unless exactly two points are given; (0,0) and (3,4) give 5.
    ''' </summary>
    Private Function LineLength(ByVal pts() As SINGLEPOINT) As Double
        If pts Is Nothing Then Return 0
        If pts.GetUpperBound(0) <> 1 Then Return 0
        Dim dx As Double
        Dim dy As Double
        dx = pts(0).x - pts(1).x
        dy = pts(0).y - pts(1).y
        Return Math.Sqrt(dx * dx + dy * dy)
    End Function
    ''' <summary>
    ''' Builds the minimum-distance line between two sub-features and returns its two end points, or
    ''' Nothing when no line results, it has fewer than two points, or its length is at most 0.0001,
    ''' so touching shapes give Nothing.
    ''' </summary>
    Private Function GetShortestLine(ByVal sf1 As McMMSubFeature, ByVal sf2 As McMMSubFeature) As Object
        Dim ln As McLines
        ln = Nothing
        CreateDistMeasurement(enumMMTools.mmtMinDist, sf1, sf2, ln)
        Dim pts() As SINGLEPOINT
        pts = Nothing
        If ln IsNot Nothing AndAlso ln.Count > 0 Then
            If ln.GetFeaturePoints(0, pts) < 2 Then
                pts = Nothing
            ElseIf LineLength(pts) <= 0.0001 Then
                pts = Nothing
            End If
        End If
        Return pts
    End Function

End Class
