' Persists the tiling, stitching and display options to the module's "Global" application
' settings, and manages which image frames are placed as tiles. Each tile is a rectangle graphic
' object on the overlay, and its UserData holds an McUserData with the source image, the frame
' index and an increasing ID. GetFrames reads these back so that CanAddFrames can skip frames that
' are already tiled. AddFrames adds each new frame without backup, schedules one SetBitmap job on
' the high thread, then optionally takes one backup and raises ImagesChanged once. ToRegion and
' ToSelection convert between per-dimension index arrays and image set regions or locations.
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports QuavoFen.Utilities.Interop
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Align
Imports QuavoFen.Ribbon.Adjust
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices.ComTypes
Imports QuavoFen.IQL.Display.Viewer


Partial Class McTilingDocument
    Implements System.ComponentModel.ISupportInitialize, IMcUndoable , IMcDocument

#Region "Settings"
    ''' <summary>
    ''' Each Get falls back to the field's current value, so fields must hold their defaults before
    ''' this runs. m_bAutoResize falls back to False instead. The pre-filter type is always set to
    ''' auto, and its stored key is not read.
    ''' </summary>
    Private Sub LoadSettings()
        Dim settings As McSettings
        settings = McApplication.ThisApplication.Settings(My.Resources._sModule, "Global")
        m_mcAlignMode = CType(settings.Get("m_mcAlignMode", m_mcAlignMode), McAlignMode)
        m_bFlipLR = CType(settings.Get("m_bFlipLR", m_bFlipLR), Boolean)
        m_bFlipTB = CType(settings.Get("m_bFlipTB", m_bFlipTB), Boolean)
        m_bZOrder = CType(settings.Get("m_bZOrder", m_bZOrder), Boolean)
        m_iColumns = CType(settings.Get("m_iColumns", m_iColumns), Integer)
        m_iRows = CType(settings.Get("m_iRows", m_iRows), Integer)
        m_iBorder = CType(settings.Get("m_iBorder", m_iBorder), Integer)
        m_iGapX = CType(settings.Get("m_iGapX", m_iGapX), Integer)
        m_iGapY = CType(settings.Get("m_iGapY", m_iGapY), Integer)
        m_mcStitchingMode = CType(settings.Get("m_mcStitchingMode", m_mcStitchingMode), McStitchingMode)

        m_bAutoResize = CType(settings.Get("m_bAutoResize", False), Boolean)
        m_mcCorrelationMethod = CType(settings.Get("m_mcCorrelationMethod", m_mcCorrelationMethod), mcCorrelationFFTMethod)
        m_iOverlapX = CType(settings.Get("m_iOverlapX", m_iOverlapX), Integer)
        m_iOverlapY = CType(settings.Get("m_iOverlapY", m_iOverlapY), Integer)
        m_mcPreFilterType = CType(mcTilingPreFilterType.tilePrefilterAuto, mcTilingPreFilterType)
        m_bUniformOverlaps = CType(settings.Get("m_bUniformOverlaps", m_bUniformOverlaps), Boolean)
        m_SearchRadiusPercent = CType(settings.Get("m_SearchRadiusPercent", m_SearchRadiusPercent), Double)
        m_MatchingThreshold = CType(settings.Get("m_MatchingThreshold", m_MatchingThreshold), Double)

        m_bStitchingOrder = CType(settings.Get("m_bStitchingOrder", m_bStitchingOrder), Boolean)
        m_TilingResultType = CType(settings.Get("m_TilingResultType", m_TilingResultType), eTilingResultType)
        m_mcBlendingMethod = CType(settings.Get("m_mcBlendingMethod", m_mcBlendingMethod), McTileStitchingMethod)

        m_bAllowResize = CType(settings.Get("m_bAllowResize", m_bAllowResize), Boolean)
        m_bAspectRatio = CType(settings.Get("m_bAspectRatio", m_bAspectRatio), Boolean)
        m_bTransparency = CType(settings.Get("m_bTransparency", m_bTransparency), Boolean)
        m_bShowInfo = CType(settings.Get("m_bShowInfo", m_bShowInfo), Boolean)
        m_bBoundaries = CType(settings.Get("m_bBoundaries", m_bBoundaries), Boolean)
        ' The background is stored as an index through ShFns.IndexFrom and turned back into a
        ' Color here, with black as the default when no value is stored.
        m_cBackground = ShFns.ColorFrom(settings.Get("m_cBackground", ShFns.IndexFrom(Color.Black)))
        m_Font = CType(settings.Get("m_Font", m_Font), Font)
        m_FontColor = CType(settings.Get("m_FontColor", m_FontColor), Color)
        m_FontShadow = CType(settings.Get("m_FontShadow", m_FontShadow), Boolean)
        ' SaveSettings stores the back image type as an Integer, so it is cast back to the enum,
        ' with the average type as the default.
        m_BackImageType = CType(settings.Get("m_BackImageType", eBackImageType.eBackImageAverage), eBackImageType)
        m_BackSmoothing = CType(settings.Get("m_BackSmoothing", 0), Integer)
        settings = Nothing
    End Sub

    ''' <summary>
    ''' Writes every key that LoadSettings reads, plus the pre-filter type. The key strings are the
    ''' only link between the two methods, so a renamed key in one must be renamed in the other.
    ''' </summary>
    Private Sub SaveSettings()
        Dim settings As McSettings
        settings = McApplication.ThisApplication.Settings(My.Resources._sModule, "Global")
        settings.Set("m_mcAlignMode", m_mcAlignMode)
        settings.Set("m_bFlipLR", m_bFlipLR)
        settings.Set("m_bFlipTB", m_bFlipTB)
        settings.Set("m_bZOrder", m_bZOrder)
        settings.Set("m_iColumns", m_iColumns)
        settings.Set("m_iRows", m_iRows)
        settings.Set("m_iBorder", m_iBorder)
        settings.Set("m_iGapX", m_iGapX)
        settings.Set("m_iGapY", m_iGapY)
        settings.Set("m_mcStitchingMode", m_mcStitchingMode)

        settings.Set("m_bAutoResize", m_bAutoResize)
        settings.Set("m_mcCorrelationMethod", m_mcCorrelationMethod)
        settings.Set("m_iOverlapX", m_iOverlapX)
        settings.Set("m_iOverlapY", m_iOverlapY)
        settings.Set("m_mcPreFilterType", m_mcPreFilterType)
        settings.Set("m_bUniformOverlaps", m_bUniformOverlaps)
        settings.Set("m_SearchRadiusPercent", m_SearchRadiusPercent)
        settings.Set("m_MatchingThreshold", m_MatchingThreshold)
        settings.Set("m_bStitchingOrder", m_bStitchingOrder)

        settings.Set("m_TilingResultType", m_TilingResultType)
        settings.Set("m_mcBlendingMethod", m_mcBlendingMethod)
        settings.Set("m_bAllowResize", m_bAllowResize)
        settings.Set("m_bAspectRatio", m_bAspectRatio)
        settings.Set("m_bTransparency", m_bTransparency)
        settings.Set("m_bShowInfo", m_bShowInfo)
        settings.Set("m_bBoundaries", m_bBoundaries)
        settings.Set("m_cBackground", ShFns.IndexFrom(m_cBackground))
        settings.Set("m_Font", m_Font)
        settings.Set("m_FontColor", m_FontColor)
        settings.Set("m_FontShadow", m_FontShadow)
        settings.Set("m_BackImageType", CInt(m_BackImageType))
        settings.Set("m_BackSmoothing", m_BackSmoothing)
        settings = Nothing
    End Sub
#End Region

#Region "Frames"

    ''' <summary>
    ''' Returns an empty list before the overlay exists. Otherwise it collects the frame of each
    ''' bitmap object, casting its UserData to McUserData, so every such object must carry one.
    ''' </summary>
    Private Function GetFrames() As List(Of McFrame)
        Dim frames As New List(Of McFrame)()
        If m_mcGraphOverlay IsNot Nothing Then
            For Each bitmap As McGraphObj In GetGraphObjBitmaps()
                frames.Add(CType(bitmap.UserData, McUserData).Frame)
            Next
        End If
        Return frames
    End Function

    ''' <summary>
    ''' True when at least one frame of the document, or of any open document when it is Nothing, is
    ''' not yet tiled.
    ''' </summary>
    Public Function CanAdd(document As IMcDocument, Optional selection As Integer() = Nothing) As Boolean
        Return CanAddFrames(document, selection).Count > 0
    End Function
    ''' <summary>
    ''' Handles three cases: Nothing recurses over all open documents, an image uses the selection's
    ''' first entry, and an image set turns the whole selection into a region. Any other document
    ''' type yields an empty list. Frames already present as tiles are filtered out in every case.
    ''' </summary>
    Public Function CanAddFrames(document As IMcDocument, Optional selection As Integer() = Nothing) As List(Of McFrame)
        Dim sFrames As New List(Of McFrame)()
        Dim image As McImage
        Dim imageSet As McImageSet
        If document Is Nothing Then
            ' Try all documents
            For Each doc As IMcDocument In McApplication.ThisApplication.Documents.Values
                sFrames.AddRange(CanAddFrames(doc, selection))
            Next

        ElseIf document.DataType = mcDocumentType.mcDocTypeImage Then
            image = TryCast(document.Data, McImage)
            If image IsNot Nothing Then
                Dim alreadyAddedFrames As List(Of McFrame) = GetFrames()
                ' A missing or empty selection, or -1 as the first entry, takes every frame. For a
                ' five-frame image, {2} yields frame 2 if it is not already tiled, and {7} yields
                ' nothing because of the range check.
                If selection Is Nothing OrElse selection.Length = 0 OrElse selection(0) = -1 Then
                    ' All frames
                    For Each frame As McFrame In image.Frames()
                        If Not alreadyAddedFrames.Contains(frame) Then
                            sFrames.Add(frame)
                        End If
                    Next
                Else
                    ' Specific frame: selection(0).
                    If 0 <= selection(0) AndAlso selection(0) < image.FrameCount Then
                        Dim frame As McFrame = image.Frame(selection(0))
                        If Not alreadyAddedFrames.Contains(frame) Then
                            sFrames.Add(frame)
                        End If
                    End If

                End If
            End If

        ElseIf document.DataType = mcDocumentType.mcDocTypeImageSet Then
            imageSet = TryCast(document.Data, McImageSet)
            If imageSet IsNot Nothing Then
                Dim alreadyAddedFrames As List(Of McFrame) = GetFrames()
                ' Get selected frames
                For Each imageSource As McImageSetSource In imageSet.GetSources(ToRegion(imageSet, selection), Nothing, mcImageSetLocationMatchTypes.mcImageSetLocationMatchTypeDefault)
                    Dim frame As McFrame = imageSource.Frame
                    If Not alreadyAddedFrames.Contains(frame) Then
                        sFrames.Add(frame)
                    End If
                Next
            End If

        End If
        Return sFrames
    End Function
    ''' <summary>
    ''' With bBackup False the rectangles and bitmap job are still created, but no backup is taken
    ''' and no ImagesChanged event is raised.
    ''' </summary>
    Public Sub AddFrames(document As IMcDocument, Optional selection As Integer() = Nothing, Optional bBackup As Boolean = True)
        ' document can be an image or an image set or nothing
        ' If nothing, the frames of all open documents are used
        ' selection is an array of integers determining the selection of frames
        Dim sFrames = CanAddFrames(document, selection)
        If sFrames.Count > 0 Then
            For Each frame As McFrame In sFrames
                ' Passing False suppresses the per-frame backup and event, so a batch of N frames
                ' produces one undo snapshot and one redraw instead of N.
                AddFrame(frame, False)
            Next
            ' Scheduled once, after all rectangles exist, so a single job covers the whole batch.
            Call Global.QuavoFen.Addins.TilingView.SetBitmap.CreateAndSchedule(Me, ThreadAffinity.mcHighThread)

            If bBackup Then
                Backup()
                RaiseEvent ImagesChanged(Me, True) ' Redraw is TRUE

            End If
        End If
    End Sub


    ' Initial settings based on the general tiling settings (all bitmaps have the same settings)
    Private Sub AddFrame(ByVal frame As McFrame, Optional bBackup As Boolean = True)
        ' Add rectangle
        Dim rect As McGraphObjRect = CType(m_mcGraphOverlay.Add("McGraphObjRect", 0, True), McGraphObjRect)
        Dim image As McImage = frame.ParentImage
        Dim frameIndex As Integer = frame.FrameIndex
        ' Add user data
        m_iID += 1
        ' m_iID only ever increases, so each rectangle gets an ID distinct from every earlier one
        ' in this document.
        rect.UserData = New McUserData(image, frameIndex, m_iID)

        ' The two handles place the tile at its native pixel size, offset by the border. For
        ' example, with a border of 10 and a 640x480 image, the corners land at (10,10) and
        ' (650,490).
        rect.SetHandle(1, m_iBorder, m_iBorder, False, False)
        rect.SetHandle(5, m_iBorder + image.Width, m_iBorder + image.Height, False, False)

        ' Add setup
        Call SetRect(rect)
        ' Signalled only after the label and styles are applied by SetRect.
        rect.NotifyCreationComplete()

        If bBackup Then
            Backup()
            RaiseEvent ImagesChanged(Me, True) ' Redraw is TRUE

        End If
    End Sub

    ''' <summary>
    ''' Builds a multi-line label from the image's display name, a frame number for multi-frame
    ''' images, the frame date, X/Y and Z when valid, and any offset text.
    ''' </summary>
    Private Sub UpdateRectText(ByVal rect As McGraphObjRect)
        Dim image As McImage = CType(rect.UserData, McUserData).Image
        Dim frame As Integer = CType(rect.UserData, McUserData).FrameIndex
        Dim sAnnotation As String = image.DisplayName
        If image.FrameCount > 1 Then
            ' The frame number is shown 1-based, so frame index 0 appears as 1.
            sAnnotation = String.Concat(sAnnotation, vbCrLf, String.Format(My.Resources.sFrameNumberFormat, frame + 1))
        End If
        Dim mcImageFrame As McFrame = image.Frame(frame)
        sAnnotation = String.Concat(sAnnotation, vbCrLf, String.Format(My.Resources.sDateFormat, mcImageFrame.Date.ToStringEx()))
        If mcImageFrame.IsXYPositionValid Then
            sAnnotation = String.Concat(sAnnotation, vbCrLf, String.Format(My.Resources.sXYFormat, mcImageFrame.XPosition.ToStringEx(), mcImageFrame.YPosition.ToStringEx()))
        End If
        If mcImageFrame.IsZPositionValid Then
            sAnnotation = String.Concat(sAnnotation, vbCrLf, String.Format(My.Resources.sZFormat, mcImageFrame.ZPosition.ToStringEx()))
        End If
        Dim OffsetText As String = CType(rect.UserData, McUserData).OffsetInfo
        ' OffsetInfo is appended without a line break of its own. It must not be Nothing, since
        ' its Length is read.
        If OffsetText.Length > 0 Then
            sAnnotation += OffsetText
        End If

        mcImageFrame = Nothing

        ' Turns on the text and data-source styles so that the label object is displayed.
        rect.Style(mcGraphObjStyle.mcGraphObjStyleText) = mcGraphObjStyle.mcGraphObjStyleText
        rect.Style(CType(mcGraphObjStyle.mcGraphObjStyleDataSources, mcGraphObjStyle)) = mcGraphObjStyle.mcGraphObjStyleDataSources
        Dim textObj As McGraphObjText = rect.LabelObject
        textObj.Text = sAnnotation
    End Sub

    ''' <summary>
    ''' Applies the current display options (transparency grouping, aspect ratio, handles, locks and
    ''' label font) to one tile rectangle after refreshing its label text.
    ''' </summary>
    Private Sub SetRect(ByVal rect As McGraphObjRect)
        UpdateRectText(rect)

        ' Rectangles join the group only when transparency is enabled.
        If m_bTransparency Then
            m_mcGOGroup.Group(rect)
        End If
        rect.Square = m_bAspectRatio
        ' When the info display is on, the minimal-handles style is cleared; otherwise it is set.
        rect.Style(mcGraphObjStyle.mcGraphObjStyleMinHandles) = CType(IIf(m_bShowInfo, mcGraphObjStyle.mcGraphObjStyleNone, mcGraphObjStyle.mcGraphObjStyleMinHandles), mcGraphObjStyle)
        ' Interior handles appear only when resizing is allowed.
        rect.Style(mcGraphObjStyle.mcGraphObjStyleHandleInterior) = CType(IIf(m_bAllowResize, mcGraphObjStyle.mcGraphObjStyleHandleInterior, mcGraphObjStyle.mcGraphObjStyleNone), mcGraphObjStyle)
        ' The lock icon and the size and move locks are all cleared, so tiles can always be moved
        ' and resized by their handles.
        rect.Style(mcGraphObjStyle.mcGraphObjStyleShowLockIcon) = mcGraphObjStyle.mcGraphObjStyleNone
        rect.Style(mcGraphObjStyle.mcGraphObjStyleLockSize) = mcGraphObjStyle.mcGraphObjStyleNone
        rect.Style(mcGraphObjStyle.mcGraphObjStyleLockMove) = mcGraphObjStyle.mcGraphObjStyleNone

        ' Resizing the text is not correctly done by default
        rect.LabelObject.ZoomWithImage = False
        rect.LabelObject.ZoomWithImageLimit = 25.0
        ' The .NET font is converted to a COM font, because the label object takes an IFontDisp.
        rect.LabelObject.Font = CType(McCOMFontSupport.GetCOMFont(m_Font), stdole.IFontDisp)
        rect.LabelObject.FillStyle = mcGraphObjFillStyle.mcGraphObjFillStyleBoundaryAndFill

        ' The label takes an OLE colour value, so the .NET colour is converted with
        ' ColorTranslator.
        rect.LabelObject.TextColor = System.Drawing.ColorTranslator.ToOle(m_FontColor)
        ' The shadow option drives the shadow flag on the label; when it is off the flag is
        ' cleared to zero.
        CType(rect.LabelObject, IMcGraphObjTextEx).TextControlFlags(mcGraphObjTextControlFlags.mcGraphObjTextCtrlShadow) = CType(IIf(m_FontShadow, mcGraphObjTextControlFlags.mcGraphObjTextCtrlShadow, 0), mcGraphObjTextControlFlags)

    End Sub

    ' Conversion between selection and locations
    Public Function ToSelection(ByVal location As McImageSetLocations) As Integer()
        ' The array has one slot per location, and each value is stored at its own dimension
        ' index. This assumes the dimensions run from 0 to Count-1; any other dimension index
        ' falls outside the array.
        Dim loc(location.Count - 1) As Integer
        For Each pos As McImageSetLocation In location
            loc(pos.Dimension) = pos.Location
        Next
        Return loc
    End Function

    Public Function ToRegion(ByVal imSet As McImageSet, Optional ByVal selection() As Integer = Nothing) As McImageSetRegion
        ' Conversion from selection to region
        ' Selection = Indexes of the current frame
        ' Selection.length should be the same as the current data's dimensions
        ' The value selection(n) can be -1 to denote all entries along the examined dimension
        Dim region As McImageSetRegion = Nothing
        ' Returns Nothing when the image set or the selection is missing or empty.
        If imSet IsNot Nothing AndAlso selection IsNot Nothing AndAlso selection.Length > 0 Then
            ' Starts from a duplicate of the active region and clears its sections, so that the
            ' region is rebuilt wholly from the selection.
            region = imSet.ActiveRegion.Duplicate()
            region.Sections.RemoveAll()
            ' The loop counter doubles as the dimension, so selection(i) describes dimension i.
            For i As McImageSetDimensions = 0 To selection.Length - 1
                ' A -1 spans the whole dimension from 0, while any other value selects one entry.
                ' For example, {-1, 3} gives all of dimension 0 and only entry 3 of dimension 1.
                If selection(i) = -1 Then
                    region.Sections.Add(i, 0, imSet.GetDimensionLength(i, imSet.GetCurrentLocation()))
                Else
                    region.Sections.Add(i, selection(i), 1)
                End If

            Next
        End If
        Return region
    End Function
    ''' <summary>
    ''' Matches tiles by reference to the given image and returns their frames. Unlike the
    ''' parameterless overload, it does not first check that the overlay exists.
    ''' </summary>
    Public Function GetFrames(image As McImage) As List(Of McFrame)
        Dim frames As New List(Of McFrame)()
        For Each bitmap As McGraphObj In GetGraphObjBitmaps()
            Dim data As McUserData = CType(bitmap.UserData, McUserData)
            If image Is data.Image Then
                frames.Add(data.Frame)
            End If
            data = Nothing
        Next
        Return frames
    End Function

#End Region

End Class
