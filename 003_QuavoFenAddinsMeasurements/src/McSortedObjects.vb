' Builds a new image that holds a copy of each shown region sub-feature of a measurement data set,
' ordered by one measurement and packed into rows, and lets the user then drag and reorient those
' copies on it. CreateSortedImage collects, sorts and lays out the objects, blends each one into
' the new image and adds an overlay of labels. The placed objects stay in m_ObjectsColl, which the
' mouse handlers, MoveObject, OrientObject and CanDropToPoint all read. Regions of the parent,
' source and result images are duplicated before they are reset and are restored afterwards.
' Closing the result image removes this instance from the data set and disposes it, and data
' refresh events update the labels.
Imports System.Drawing
Imports System.Windows.Forms
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Viewer
Imports System.Drawing.Drawing2D
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.Commands.Image

''' <summary>
''' The layout and overlay work on the single image stored in _image; the disposedValue flag makes
''' sure the cleanup in Dispose runs only once.
''' </summary>
Public Class McSortedObjects
    Implements IDisposable

    ''' <summary>
    ''' Set to Nothing by OnDisconnect and by Dispose; CreateSortedImage returns Nothing in that
    ''' state, and the event handlers check for it before use.
    ''' </summary>
    Private WithEvents m_MMData As McMMData
    Private WithEvents _image As McImage
    ''' <summary>
    ''' Read only while the image is built: orientation, background, gaps, image size and cell size.
    ''' </summary>
    Private m_Options As SortedObjectImageOptions
    ''' <summary>
    ''' Holds only the objects that fit in the layout; objects that were collected but not placed
    ''' are cleaned up in CreateSortedImage.
    ''' </summary>
    Private m_ObjectsColl As CollectionSortedSf
    ''' <summary>
    ''' Kept so that MoveObject and OrientObject repaint a vacated area with the same background the
    ''' image was created with.
    ''' </summary>
    Private m_backCol As Color
    Private WithEvents _view As McView
    ''' <summary>
    ''' Taken from the global gLocalEvents so that its UpdateData event reaches this instance.
    ''' </summary>
    Private WithEvents mLocalEvents As LocalEvents
    ''' <summary>
    ''' Created once, on the first call to UpdateLabels; later data refreshes only update its
    ''' labels.
    ''' </summary>
    Private _ovl As McGraphOverlay
    Private disposedValue As Boolean = False        ' To detect redundant calls

    Public Sub New(ByVal mmData As McMMData, ByVal opt As SortedObjectImageOptions)
        m_MMData = mmData
        m_Options = opt
        m_ObjectsColl = New CollectionSortedSf
        mLocalEvents = gLocalEvents
    End Sub

    Public Sub OnDisconnect()
        m_MMData = Nothing
    End Sub

    Public Declare Function SetCapture Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
    Public Declare Function ReleaseCapture Lib "user32" Alias "ReleaseCapture" () As IntPtr

    ''' <summary>
    ''' Runs in two progress phases: the first collects and measures the objects, the second blends
    ''' them into the new image. Returns Nothing when there is no data, when the first phase is
    ''' canceled, or when the computed size is zero. Of Flags, only mcImageCreate_DisplayNone is
    ''' tested.
    ''' </summary>
    Public Function CreateSortedImage(ByVal meas As MeasEntry, Optional ByVal Flags As mcImageCreateFlags = mcImageCreateFlags.mcImageCreateNone) As McImage
        Dim colSortedObjs As CollectionSortedSf
        Dim iImageWidth As Integer
        Dim iImageHeight As Integer
        Dim geom As McGeometry
        Dim mcshims As McOperations
        Dim col As Boolean
        Dim rgn As McRegions
        Dim bLimitedHeight As Boolean
        Dim sortImage As McImage
        Dim strSoterdName As String
        Dim bCancel As Boolean

        Dim ssf As SortedSf
        Dim val As Object

        Dim sizeMax As New Size(0, 0)
        Dim mmfeature As McMMFeature
        Dim geomFlags As mcBlendControlFlags

        If m_MMData Is Nothing Then Return Nothing

        ' The direction value of each sub-feature is read through this entry to compute its
        ' rotation angle.
        Dim entryDirection As New MeasEntry("mRgnDirection")

        Dim parentImage = m_MMData.GetParent(Of McImage)()
        strSoterdName = Common.GenerateDerivedImageName(parentImage.DisplayName, My.Resources.Sorted)
        sortImage = Nothing

        colSortedObjs = New CollectionSortedSf

        rgn = parentImage.Aoi
        ' The parent AOI is saved and then cleared so that the feature image below covers the
        ' whole parent image. Every return after this point restores the saved AOI.
        Dim rgnCopy As McRegions = rgn.Duplicate
        rgn.Reset()

        Dim busyState As IMcBusyState = g_pApp.SetBusyState(mcApplicationCursor.mcAppcursorHourGlass, False)
        busyState.SetProgressInfo(My.Resources.CreatingSortedObjectsImage, mcProgressAllowCancel.mcProgressAllowCancelYes, 0, 100, 2)
        busyState.ShowProgressMeter = True

        Dim iCount As Integer = 0
        col = True
        ' A shallow copy with constant alpha serves as the source image of every object; its AOI
        ' is set once per object in the second phase.
        Dim imgFeatures As McImage = parentImage.CreateRegionAccess().CreateImage(mcImageCreateFlags.mcImageCreate_ImageHasConstantAlpha + mcImageCreateFlags.mcImageCreate_ShallowImageCopy)
        Dim aoi As McRegions = imgFeatures.Aoi
        busyState.BeginPhase()
        For Each mmfeature In m_MMData.Features
            Dim parentFeatures As McRegions = mmfeature.GetFeatures(McMMFeature.mcmmfTypes.mcmmfRegion)
            If parentFeatures IsNot Nothing Then
                For Each mmfsubfeature As McMMSubFeature In mmfeature.ListOfSubFeatures
                    If mmfsubfeature.Show AndAlso (mmfsubfeature.FeatureType And McMMSubFeature.mcmmsfTypes.mcmmsfRegion) <> 0 Then
                        ' The percentage is taken against all sub-features, while only the shown
                        ' region sub-features are counted. For example, the 25th object out of 200
                        ' sub-features reports 12.
                        bCancel = busyState.SetProgress(CInt(iCount * 100 / m_MMData.SubFeatures.Count))
                        iCount += 1
                        If bCancel Then
                            QuavoFen.IQL.Application.Globals.MsgBox(LocalString("The process is canceled by user"))
                            Exit For
                        End If
                        ' Example: a direction of 30 gives an angle of 0 for AsIs, 90 - 30 = 60
                        ' for the other non-horizontal choices, and 60 - 90 = -30 for Horizontal.
                        Dim angle As Double = 0
                        If m_Options.ObjectOrientation <> SortedObjectImageOptions.eObjectOrientation.AsIs Then
                            angle = 90 - mmfsubfeature.Value(entryDirection)
                            If m_Options.ObjectOrientation = SortedObjectImageOptions.eObjectOrientation.Horizontal Then
                                angle = angle - 90
                            End If
                        End If
                        ssf = New SortedSf(mmfsubfeature, angle, imgFeatures)
                        val = mmfsubfeature.Value(meas)
                        ' A value that is not numeric is stored as 0 and clears col, so sorting is
                        ' skipped and the objects keep the order in which they were collected.
                        If IsNumeric(val) Then
                            ssf.Value = val
                        Else
                            ssf.Value = 0
                            col = False
                        End If
                        colSortedObjs.Add(ssf)
                        ' sizeMax tracks the largest width and height seen; with fixed cells that
                        ' are sized automatically, these become the cell size.
                        If sizeMax.Width < ssf.Width Then sizeMax.Width = ssf.Width
                        If sizeMax.Height < ssf.Height Then sizeMax.Height = ssf.Height
                    End If
                Next
            End If
            If (bCancel) Then Exit For
        Next

        busyState.EndPhase()

        ' A cancel in the first phase cleans up every collected object and creates no image.
        If bCancel Then
            colSortedObjs.Cleanup()
            rgn.CopyFrom(rgnCopy)
            busyState.ShowProgressMeter = False
            busyState = Nothing
            Return Nothing
        End If

        ' The sort order comes from CollectionSortedSf.Sort and runs only when every value was
        ' numeric.
        If col Then colSortedObjs.Sort()

        m_backCol = m_Options.BackgColor
        ' The automatic background is computed from the histogram of the collected objects'
        ' pixels.
        If m_Options.BackgAuto Then
            m_backCol = CalcBackColor(imgFeatures, colSortedObjs)
        End If

        Dim iGapX = m_Options.GapSizeX
        Dim iGapY = m_Options.GapSizeY
        Dim locY As Integer = iGapY
        Dim locX As Integer = iGapX
        Dim rowHeight As Integer = 0
        Dim itemX As Integer
        Dim itemY As Integer

        iImageWidth = 0
        iImageHeight = 0


        If m_Options.ImageWidthAuto Then
            iImageWidth = parentImage.Width()
        Else
            iImageWidth = m_Options.ImageWidth
        End If

        ' Fixed cells with an explicit size override the measured maximum. Fixed cells with
        ' automatic size keep the size of the largest object.
        If m_Options.CellSizeFixed AndAlso Not m_Options.CellSizeAuto Then
            sizeMax.Width = m_Options.CellWidth
            sizeMax.Height = m_Options.CellHeight
        End If

        bLimitedHeight = Not m_Options.ImageHeightAuto
        ' Example with gaps of 10, a width of 100 and items 30 wide: the first item goes at x=10
        ' (10+30+10=50 fits), the second at x=50 (ends at 90). The third would need 90+30+10=130 >
        ' 100, so it wraps to x=10 at locY = 10 + rowHeight + 10.
        For Each ssf In colSortedObjs
            itemX = IIf(m_Options.CellSizeFixed, sizeMax.Width, ssf.Width)
            If (locX + itemX + iGapX > iImageWidth) Then
                ' An item too wide for an empty row ends the layout.
                If (locX = iGapX) Then Exit For
                locX = iGapX
                locY = locY + (rowHeight + iGapY)
                rowHeight = 0
            End If
            itemY = IIf(m_Options.CellSizeFixed, sizeMax.Height, ssf.Height)
            ' With a fixed height, the first item whose bottom passes ImageHeight stops the
            ' layout, and no later item is placed. No bottom gap is added in this check.
            If bLimitedHeight AndAlso (locY + itemY > m_Options.ImageHeight) Then
                Exit For
            End If
            ssf.Location = New Point(locX, locY)
            rowHeight = Math.Max(rowHeight, itemY)
            locX = locX + (itemX + iGapX)
            m_ObjectsColl.Add(ssf)
        Next
        ' Objects that were not placed are cleaned up here, while placed ones are now owned by
        ' m_ObjectsColl.
        If (m_ObjectsColl.Count < colSortedObjs.Count) Then
            For Each ssf In colSortedObjs
                If Not (m_ObjectsColl.Contains(ssf)) Then
                    ssf.Cleanup()
                End If
            Next
        End If

        ' Clear only empties the temporary collection; it does not call cleanup, because the
        ' placed objects are still in use.
        colSortedObjs.Clear()

        ' Automatic height is the last row's top plus its height plus one gap. Example: locY=50,
        ' rowHeight=30, gap=10 gives 90.
        iImageHeight = IIf(m_Options.ImageHeightAuto, locY + rowHeight + iGapY, m_Options.ImageHeight)
        ' A zero width or height produces no image. The parent AOI is restored and the progress
        ' meter is hidden before returning.
        If iImageWidth = 0 OrElse iImageHeight = 0 Then
            rgn.CopyFrom(rgnCopy)
            busyState.ShowProgressMeter = False
            busyState = Nothing
            Return Nothing
        End If
        sortImage = g_pApp.Images.Add(strSoterdName, iImageWidth, iImageHeight, 1, parentImage.Type, mcImageCreateFlags.mcImageCreate_ImageHasConstantAlpha + mcImageCreateFlags.mcImageCreate_ShallowImageCopy)

        SetBackground(sortImage, m_backCol)
        ' Each blend uses the source's alpha channel and AOI; SetSourceROI sets that AOI for each
        ' object just before its blend.
        geomFlags = mcBlendControlFlags.mcBlendControl_UseAlphaChannel + mcBlendControlFlags.mcBlendControl_Aoi

        ' The image list tells when _image closes.
        _image = sortImage
        ' Dispose removes this handler again.
        AddHandler g_pApp.Images.Close, AddressOf _image_Close
        mcshims = _image.Op
        geom = GetGeom(_image)

        busyState.BeginPhase()
        iCount = 0
        Try
            For Each ssf In m_ObjectsColl
                ' Progress in this phase runs from 100 toward 200, continuing on from the first
                ' phase.
                bCancel = busyState.SetProgress(CInt(100 + iCount * 100 / m_ObjectsColl.Count))
                iCount += 1
                If bCancel Then
                    QuavoFen.IQL.Application.Globals.MsgBox(LocalString("The process is canceled by user"))
                    Exit For
                End If
                ssf.SetSourceROI(aoi)
                geom.Blend(ssf.SourceImage, geomFlags, 100, ssf.DestRectLR)
            Next
        Catch ex As Exception
            QuavoFen.IQL.Application.Globals.MsgBox(LocalString("The process is canceled by user"))
        End Try

        busyState.EndPhase()

        ' Both the feature image AOI and the parent AOI are put back before the labels are added.
        aoi.Reset()
        rgn.CopyFrom(rgnCopy)

        UpdateLabels()
        sortImage.Name = strSoterdName
        ' The window is looked up by the image name so that its view events, and with them
        ' dragging, get hooked.
        If (Flags And mcImageCreateFlags.mcImageCreate_DisplayNone) <> mcImageCreateFlags.mcImageCreate_DisplayNone Then
            sortImage.Visible = True
            Dim winImage As McWindow = g_pApp.Windows(sortImage.Name)
            If (Not winImage Is Nothing) Then
                _view = winImage.ImageView
            End If
        End If
        busyState.ShowProgressMeter = False
        busyState = Nothing
        Return sortImage
    End Function

    ''' <summary>
    ''' Hooks the view of an existing window for the image, so that the mouse handlers also work for
    ''' an image that was not displayed at creation.
    ''' </summary>
    Friend Sub AttachEvents(ByVal image As McImage)
        Dim wind As McWindow = g_pApp.Windows(image)
        If (Not wind Is Nothing) Then
            _view = wind.ImageView
        End If
    End Sub

    ''' <summary>
    ''' Creates the overlay on _image, tracking both button and image viewers, and adds the graphics
    ''' of each placed object. Once the overlay exists, this does nothing.
    ''' </summary>
    Private Sub UpdateLabels()
        If (_ovl Is Nothing) Then
            _ovl = g_pApp.CreateOperator("McGraphOverlay", _image, "SortedObjectsOverlay")
            _ovl.Views.ViewerGroupsToTrack = mcViewerGroups.mcviewergroups_buttonview + mcViewerGroups.mcviewergroups_imageview
            _ovl.Visible = True
            CreateOverlayObjects()
        End If

    End Sub

    Private Sub CreateOverlayObjects()
        For Each ssf As SortedSf In m_ObjectsColl
            ssf.AddGraphicObjects(_ovl)
        Next
    End Sub

    ''' <summary>
    ''' Called after each data refresh. Asks every placed object to update its label; the combined
    ''' success flag is not returned.
    ''' </summary>
    Private Sub RefreshOverlayObjects()
        Dim bSuccess As Boolean = True
        For Each ssf As SortedSf In m_ObjectsColl
            bSuccess = bSuccess And ssf.UpdateLabel()
        Next
    End Sub

    ''' <summary>
    ''' Sets the AOI to the original outlines of all collected objects, one feature index each, then
    ''' takes the mean of a sampled histogram in high-quality mode. Three channel means give an RGB
    ''' color; any other count uses the first mean as grey. Both the option flags and the AOI are
    ''' restored.
    ''' </summary>
    Private Function CalcBackColor(ByVal im As McImage, ByVal sortedObjs As CollectionSortedSf) As Color
        Dim roi As McRegions = im.Aoi
        Dim roiCopy As McRegions = roi.Duplicate
        Dim index As Integer
        Dim colHisto As System.Drawing.Color
        Dim hist As McHistogram
        Dim sortObj As SortedSf
        roi.Reset()
        Dim oldFlags As mcOptionFlags = roi.OptionFlags()
        index = 0
        For Each sortObj In sortedObjs
            roi.SetFeaturePoints(index, sortObj.GetOriginalFeaturePoints)
            index = index + 1
        Next
        roi.OptionFlags(mcOptionFlags.mcOptionHighQuality) = mcOptionFlags.mcOptionHighQuality
        hist = im.HistogramSampled

        ' Mean is either an array with one value per channel or a single scalar.
        If IsArray(hist.Mean()) Then
            Dim ub As Integer = CType(hist.Mean(), Array).GetUpperBound(0)
            If (ub = 2) Then
                colHisto = Color.FromArgb(255, ValToCol(hist.Mean(0), im), ValToCol(hist.Mean(1), im), ValToCol(hist.Mean(2), im))
            Else
                colHisto = Color.FromArgb(255, ValToCol(hist.Mean(0), im), ValToCol(hist.Mean(0), im), ValToCol(hist.Mean(0), im))
            End If
        Else
            colHisto = Color.FromArgb(255, ValToCol(hist.Mean, im), ValToCol(hist.Mean, im), ValToCol(hist.Mean, im))
        End If

        roi.OptionFlags() = oldFlags
        roi.CopyFrom(roiCopy)
        Return colHisto
    End Function

    ''' <summary>
    ''' Fills the image with the color scaled to the image's range. Three-channel images get R, G
    ''' and B; any other channel count gets brightness*255. MoveObject and OrientObject set the AOI
    ''' to an object outline first, so only that area is repainted.
    ''' </summary>
    Private Sub SetBackground(ByVal im As McImage, ByVal col As Color)
        Dim shims As McOperations = im.Op
        Dim val() As Double
        If (im.NumberOfChannels = 3) Then
            ReDim val(im.NumberOfChannels - 1)
            val(0) = ColValToVal(col.R, im)
            val(1) = ColValToVal(col.G, im)
            val(2) = ColValToVal(col.B, im)
        Else
            ReDim val(0)
            val(0) = ColValToVal(col.GetBrightness * 255, im)
        End If
        shims.Copy(val)
    End Sub

    ''' <summary>
    ''' Maps a channel value to 0..255. Example: with RangeMax 4095 the coefficient is about 16.06,
    ''' and 2048 maps to 127.5, which CInt rounds to 128. Negative values clamp to 0, and values
    ''' above the range clamp to 255.
    ''' </summary>
    Private Function ValToCol(ByVal val As Double, ByVal im As McImage) As Integer
        Dim coeff As Double = im.RangeMax / 255
        If (val < 0) Then val = 0
        Return Math.Min(255, CInt(val / coeff))
    End Function

    ''' <summary>
    ''' The inverse of ValToCol: with RangeMax 4095, 128 maps back to about 2055.5.
    ''' </summary>
    Private Function ColValToVal(ByVal v As Integer, ByVal im As McImage) As Double
        Dim coeff As Double = im.RangeMax / 255
        Return v * coeff
    End Function

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Cleans up the placed objects and unhooks the image-close handler; the disposing argument
        ' is not used.
        If Not Me.disposedValue Then
            m_ObjectsColl.Cleanup()
            m_MMData = Nothing
            RemoveHandler g_pApp.Images.Close, AddressOf _image_Close
            _image = Nothing
            _view = Nothing
            mLocalEvents = Nothing
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Private Sub _image_Close(ByVal Image As McImage)
        ' The handler is attached to the whole image list, so the close events of other images are
        ' ignored here.
        If Image IsNot _image Then Exit Sub
        If (Not m_MMData Is Nothing) Then
            m_MMData.RemoveSortedObjects(Me)
        End If
        Dispose()
    End Sub

    ''' <summary>
    ''' Keeps the overlay labels in step with refreshed measurement data.
    ''' </summary>
    Private Sub m_MMData_AfterRefresh() Handles m_MMData.AfterRefresh
        Me.RefreshOverlayObjects()
    End Sub

    ''' <summary>
    ''' Acts only when the sorted image is the active one and the flags report a feature refresh or
    ''' a property change. A display dirty flag reapplies the overlay style before the refresh.
    ''' </summary>
    Private Sub mLocalEvents_UpdateData(ByVal Flag As Globals.eChangeFlags, ByVal DataFrom As Globals.eSource, ByVal DirtyFlags As McMMData.enumSFDirtyFlags) Handles mLocalEvents.UpdateData
        If Not (_image Is g_pApp.ActiveImage) Then Exit Sub
        If ((Flag And (Globals.eChangeFlags.ecfMeasFeatureRefresh Or Globals.eChangeFlags.ecfIQRPropsChanged)) = 0) Then Exit Sub
        If Not Me.m_MMData Is Nothing Then
            If ((DirtyFlags And McMMData.enumSFDirtyFlags.sfdfFeaturesDisplay) <> 0) Then
                m_MMData.SetOverlayStyle()
            End If
            m_MMData.RefreshIfDirty()
        End If
    End Sub

    ''' <summary>
    ''' Converts view (zoomed) mouse coordinates into image coordinates through one-element arrays.
    ''' </summary>
    Private Function MouseToImage(ByVal lMouseX As Integer, ByVal lMouseY As Integer) As SINGLEPOINT

        Dim imagePT(0) As LONGPOINT
        Dim imageSink(0) As SINGLEPOINT

        imagePT(0).x = lMouseX
        imagePT(0).y = lMouseY

        _view.MapZoomedToImage(imagePT, imageSink)

        Return imageSink(0)

    End Function

    ''' <summary>
    ''' Picks the object under the point recorded at the preceding MouseDown. The default is a
    ''' 180-degree rotation, Shift flips in X, and Ctrl transposes; Ctrl is checked last, so it wins
    ''' when both keys are held.
    ''' </summary>
    Private Sub _view_DblClick(ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean) Handles _view.DblClick
        Dim ssf As SortedSf = GetObjectFromPoint(m_DraggingPt)
        If (ssf Is Nothing) Then Exit Sub

        Dim orientOp As mcOrientType = mcOrientType.mcOrientRot180

        If (My.Computer.Keyboard.ShiftKeyDown) Then orientOp = mcOrientType.mcOrientXFlip
        If (My.Computer.Keyboard.CtrlKeyDown) Then orientOp = mcOrientType.mcOrientTranspose

        OrientObject(ssf, orientOp)
    End Sub

    Private Sub _view_MouseDown(ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean) Handles _view.MouseDown
        ' Only the left button starts a drag, and the start point is kept for the move offset.
        If (lMouseButton <> mcVtMouseButtons.mcVtLeftButton) Then Exit Sub

        m_DraggingPt = MouseToImage(lMouseX, lMouseY)
        Dim ssf As SortedSf = GetObjectFromPoint(m_DraggingPt)

        If Not (ssf Is Nothing) Then
            m_DraggingSsf = ssf
            m_bDragging = True
            ' Capture keeps mouse events coming to the view so MouseUp arrives even when the
            ' button is released outside it. MouseUp releases it (the view's own capture: user32 is not at hand).
            _view.Capture = True
            Cursor.Current = Cursors.Hand
        End If
    End Sub

    Private Sub _view_MouseMove(ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean) Handles _view.MouseMove
        ' With no drag in progress, the cursor only shows whether an object is under the mouse.
        If (Not m_bDragging) Then

            Dim ssf As SortedSf = GetObjectFromPoint(MouseToImage(lMouseX, lMouseY))

            If (Not ssf Is Nothing) Then
                Cursor.Current = Cursors.SizeAll
            Else
                Cursor.Current = Cursors.Arrow
            End If

            Exit Sub
        End If

        ' During a drag, the cursor shows whether the object could be dropped at the current
        ' point.
        Dim pt As SINGLEPOINT = MouseToImage(lMouseX, lMouseY)

        If (CanDropToPoint(pt)) Then
            Cursor.Current = Cursors.Hand
        Else
            Cursor.Current = Cursors.No
        End If

    End Sub

    Private Sub _view_MouseUp(ByVal lMouseButton As Integer, ByVal lShift As Integer, ByVal lMouseX As Integer, ByVal lMouseY As Integer, ByRef bHandled As Boolean) Handles _view.MouseUp
        If (lMouseButton <> mcVtMouseButtons.mcVtLeftButton) Then Exit Sub
        ' A drop that is invalid or leaves the point unchanged keeps the object where it was.
        If (Not m_bDragging) Then Exit Sub

        m_bDragging = False

        _view.Capture = False

        Dim pt As SINGLEPOINT = MouseToImage(lMouseX, lMouseY)

        If (CanDropToPoint(pt)) Then
            If pt.x <> m_DraggingPt.x OrElse pt.y <> m_DraggingPt.y Then
                MoveObject(m_DraggingSsf, m_DraggingPt, pt)
            End If
        End If

        Cursor.Current = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' The order matters: the background is painted into the outline AOI while the outline still
    ''' marks the old place, then the location shifts, the source AOI is set to the object's feature
    ''' points, and the object is blended at its new rectangle. Both AOIs are restored at the end.
    ''' </summary>
    Private Sub MoveObject(ByVal ssf As SortedSf, ByVal fromPt As SINGLEPOINT, ByVal toPt As SINGLEPOINT)
        Dim roi As McRegions = _image.Aoi
        Dim saveRoi As McRegions = roi.Duplicate

        Dim sourceRgn As McRegions = ssf.SourceImage.Aoi
        Dim sourceSaveRoi As McRegions = sourceRgn.Duplicate

        sourceRgn.Reset()
        roi.Reset()

        roi.SetFeaturePoints(0, ssf.GetOutlinePoints())

        SetBackground(_image, m_backCol)

        ' Example: a drag from (40,50) to (55,45) shifts the location by (15,-5).
        ssf.Location += New Point(toPt.x - fromPt.x, toPt.y - fromPt.y)

        sourceRgn.SetFeaturePoints(0, ssf.GetFeaturePoints())

        Dim geom As McGeometry = GetGeom(_image)
        geom.Blend(ssf.SourceImage, mcBlendControlFlags.mcBlendControl_UseAlphaChannel + mcBlendControlFlags.mcBlendControl_Aoi, 100, ssf.DestRectLR)

        ssf.UpdateOutline()

        sourceRgn.CopyFrom(sourceSaveRoi)
        roi.CopyFrom(saveRoi)

    End Sub

    ''' <summary>
    ''' Uses the same erase-and-redraw steps as MoveObject, but changes the object's orientation
    ''' instead of its location.
    ''' </summary>
    Private Sub OrientObject(ByVal ssf As SortedSf, ByVal orientOp As mcOrientType)
        Dim roi As McRegions = _image.Aoi
        Dim saveRoi As McRegions = roi.Duplicate

        Dim sourceRgn As McRegions = ssf.SourceImage.Aoi
        Dim sourceSaveRoi As McRegions = sourceRgn.Duplicate

        sourceRgn.Reset()
        roi.Reset()

        roi.SetFeaturePoints(0, ssf.GetOutlinePoints())

        SetBackground(_image, m_backCol)

        ssf.OrientObject(orientOp)

        sourceRgn.SetFeaturePoints(0, ssf.GetFeaturePoints())

        Dim geom As McGeometry = GetGeom(_image)
        geom.Blend(ssf.SourceImage, mcBlendControlFlags.mcBlendControl_UseAlphaChannel + mcBlendControlFlags.mcBlendControl_Aoi, 100, ssf.DestRectLR)

        ssf.UpdateOutline()

        sourceRgn.CopyFrom(sourceSaveRoi)
        roi.CopyFrom(saveRoi)
    End Sub

    ''' <summary>
    ''' Creates a new geometry operator on the image on every call.
    ''' </summary>
    Public Shared Function GetGeom(ByVal im As McImage) As McGeometry
        Return g_pApp.CreateOperator("McGeometry", im, "")
    End Function

    ''' <summary>
    ''' Offsets the dragged rectangle by the drag distance. It must stay inside the image, with
    ''' right and bottom strictly below width and height, and must not touch any other placed
    ''' object. Example: for width 200, a right edge at 199.5 passes and one at 200 fails.
    ''' </summary>
    Private Function CanDropToPoint(ByVal p As SINGLEPOINT) As Boolean
        Dim rect As RectangleF = m_DraggingSsf.DestRect
        rect.Offset(p.x - m_DraggingPt.x, p.y - m_DraggingPt.y)

        If (rect.Left < 0) Then Return False
        If (rect.Top < 0) Then Return False
        If (rect.Right >= _image.Width) Then Return False
        If (rect.Bottom >= _image.Height) Then Return False

        For Each ssf As SortedSf In m_ObjectsColl
            If ssf Is m_DraggingSsf Then Continue For
            If (rect.IntersectsWith(ssf.DestRect)) Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Returns the first placed object, in collection order, whose rectangle contains the point, or
    ''' Nothing.
    ''' </summary>
    Public Function GetObjectFromPoint(ByVal p As SINGLEPOINT) As SortedSf
        For Each ssf As SortedSf In m_ObjectsColl
            If ssf.DestRect.Contains(p.x, p.y) Then Return ssf
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Drag state is set by MouseDown and cleared by MouseUp; DblClick reuses m_DraggingPt.
    ''' </summary>
    Private m_bDragging As Boolean
    Private m_DraggingSsf As SortedSf
    Private m_DraggingPt As SINGLEPOINT
End Class
