' Sizes tile bitmaps, renames the document, and corrects the brightness of tile frames. Source
' frames are read from the bitmap graph objects, row by row and then column by column. That
' position in the list is the global tile index shared by the background-frame methods and the
' normalization arrays. Frames are also grouped per parent image, keeping each frame's index
' within its image next to its global index. CorrectBy builds a background, either an average of
' compatible frames or the chosen background frame, optionally smooths it, pushes undo and divides
' the tiles by it. NormalizeBy measures mean intensities in edge bands through
' IntensityNormalization, then computes scales and applies them.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Operators
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Filters.LargeScale
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.Commands.Display

Partial Public Class McTilingDocument
    Implements IMcDocument, ISupportInitialize, IMcUndoable

#Region "Alignments"
    ''' <summary>
    ''' Sets each bitmap object's size to its image's pixel size: handle 1 is read as the anchor and
    ''' handle 5 is placed at anchor plus width and height. For example, handle 1 at (100, 50) with
    ''' a 640x480 image puts handle 5 at (740, 530). Only selected bitmaps are changed when any are
    ''' selected, otherwise all of them.
    ''' </summary>
    Public Sub ResetSize()
        Dim i, j As Integer
        BeginInit()
        Dim size As LONGPOINT
        Dim obj As McGraphObj
        If GetGraphObjBitmapsSelected.Count > 0 Then
            For Each obj In GetGraphObjBitmapsSelected()
                With CType(obj.UserData, McUserData)
                    Dim im As McImage = .Image
                    size.x = im.Width
                    size.y = im.Height
                    im = Nothing
                End With
                ' i and j receive the current coordinates of handle 1 by reference.
                obj.GetHandle(1, i, j)
                obj.SetHandle(5, i + size.x, j + size.y)
            Next
        Else
            For Each obj In GetGraphObjBitmaps()
                With CType(obj.UserData, McUserData)
                    Dim im As McImage = .Image
                    size.x = im.Width
                    size.y = im.Height
                    im = Nothing
                End With
                obj.GetHandle(1, i, j)
                obj.SetHandle(5, i + size.x, j + size.y)
            Next
        End If

        ' Backup and the ImagesChanged event come after EndInit, so they follow the whole batch of
        ' handle changes.
        EndInit()
        Me.Backup()
        RaiseEvent ImagesChanged(Me, True)
    End Sub

#End Region


#Region "Name property"

    ''' <summary>
    ''' Raises PropertyChanged with the name property id even when the new name equals the old one.
    ''' </summary>
    Public Sub SetName(ByVal newName As String)
        _name = newName
        RaiseEvent PropertyChanged(Me, New DocumentPropertyChangedEventArgs() With {.Property = DocumentPropertyChangedEventArgs.mcDocumentProperty.mcDocumentPropertyName})
    End Sub

#End Region

#Region "Correct Intensity and Normalization"
    'Some support classes

    ' Define a generic queue of detectors (for each image)
    Private Class McFrameList
        Inherits List(Of McFrame)
    End Class

    ' Define a class to handle multiple frames from the same image
    Private Class ImFrames
        Public im As McImage
        ''' <summary>
        ''' Frame index within im; kept parallel to GlobalFrameInds, so entry k of both lists
        ''' describes the same frame.
        ''' </summary>
        Public FrameInds As New ArrayList()
        ''' <summary>
        ''' Position of the frame in the source frame list, used to index the per-tile mean arrays.
        ''' </summary>
        Public GlobalFrameInds As New ArrayList()

        Public Sub New(ByVal fr As McFrame, ByVal ind As Integer)
            im = fr.ParentImage
            FrameInds.Add(fr.FrameIndex)
            GlobalFrameInds.Add(ind)
        End Sub
    End Class

    ' Define a queue of planes for each image
    Private Class ImFrameList
        Inherits Dictionary(Of McImage, ImFrames)
    End Class

    ' Gets a list of all frames used in the current document
    Private Function GetSourceFrames() As McFrameList
        ' Row-major order from GetBitmapsByRows defines the global tile index used throughout:
        ' outer loop over rows, inner over columns.
        Dim frames As New McFrameList()
        Dim graphObjs As ArrayList = GetGraphObjBitmaps()
        Dim rowObjs As ArrayList = GetBitmapsByRows(graphObjs)
        For Each cols As ArrayList In rowObjs
            For Each obj As McGraphObj In cols
                Dim data As McUserData = obj.UserData
                ' One frame per bitmap object, picked by the frame index stored in its user data.
                frames.Add(data.Image.Frame(data.FrameIndex))
            Next
        Next
        Return frames
    End Function

    ' Given a list of regions on different frames, returns the list of different images that own the frames
    ' along with the corresponding frames
    Private Function CreateUniqueImagesList(ByVal frList As McFrameList) As ImFrameList
        ' Example: frames A0, B0, A1 give A with FrameInds [0,1] and GlobalFrameInds [0,2], and B
        ' with [0] and [1]. nInd advances for every frame, so global indices match list positions.
        Dim planeInds As New ImFrameList
        Dim nInd As Integer = 0
        For Each fr As McFrame In frList
            If Not planeInds.ContainsKey(fr.ParentImage) Then
                planeInds.Add(fr.ParentImage, New ImFrames(fr, nInd))
            Else
                Dim im As ImFrames = planeInds(fr.ParentImage)
                im.FrameInds.Add(fr.FrameIndex)
                im.GlobalFrameInds.Add(nInd)
            End If
            nInd += 1
        Next
        Return planeInds
    End Function

    ' Returns true if the sources' size and type match
    Friend Function AreSourcesCompatible() As Boolean
        ' Avoid expensive computations each time this is called
        If _cachedSourcesCount = GetGraphObjBitmaps().Count Then
            ' The full check reruns only when the bitmap count differs from the count recorded by
            ' the last full check.
            Return _cachedSourcesCompatible
        End If

        Dim fList As McFrameList = GetSourceFrames()
        If fList Is Nothing OrElse fList.Count = 0 Then
            ' An empty document counts as compatible; the cached count is not updated in this
            ' case.
            Return True
        End If
        ' Each bitmap contributes one frame, so this count matches GetGraphObjBitmaps().Count on
        ' the next call.
        _cachedSourcesCount = fList.Count

        Dim imList As ImFrameList
        imList = CreateUniqueImagesList(fList)

        Dim im0 As McImage = Nothing
        ' The first image becomes the reference; every later image must match its width, height
        ' and equivalent type, and the first mismatch caches False.
        For Each imFr As ImFrames In imList.Values
            If im0 Is Nothing Then
                im0 = imFr.im
                Continue For
            End If
            Dim im As McImage = imFr.im
            If im.Width <> im0.Width OrElse _
               im.Height <> im0.Height OrElse _
               Not im.Type.IsEquivalent(im0.Type) Then
                _cachedSourcesCompatible = False
                Return False
            End If
        Next
        _cachedSourcesCompatible = True
        Return True
    End Function

    ''' <summary>
    ''' When sources are incompatible, only frames whose parent image matches the first frame's
    ''' width, height and type are averaged. The result is created weak and temporary; on failure an
    ''' error is shown and Nothing is returned, which makes CorrectBy stop.
    ''' </summary>
    Private Function CreateAverageImage(ByVal frList As McFrameList) As McImage
        Dim ops As New McOperations
        If Not AreSourcesCompatible() Then
            Dim fl As New McFrameList
            Dim fr0 As McFrame = Nothing
            For Each fr As McFrame In frList
                If fr0 Is Nothing Then
                    fr0 = fr
                    fl.Add(fr)
                Else
                    If fr0.ParentImage.Width = fr.ParentImage.Width AndAlso _
                       fr0.ParentImage.Height = fr.ParentImage.Height AndAlso _
                       fr0.ParentImage.Type.IsEquivalent(fr.ParentImage.Type) Then
                        fl.Add(fr)
                    End If
                End If
            Next
            frList = fl
        End If

        Dim im As McImage = Nothing
        Try
            im = ops.AvgFrames(frList.ToArray(), CType(mcImageCreateFlags.mcImageCreateDefault Or mcImageCreateFlags.mcImageDestWeak Or mcImageCreateFlags.mcImageDestTemporary, mcImageCreateFlags))
        Catch ex As Exception
            McApplication.ThisApplication.ShowError("Error creating average image for tiles.", ex)
        End Try
        Return im
    End Function

    ''' <summary>
    ''' The filter size is sz percent of each dimension, at least 1. For example, width 1000 and sz
    ''' 5 give 50; width 10 and sz 5 give 0.5, raised to 1. The filter runs in place on im.
    ''' </summary>
    Private Sub SmoothBackground(ByVal im As McImage, ByVal sz As Integer)
        Dim X As Integer = Math.Max(1, im.Width * sz / 100)
        Dim Y As Integer = Math.Max(1, im.Height * sz / 100)
        Dim FILT As McLargeFilter = ImageOperators.LargeFilter(im)
        FILT.LowPassLarge(X, Y, 1)
    End Sub

    Private Sub CorrectBackground(ByVal backIm As McImage, ByVal frList As McFrameList)
        Dim bcr As New McBackground
        ' Black level 0 is set before dividing.
        bcr.BlackLevel(0) = 0.0
        Dim ImList As ImFrameList = CreateUniqueImagesList(frList)
        For Each imFr As ImFrames In ImList.Values
            ' One Div call per image, covering all of that image's tile frames at once.
            bcr.Div(backIm, imFr.im.Frames(imFr.FrameInds.ToArray()))
        Next
    End Sub

    ''' <summary>
    ''' Returns the position of the stored background frame in the current source list, compared by
    ''' reference with Is. Returns -1 when no frame is set or it is no longer among the tiles.
    ''' </summary>
    Public Function GetBackgroundTileIndex() As Object
        If m_BackgroundFrame Is Nothing Then
            Return -1
        End If

        Dim fl As McFrameList = GetSourceFrames()
        For i As Integer = 0 To fl.Count - 1
            If fl(i) Is m_BackgroundFrame Then
                Return i
            End If
        Next
        Return -1
    End Function

    ' Corrects the set of tiles in the alignment by substracting a background shading
    ' and normalizing locally each image to make the tiles smoothly fit
    Public Sub CorrectBy()
        ' An empty document leaves the tiles untouched and pushes no undo.
        Dim frList As McFrameList = GetSourceFrames()
        If frList Is Nothing Then Return
        If frList.Count = 0 Then Return

        'Create a uniform background
        Dim backIm As McImage = Nothing
        ' The average is used when the type is average or no frame is chosen; otherwise the chosen
        ' frame's region is turned into an image.
        If Me.BackgroundImageType = eBackImageType.eBackImageAverage OrElse m_BackgroundFrame Is Nothing Then
            backIm = CreateAverageImage(frList)
        Else
            If m_BackgroundFrame IsNot Nothing Then
                backIm = CType(m_BackgroundFrame.CreateRegionAccess().CreateImage(), McImage)
            End If
        End If
        If backIm Is Nothing Then Return

        'Smoothing to prevent dislocation when pasting images
        If BackgroundSmoothing > 0 Then
            SmoothBackground(backIm, BackgroundSmoothing)
        End If

        'Backup before changing
        m_mcUndoStack.Push(frList(0).ParentImage, 1, , , My.Resources.CorrectShading)
        ' The undo push happens before this division, so it records the state before correction.
        CorrectBackground(backIm, frList)
    End Sub

    ' Normalizes the set of tiles according to the intensities on the overlapping regions
    Public Sub NormalizeBy()
        ' Returns before pushing undo when there are no tiles.
        Dim frList As McFrameList = GetSourceFrames()
        If frList Is Nothing Then Return
        If frList.Count = 0 Then Return

        'Backup before changing
        m_mcUndoStack.Push(frList(0).ParentImage, 1, , , My.Resources.NormalizeTiles)

        ' Clean runs after Execute and clears the lists given here, which are local to this call.
        Dim Scl As New IntensityNormalization(Me, frList, CreateUniqueImagesList(frList))
        Scl.Execute()
        Scl.Clean()
    End Sub

    ''' <summary>
    ''' Adjusts the first lookup table of each distinct tile image. BestFit derives black and white
    ''' levels from one histogram over all tiles; Reset makes the table linear; Brighter and Darker
    ''' scale gamma.
    ''' </summary>
    Public Sub AdjustTileDisplay(ByVal op As eLUT)
        Dim fList As McFrameList = GetSourceFrames()
        If fList Is Nothing Then Return
        If fList.Count = 0 Then Return

        ' data is filled only for BestFit and read only in the BestFit branch below.
        Dim data() As Double = Nothing
        Select Case op
            Case eLUT.BestFit
                Dim Hist As McHistogram = McApplication.ThisApplication.Engine.CreateOperator("McHistogram")
                Hist.Mode = mcHistogramMode.mcHistogramModeBestFit + mcHistogramMode.mcHistogramLookupTableBestFit
                Hist.SamplingCoverage = 40 '% of pixels used in histogram
                Hist.Interpretation = mcInterpretation.mcInterpretationGray
                Try
                    ' A single histogram is computed over all tile frames, sampling 40% of pixels,
                    ' so every tile gets the same levels.
                    Hist.Compute(fList.ToArray())
                Catch ex As Exception
                    McApplication.ThisApplication.ShowError("Error calculating tiles histogram.", ex)
                    Return
                End Try

                ' The BestFit command supplies Low and High. The balance is (mean - Low) / mean:
                ' Low 10 and High 90 give mean 50 and balance 0.8. A zero mean gives 0.
                Dim bestFB As BestFit = McApplication.ThisApplication.Commands.Item("Adjust.LookupTable.BestFit").Instantiate()
                Dim imean As Double = (bestFB.Low + bestFB.High) / 2
                Dim bestFSetting As Double = 0
                If imean <> 0 Then bestFSetting = (imean - bestFB.Low) / imean

                CObj(Hist).BestFitBalance = bestFSetting

                ' data(0) and data(1) become the black and white levels below.
                data = Hist.BestFitRange(imean, 0)
            ' Reset does its work per image in the loop below.
            Case eLUT.Reset

        End Select

        Dim imList As ImFrameList = CreateUniqueImagesList(fList)
        For Each imFr As ImFrames In imList.Values
            Dim lutList As IMcLookupTables2 = imFr.im.LookupTables
            Dim lut As McLookupTable = lutList.Item(0)
            Select Case op
                Case eLUT.BestFit
                    lut.BlackLevel = data(0)
                    lut.WhiteLevel = data(1)
                Case eLUT.Reset
                    lut.Reset(McLutResetMode.mcLutResetModeLinearBoth)
                Case eLUT.Brighter
                    ' Gamma 1.0 becomes 1.25, then 1.5625, and is capped at 10. Darker multiplies
                    ' by 0.8 and stops at 0.1.
                    lut.Gamma = Math.Min(10.0, lut.Gamma * 1.25)
                Case eLUT.Darker
                    lut.Gamma = Math.Max(0.1, lut.Gamma * 0.8)
            End Select
            ' Realize applies the changed table to the image.
            lut.Realize()
        Next
    End Sub

    ' Intensity normalization
    Partial Private Class IntensityNormalization
        Private sourceDoc As McTilingDocument
        Private frList As McFrameList
        Private imList As ImFrameList
        ''' <summary>
        ''' Grid size and overlap are copied from the document at construction, not read live.
        ''' </summary>
        Public nRows As Integer
        Public nCols As Integer
        Public overlapCols As Integer
        Public overlapRows As Integer
        Private ProgressMeter As McBusyState

        ''' <summary>
        ''' Setting the value forwards it to the progress meter only while Execute holds one.
        ''' </summary>
        Public Property ProgressValue() As Integer
            Get
                Return _pValue
            End Get
            Set(ByVal Value As Integer)
                _pValue = Value
                If ProgressMeter IsNot Nothing Then
                    ProgressMeter.SetProgress(_pValue)
                End If
            End Set
        End Property

        Private _pValue As Integer = 0

        ''' <summary>
        ''' Clears the lists and drops references to the document and meter after Execute.
        ''' </summary>
        Public Sub Clean()
            imList.Clear()
            frList.Clear()
            ProgressMeter = Nothing
            sourceDoc = Nothing
        End Sub

        ' Creates a source on which to calculate each local scaling to be applied to each image
        Public Sub New(ByVal doc As McTilingDocument, ByVal lst As McFrameList, ByVal imLst As ImFrameList)
            sourceDoc = doc
            frList = lst
            imList = imLst
            nRows = sourceDoc.Rows
            nCols = sourceDoc.Columns
            overlapCols = sourceDoc.Overlap.Width
            overlapRows = sourceDoc.Overlap.Height
        End Sub

        ' Performs all the necessary adjustments for each image
        Public Sub Execute()
            ' Allocate enough spaces for both adjustments at each image.
            Dim meanN() As Double = Nothing
            ' These arrays start as Nothing and are sized by Measure_RegionsSub through ByRef
            ' ReDim.
            Dim meanS() As Double = Nothing
            Dim meanE() As Double = Nothing
            Dim meanW() As Double = Nothing

            Dim scaleH() As Double = Nothing
            Dim scaleV() As Double = Nothing

            Dim ScaleTimes() As Double = Nothing

            ' The busy state allows cancelling; it is disposed in Finally even when a phase
            ' returns early.
            ProgressMeter = McApplication.ThisApplication.SetBusyState(mcApplicationCursor.mcAppCursorWait)
            Try
            ProgressMeter.SetProgressInfo("", mcProgressAllowCancel.mcProgressCancel, 0, 100, 2)
            ProgressMeter.ShowProgressMeter = True
            ProgressMeter.BeginPhase()

            ' Step1: measure the mean-intensities on the small zones in the
            ' East, West, North and South of each image. And Corner Zones as well
            ProgressMeter.SetProgressInfo(My.Resources.MeasuringEdges, mcProgressAllowCancel.mcProgressAbort)
            ' SetProgress returns True when the user aborts, which ends Execute before any tile is
            ' changed.
            If (ProgressMeter.SetProgress(0)) Then Return
            Measure_RegionsSub(meanN, meanS, meanE, meanW)
            ProgressMeter.EndPhase()


            ' Step2:
            ' Calculate the Scale between the left/right column.
            ' Calculate the Scale between the up/low column.
            ComputeScalarH(meanN, meanS, meanE, meanW, scaleH)
            ComputeScalarV(meanN, meanS, meanE, meanW, scaleV)

            'Step2A:  Working out scalingfactor Averaging from scaleH and ScaleV
            AverageScales(ScaleH, ScaleV, ScaleTimes)

            ' Step3:  TotalColumns * TotalRows
            ' Perform the normalization
            ProgressMeter.BeginPhase()
            ProgressMeter.SetProgressInfo(My.Resources.ScalingTiles, mcProgressAllowCancel.mcProgressAbort)
            If (ProgressMeter.SetProgress(0)) Then Return
            ' Scaling runs only after both measurement and scale computation finish without abort.
            Apply_Equ_ScalingSub(ScaleTimes)
            ProgressMeter.EndPhase()

            Finally
                If ProgressMeter IsNot Nothing Then ProgressMeter.Dispose()
                ProgressMeter = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Sizes each side array to Rows * Columns entries, indexed by global tile index; a 3x4
        ''' grid gives indices 0 to 11. An entry whose image has no histogram keeps 0.
        ''' </summary>
        Public Sub Measure_RegionsSub(ByRef meanN() As Double, ByRef meanS() As Double, ByRef meanE() As Double, ByRef meanW() As Double)
            ' This separate busy state is disposed at the end, not in a Finally block.
            Dim busyState As McBusyState = McApplication.ThisApplication.SetBusyState(mcApplicationCursor.mcAppCursorWait)

            Dim nCol As Integer = nCols
            Dim nRow As Integer = nRows

            Dim nFr As Integer = nCol * nRow - 1

            ReDim meanN(nFr)
            ReDim meanS(nFr)
            ReDim meanE(nFr)
            ReDim meanW(nFr)

            ' AOIs are reset before and after measuring so no band box stays on the images.
            For Each im As McImage In imList.Keys
                ImageOperators.Aoi(im).Reset()
            Next

            ' Measure the intensities on each side
            ProgressValue = 1
            ' Progress steps to 1, 25, 50, 75 and 100 across the four sides.
            MeasureSide(eSide.esNorth, meanN, True)
            ProgressValue = 25
            MeasureSide(eSide.esEast, meanE, False)
            ProgressValue = 50
            MeasureSide(eSide.esWest, meanW, True)
            ProgressValue = 75
            MeasureSide(eSide.esSouth, meanS, False)
            ProgressValue = 100

            For Each im As McImage In imList.Keys
                ImageOperators.Aoi(im).Reset()
            Next
            busyState.Dispose()
        End Sub

        Private Sub MeasureSide(ByVal es As eSide, ByRef histList() As Double, Optional ByVal bDirection As Boolean = True)
            ' Each band covers the overlap width or height and is inset 10 pixels along its
            ' length. For a 512x512 image with a 50-pixel column overlap, the East box is
            ' (462,10)-(511,502).
            For Each imFr As ImFrames In imList.Values
                Dim im As McImage = imFr.im
                Select Case es
                    Case eSide.esNorth
                        ' In the North
                        PlaceROI(im, 10, 0, im.Width - 10, overlapRows)
                    Case eSide.esEast
                        ' In the East
                        PlaceROI(im, im.Width - overlapCols, 10, im.Width - 1, im.Height - 10)
                    Case eSide.esWest
                        ' In the West
                        PlaceROI(im, 0, 10, overlapCols, im.Height - 10)
                    Case eSide.esSouth
                        ' In the South
                        PlaceROI(im, 10, im.Height - overlapRows, im.Width - 10, im.Height - 1)
                End Select
                CheckHistogram(imFr, histList, bDirection)
            Next
        End Sub


        ''' <summary>
        ''' Overwrites box 0 of the image's AOI, so one band per image is set at a time.
        ''' </summary>
        Public Sub PlaceROI(ByVal im As McImage, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
            Dim imRgnAccess As IMcRegions2 = ImageOperators.Aoi(im)
            imRgnAccess.SetBox(0, x1, y1, x2, y2)
        End Sub

        ''' <summary>
        ''' For each frame of the image, computes a gray histogram and stores the channel 0 mean at
        ''' the frame's global index. Returns without writing when the image or its histogram
        ''' operator is missing.
        ''' </summary>
        Public Sub CheckHistogram(ByVal imFr As ImFrames, ByRef histList() As Double, Optional ByVal bDirection As Boolean = True)
            Dim _hist As McHistogram = Nothing

            Dim im As McImage = imFr.im
            If im Is Nothing Then Return

            If ImageOperators.Histogram(im) Is Nothing Then
                Return
            End If

            _hist = ImageOperators.Histogram(im)
            _hist.Interpretation = mcInterpretation.mcInterpretationGray

            For i As Integer = 0 To imFr.FrameInds.Count - 1
                _hist.SampledFrame = imFr.FrameInds(i)
                _hist.Compute()
                histList(imFr.GlobalFrameInds(i)) = _hist.Mean(0)
            Next
        End Sub
    End Class
#End Region

#Region "Moved from Align"

#Region "Declarations and variables"


#End Region

#Region "Undo-related methods Me"

#End Region

#Region "Background Frame"

    Public Sub SetBackgroundCorrectionFrame(ByVal tileInd As Integer)
        ' Cleared first, so a negative or out-of-range index leaves no frame and CorrectBy falls
        ' back to the average.
        m_BackgroundFrame = Nothing
        If tileInd < 0 Then Return 'This is used to reset to average frames
        Dim frList As McFrameList = GetSourceFrames()
        If frList Is Nothing Then Return
        ' An index equal to or past the tile count is ignored.
        If frList.Count <= tileInd Then Return

        m_BackgroundFrame = frList(tileInd)
    End Sub

    Public Sub SetBackgroundCorrectionFrame(ByVal im As McImage, ByVal frInd As Integer)
        ' Sets the frame directly by image and frame index; otherwise clears it, so CorrectBy uses
        ' the average.
        If im IsNot Nothing AndAlso im.FrameCount > frInd Then
            m_BackgroundFrame = im.Frame(frInd)
        Else
            m_BackgroundFrame = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The frame chosen for background correction, or Nothing when the average is used.
    ''' </summary>
    Public ReadOnly Property BackgroundFrame() As McFrame
        Get
            Return m_BackgroundFrame
        End Get
    End Property

#End Region

#End Region


End Class
