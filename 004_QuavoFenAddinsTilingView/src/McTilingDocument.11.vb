Imports QuavoFen.IQL.Align
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Sets

Partial Public Class McTilingDocument
    Implements IMcDocument, IMcUndoable, ComponentModel.ISupportInitialize

    ''' <summary>Gives the document a layout state that Backup made, as Restore does.</summary>
    Public Sub Apply(ByVal RestoreFrom As Object)
        Restore(RestoreFrom, Nothing, 0, 0, 1)
    End Sub

    ''' <summary>
    ''' Makes the result of the tiling by its result type. The image: the tiles stitched into one
    ''' image, each tile's frame put where its top-left corner lies on the canvas, overlaps joined
    ''' by BlendingMethod, tile borders drawn when Boundaries is on; with bUseROI only the ROI
    ''' rectangle (canvas coordinates) is kept. The set types make an image set of whole tiles (no
    ''' ROI), one site a tile in the order of the tiles' stage positions (ComparerXYZTimeID): the
    ''' set holds the tile frames themselves, the set copy copies of them, the tiled set the
    ''' stitched image (blended) cut at each tile's place and size. Unless bTemporary, the image
    ''' joins the application's images, a set its image sets, opened in a window of its document.
    ''' Errors are reported and give Nothing.
    ''' </summary>
    Public Function ApplyBy(ByVal bUseROI As Boolean, ByVal rROI As Rectangle, ByVal bTemporary As Boolean) As Object
        Dim bitmaps As ArrayList = GetGraphObjBitmaps()
        If bitmaps.Count = 0 Then Return Nothing
        Dim bSet As Boolean = m_TilingResultType <> eTilingResultType.eTilingResultImage
        If bSet Then
            bUseROI = False
            bitmaps.Sort(New ComparerXYZTimeID)
        End If

        Dim frames(bitmaps.Count - 1) As McFrame
        Dim offsets(bitmaps.Count - 1) As LONGPOINT
        Dim origin As New Point(Integer.MaxValue, Integer.MaxValue)
        For i As Integer = 0 To bitmaps.Count - 1
            Dim x, y As Single
            CType(bitmaps(i), McGraphObj).GetHandle(1, x, y)
            frames(i) = CType(CType(bitmaps(i), McGraphObj).UserData, McUserData).Frame
            offsets(i).x = CInt(x)
            offsets(i).y = CInt(y)
            origin = New Point(Math.Min(origin.X, offsets(i).x), Math.Min(origin.Y, offsets(i).y))
        Next
        Dim mosaic As Rectangle = Rectangle.Empty
        For i As Integer = 0 To bitmaps.Count - 1
            offsets(i).x -= origin.X
            offsets(i).y -= origin.Y
            Dim r As New Rectangle(offsets(i).x, offsets(i).y, frames(i).ParentImage.Width, frames(i).ParentImage.Height)
            mosaic = If(i = 0, r, Rectangle.Union(mosaic, r))
        Next
        Dim area As Rectangle = Rectangle.Empty
        If bUseROI Then
            area = Rectangle.Intersect(New Rectangle(rROI.X - origin.X, rROI.Y - origin.Y, rROI.Width, rROI.Height), mosaic)
            If area.IsEmpty Then Return Nothing
        End If
        Dim size As Size = If(bUseROI, area.Size, mosaic.Size)
        If m_TilingResultType = eTilingResultType.eTilingResultSet OrElse m_TilingResultType = eTilingResultType.eTilingResultSetCopy Then
            Return MakeSet(frames, offsets, Nothing, bTemporary)
        End If
        If CLng(size.Width) * size.Height > Integer.MaxValue \ 4 Then
            McApplication.ThisApplication.ShowError(String.Format(My.Resources.sTooLargeFormat, size.Width, size.Height))
            Return Nothing
        End If

        Dim result As McImage
        Try
            Dim mcTiling As McTiling = CType(McApplication.ThisApplication.CreateOperator("McTiling", , ""), McTiling)
            mcTiling.SetSourceForTiling(frames)
            mcTiling.SetTilingOffsets(offsets)
            result = mcTiling.Stitch(m_mcBlendingMethod, area)
            If m_bBoundaries Then
                For i As Integer = 0 To frames.Length - 1
                    result.Frame(0).DrawRectangle(New Rectangle(offsets(i).x - area.X, offsets(i).y - area.Y, frames(i).ParentImage.Width, frames(i).ParentImage.Height), Color.White)
                Next
            End If
        Catch ex As Exception
            McApplication.ThisApplication.ShowError(My.Resources.sOnTileImagesError, ex)
            Return Nothing
        End Try
        result.Name = DisplayName
        If bSet Then Return MakeSet(frames, offsets, result, bTemporary)
        If Not bTemporary Then McApplication.ThisApplication.Images.Add(result)
        Return result
    End Function

    ''' <summary>
    ''' An image set of one site a frame, in their order: the frames themselves (set), copies of
    ''' them (set copy), or the parts of the stitched image at the frames' offsets (tiled set). A
    ''' copy keeps its frame's date and stage position.
    ''' </summary>
    Private Function MakeSet(ByVal frames As McFrame(), ByVal offsets As LONGPOINT(), ByVal stitched As McImage, ByVal bTemporary As Boolean) As McImageSet
        Dim imageSet As New McImageSet With {.Name = DisplayName}
        For i As Integer = 0 To frames.Length - 1
            Dim image As McImage = frames(i).ParentImage
            Dim position(McImageSet.DimensionCount - 1) As Integer
            position(mcImageSetDimensions.McSites) = i
            If m_TilingResultType = eTilingResultType.eTilingResultSet Then
                imageSet.Sources.Add(New McImageSetSource With {.Image = image, .FrameIndex = frames(i).FrameIndex, .Position = position})
                Continue For
            End If
            Dim copy As McImage
            If m_TilingResultType = eTilingResultType.eTilingResultSetCopy Then
                copy = image.CopyToNewImage({0, 0, image.Width, image.Height}, image.Name, frameList:={frames(i).FrameIndex})
            Else
                copy = stitched.CopyToNewImage({offsets(i).x, offsets(i).y, image.Width, image.Height}, image.Name)
            End If
            With copy.Frame(0)
                .Date = frames(i).Date
                .XPosition = frames(i).XPosition
                .YPosition = frames(i).YPosition
                .ZPosition = frames(i).ZPosition
                .IsXYPositionValid = frames(i).IsXYPositionValid
                .IsZPositionValid = frames(i).IsZPositionValid
            End With
            imageSet.AddSource(copy, position)
        Next
        If Not bTemporary Then
            Dim app As McApplication = McApplication.ThisApplication
            app.Engine.ImageSets.Add(imageSet)
            Dim document As IMcDocument = app.Controllers.CreateDocument(imageSet)
            If document IsNot Nothing Then app.WindowsEx.Add(document)
        End If
        Return imageSet
    End Function

End Class
