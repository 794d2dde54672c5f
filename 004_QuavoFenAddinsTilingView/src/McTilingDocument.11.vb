Imports QuavoFen.IQL.Align
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager

Partial Public Class McTilingDocument
    Implements IMcDocument, IMcUndoable, ComponentModel.ISupportInitialize

    ''' <summary>Gives the document a layout state that Backup made, as Restore does.</summary>
    Public Sub Apply(ByVal RestoreFrom As Object)
        Restore(RestoreFrom, Nothing, 0, 0, 1)
    End Sub

    ''' <summary>
    ''' Stitches the tiles into one image: each tile's frame is put where its top-left corner lies
    ''' on the canvas, overlaps joined by BlendingMethod, tile borders drawn when Boundaries is on.
    ''' With bUseROI only the ROI rectangle (canvas coordinates) is kept. Unless bTemporary, the
    ''' result joins the application's images. Only the image result type is made; the set types
    ''' and errors are reported and give Nothing.
    ''' </summary>
    Public Function ApplyBy(ByVal bUseROI As Boolean, ByVal rROI As Rectangle, ByVal bTemporary As Boolean) As Object
        Dim bitmaps As ArrayList = GetGraphObjBitmaps()
        If bitmaps.Count = 0 Then Return Nothing
        If m_TilingResultType <> eTilingResultType.eTilingResultImage Then
            McApplication.ThisApplication.ShowError(My.Resources.sOnTileImagesError)
            Return Nothing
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
        If Not bTemporary Then McApplication.ThisApplication.Images.Add(result)
        Return result
    End Function

End Class
