' Manages the bitmap tiles of a tiling document, where each tile is a graphic bitmap object on
' m_mcGraphOverlay showing one frame of an image. CanAdd stops duplicate frames, and the AddBitmap
' overloads fan out from an image collection to single images to single frames. SetBitmap then
' applies the document-wide display settings and label text to each tile. The add and delete paths
' finish by recording a snapshot through Backup and raising ImagesChanged, and Push later moves
' that pending snapshot onto the undo stack. GetNearBitmap8Ways finds the closest neighbouring
' tile to a given one.
Imports System.String
Imports System.ComponentModel
Imports System.Math
Imports System.Runtime.InteropServices
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.Utilities.SystemEx
Imports QuavoFen.Utilities.Dimension
Imports QuavoFen.Utilities.Interop
Imports QuavoFen.Addins.TilingView.My.Resources

Partial Public Class McTilingDocument
    Implements ISupportInitialize, IMcDocument, IMcUndoable

#Region "Private Members"
#End Region

#Region "Public Functions and Properties"
    Public Function CanAdd(ByVal image As McImage, Optional ByVal frame As Integer = -1) As Boolean

        ' Null images and images that IsVLI flags are never accepted, whatever the frame argument.
        If (image Is Nothing OrElse QuavoFen.Commands.Image.Common.IsVLI(image)) Then
            Return False
        End If

        Dim al As ArrayList = GetGraphObjBitmaps()
        ' An empty document, or one holding no frame of this image, accepts the image at once,
        ' before the frame index is checked.
        If al.Count = 0 Then
            Return True
        End If

        Dim lst As List(Of McFrame) = GetFrames(image)
        If lst.Count = 0 Then
            Return True
        End If

        ' With -1 the image counts as addable while at least one of its frames is still missing.
        ' For example, with 3 of 5 frames present it returns True. With an explicit frame, the
        ' index must be in range and that frame must not already be shown.
        If (frame = -1) Then
            Return (lst.Count <> image.FrameCount)
        Else
            Return (0 <= frame AndAlso frame < image.FrameCount AndAlso Not lst.Contains(image.Frames()(frame)))
        End If
    End Function

    Public Function CanAdd(ByVal images As McImages) As Boolean
        ' Returns True as soon as any one image has an addable frame. A null or empty collection
        ' gives False.
        If images IsNot Nothing Then
            For Each image As McImage In images
                If CanAdd(image, -1) Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function


    Public Sub AddBitmap(ByVal mcImages As McImages, Optional ByVal bBackup As Boolean = True)
        If CanAdd(mcImages) Then
            ' Each image re-runs its own CanAdd check, so images with no free frames are skipped.
            ' Passing False defers the snapshot and event to one Backup and one ImagesChanged for
            ' the whole batch.
            For Each mcImg As McImage In mcImages
                AddBitmap(mcImg, False)
            Next
            If bBackup Then
                Backup()
                RaiseEvent ImagesChanged(Me, True)
            End If
        End If
    End Sub

    Public Sub AddBitmap(ByVal mcImage As McImage, Optional ByVal bBackup As Boolean = True)
        If (CanAdd(mcImage, -1)) Then
            ' The active frame range is used only when the image asks for it and has more than one
            ' frame. Otherwise only the active frame is added. Each frame call re-checks CanAdd,
            ' so frames already in the document are skipped.
            If (mcImage.UseActiveFrameRange And mcImage.FrameCount > 1) Then
                For Each mcFrm As McFrame In mcImage.Frames(mcImage.ActiveFrameRange)
                    AddBitmap(mcImage, mcFrm.FrameIndex, False)
                Next
            Else
                AddBitmap(mcImage, mcImage.ActiveFrameIndex, False)
            End If
            If bBackup Then
                Backup()
                RaiseEvent ImagesChanged(Me, True)
            End If
        End If
    End Sub

    Public Sub AddBitmap(ByVal mcImage As McImage, ByVal iFrame As Integer, Optional ByVal bBackup As Boolean = True)
        If (CanAdd(mcImage, iFrame)) Then
            Dim ixROI, iyROI As Integer
            Dim lpNaturalSize As LONGPOINT

            ' The new object is created through the overlay, so it is already part of the
            ' enumeration used by GetGraphObjBitmaps.
            Dim mcBitmap As McGraphObjBitmap = DirectCast(m_mcGraphOverlay.Add("McGraphObjBitmap", 0, Not ((&H0))), McGraphObjBitmap)

            ' m_iID grows with every added tile and is stored in the user data, giving each tile a
            ' distinct ID that ComparerID sorting can use.
            m_iID += 1
            mcBitmap.UserData = New McUserData(mcImage, iFrame, m_iID)

            'Set Style
            mcBitmap.Style(McGraphObjStyle.mcGOCanBeSelected Or McGraphObjStyle.mcGOCanBeMoved) = McGraphObjStyle.mcGOCanBeMoved
            'Set image
            mcBitmap.SetBitmap(mcImage, iFrame, McGraphObjBitmapOptions.mcBestFit Or McGraphObjBitmapOptions.mcAutoFit Or McGraphObjBitmapOptions.mcKeepMemoryBuffer, Nothing, Nothing)
            'Set position
            lpNaturalSize = CType(If(mcBitmap.NaturalSize, New LONGPOINT), LONGPOINT)

            ' The top-left corner is read back after SetBitmap, and the bottom-right is placed at
            ' that corner plus the natural size, so the tile starts at the bitmap's natural
            ' dimensions. If NaturalSize is Nothing, a default LONGPOINT is used instead.
            mcBitmap.GetHandle(McGraphObjHandles.mcTopLeft, ixROI, iyROI)
            mcBitmap.SetHandle(McGraphObjHandles.mcBottomRight, ixROI + lpNaturalSize.x, iyROI + lpNaturalSize.y, (&H0) <> 0, (&H0) <> 0)

            ' SetBitmap must run before NotifyCreationComplete, so that the label and styles exist
            ' when creation is reported.
            SetBitmap(mcBitmap)
            mcBitmap.NotifyCreationComplete()
            If bBackup Then
                Backup()
                RaiseEvent ImagesChanged(Me, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds a tile from existing user data rather than a new ID, restoring the stored selection
    ''' state and corners. It neither backs up nor raises events.
    ''' </summary>
    Private Sub AddBitmap(ByVal userData As McUserData)
        Dim mcBitmap As McGraphObjBitmap = DirectCast(m_mcGraphOverlay.Add("McGraphObjBitmap", 0, Not ((&H0))), McGraphObjBitmap)
        Dim mcImg As McImage = userData.Image
        Dim iFrame As Integer = userData.FrameIndex
        'Set UserData
        mcBitmap.UserData = userData
        'Set Style
        mcBitmap.Style(McGraphObjStyle.mcGOCanBeSelected Or McGraphObjStyle.mcGOCanBeMoved) = McGraphObjStyle.mcGOCanBeMoved
        'Set image
        mcBitmap.SetBitmap(mcImg, iFrame, McGraphObjBitmapOptions.mcBestFit Or McGraphObjBitmapOptions.mcAutoFit Or McGraphObjBitmapOptions.mcKeepMemoryBuffer, Nothing, Nothing)
        'Set Selected
        mcBitmap.Selected = userData.Selected
        ' A selected tile is brought to the front so that it draws above the tiles it overlaps.
        If (userData.Selected) Then
            mcBitmap.Overlay.MoveToFront(mcBitmap)
        End If
        'Set position
        mcBitmap.SetHandle(McGraphObjHandles.mcTopLeft, userData.X1, userData.Y1, (&H0) <> 0, (&H0) <> 0)
        ' X1/Y1 and X5/Y5 give the stored top-left and bottom-right corners, which replace the
        ' natural-size placement used for new tiles.
        mcBitmap.SetHandle(McGraphObjHandles.mcBottomRight, userData.X5, userData.Y5, (&H0) <> 0, (&H0) <> 0)

        SetBitmap(mcBitmap)
        mcBitmap.NotifyCreationComplete()
    End Sub

    Private Sub SetBitmap(ByVal mcBitmap As McGraphObjBitmap)
        Dim mcImg As McImage = CType(mcBitmap.UserData, McUserData).Image
        Dim iFrame As Integer = CType(mcBitmap.UserData, McUserData).FrameIndex
        'Set Text
        Dim sText As String = mcImg.DisplayName
        ' Frame numbers are shown 1-based and only for multi-frame images. For example, index 1 of
        ' a 3-frame image is labelled as frame 2.
        If mcImg.FrameCount > 1 Then
            sText &= vbCrLf & String.Format(sFrameNumberFormat, iFrame + 1)
        End If
        Dim mcFrm As McFrame = mcImg.Frame(iFrame)
        sText &= vbCrLf & String.Format(sDateFormat, mcFrm.Date.ToStringEx(Nothing))
        ' The XY and Z lines are added only when the frame reports those positions as valid, so
        ' the label height varies from tile to tile.
        If (mcFrm.IsXYPositionValid) Then
            sText &= vbCrLf & String.Format(sXYFormat, mcFrm.XPosition.ToStringEx(-1, False, True, True), mcFrm.YPosition.ToStringEx(-1, False, True, True))
        End If
        If (mcFrm.IsZPositionValid) Then
            sText &= vbCrLf & String.Format(sZFormat, mcFrm.ZPosition.ToStringEx(-1, False, True, True))
        End If
        sText &= CType(mcBitmap.UserData, McUserData).OffsetInfo
        mcFrm = Nothing
        ' With transparency on, the tile joins m_mcGOGroup. The delete paths ungroup it before
        ' removal.
        If m_bTransparency Then
            m_mcGOGroup.Group(mcBitmap)
        End If

        mcBitmap.Square = m_bAspectRatio
        mcBitmap.ShowRectangle = m_bBoundaries
        ' Each Style assignment sets the masked flag to either the flag itself or 0, following the
        ' document settings. Rotation, skew and reshape are always turned off here.
        mcBitmap.Style(McGraphObjStyle.mcGOHideShadow) = IIf(m_bShowInfo, 0, McGraphObjStyle.mcGOHideShadow)
        mcBitmap.Style(McGraphObjStyle.mcGOCanBeResized) = IIf(m_bAllowResize, McGraphObjStyle.mcGOCanBeResized, 0)
        mcBitmap.Style(McGraphObjStyle.mcGOCanBeRotated) = 0
        mcBitmap.Style(McGraphObjStyle.mcGOCanBeSkewed) = 0
        mcBitmap.Style(McGraphObjStyle.mcGOCanBeReshaped) = 0
        mcBitmap.Style(McGraphObjStyle.mcGOAlwaysShowHandles) = McGraphObjStyle.mcGOAlwaysShowHandles
        mcBitmap.Style(McGraphObjStyle.mcGOCreateLabelObject) = McGraphObjStyle.mcGOCreateLabelObject

        'Style
        With mcBitmap.LabelObject
            .Text = sText
            .ZoomWithImage = False
            ' The label keeps a fixed on-screen size instead of scaling with the image zoom.
            .ZoomWithImageLimit = 25
            .Font = McCOMFontSupport.GetCOMFont(m_Font)
            .FillStyle = McGraphObjFillStyle.mcFillTransparent Or McGraphObjFillStyle.mcFillMaskObjectDisp
            .TextColor = ColorTranslator.ToOle(m_FontColor)
            CType(mcBitmap.LabelObject, IMcGraphObjTextEx).TextControlFlags(McGraphObjTextControlFlags.mcGraphObjTextCtrlShadow) = IIf(m_FontShadow, McGraphObjTextControlFlags.mcGraphObjTextCtrlShadow, 0)
        End With
    End Sub

    ''' <summary>
    ''' The index counts tiles after sorting by ComparerID, not their order in the overlay.
    ''' </summary>
    Public Sub DeleteBy(ByVal index As Integer)
        Dim aList As ArrayList = GetGraphObjBitmaps()
        aList.Sort(New ComparerID)
        Dim mcObj As McGraphObj = DirectCast(aList(index), McGraphObj)

        ' BeginInit and EndInit bracket the removal. The user data is disposed and detached before
        ' the object is removed from the overlay.
        BeginInit()
        CType(mcObj.UserData, McUserData).Dispose()
        mcObj.UserData = Nothing
        m_mcGOGroup.Ungroup(mcObj)
        mcObj.Remove(False)
        ' The ROI rectangle is removed only once no bitmap tiles remain. ROIMode is reset either
        ' way.
        If m_mcROIRect IsNot Nothing Then
            If BitmapCount = 0 Then
                m_mcROIRect.Remove(True)
                m_mcROIRect = Nothing
            End If
        End If
        ROIMode = False
        EndInit()
        ' A snapshot is recorded and ImagesChanged is raised with False, the value that all three
        ' delete paths pass and that the add paths never use.
        Backup()
        RaiseEvent ImagesChanged(Me, False)
    End Sub

    Public Sub DeleteSelected()
        BeginInit()
        ' The selected-only filter means that tiles which are not selected are kept.
        For Each mcObj As McGraphObj In GetGraphObjBitmapsSelected()
            CType(mcObj.UserData, McUserData).Dispose()
            mcObj.UserData = Nothing
            m_mcGOGroup.Ungroup(mcObj)
            mcObj.Remove(False)
        Next
        If m_mcROIRect IsNot Nothing Then
            If BitmapCount = 0 Then
                m_mcROIRect.Remove(True)
                m_mcROIRect = Nothing
            End If
        End If
        ROIMode = False
        EndInit()
        Backup()
        RaiseEvent ImagesChanged(Me, False)
    End Sub

    Public Sub DeleteAll()
        BeginInit()
        ' The overlay filter is applied once when the list is built, so removing objects inside
        ' the loop does not disturb the list being iterated.
        For Each mcObj As McGraphObj In GetGraphObjBitmaps()
            CType(mcObj.UserData, McUserData).Dispose()
            mcObj.UserData = Nothing
            m_mcGOGroup.Ungroup(mcObj)
            mcObj.Remove(False)
        Next
        If m_mcROIRect IsNot Nothing Then
            If BitmapCount = 0 Then
                m_mcROIRect.Remove(True)
                m_mcROIRect = Nothing
            End If
        End If
        ROIMode = False
        EndInit()
        Backup()
        RaiseEvent ImagesChanged(Me, False)

    End Sub

    ''' <summary>
    ''' Stores the current state into m_dcLastState. That state stays pending until Push hands it to
    ''' the undo stack.
    ''' </summary>
    Private Sub Backup()
        Backup(m_dcLastState, Nothing, 0, 0, 0)
    End Sub

    Public Sub Push(ByVal sDescription As String)
        ' Push does nothing when no snapshot is pending. After pushing, it clears the pending
        ' state so the same state cannot be pushed twice.
        If m_dcLastState Is Nothing Then
            Return
        End If

        m_mcUndoStack.Push(Me, 0, , , sDescription, m_dcLastState)
        m_dcLastState = Nothing
    End Sub

#End Region 'Public Functions and Properties

#Region "Private Functions"
    Public Function GetGraphObjBitmaps() As ArrayList
        Dim alGraphObjBitmaps As New ArrayList
        If (m_mcGraphOverlay IsNot Nothing) Then
            ' The enumeration filter is shared state on the overlay, so each getter sets its own
            ' filter before it enumerates.
            m_mcGraphOverlay.SetEnumFilter(McGraphOverlayEnumWhat.mcGOEnumFilterTextOrRect, "", -1)
            For Each mcObj As McGraphObj In m_mcGraphOverlay
                If (IsFrameObject(mcObj, False)) Then
                    alGraphObjBitmaps.Add(mcObj)
                End If
            Next
        End If
        Return alGraphObjBitmaps
    End Function

    Public Function GetGraphObjBitmapsAll() As ArrayList
        Dim alGraphObjBitmaps As New ArrayList
        If (m_mcGraphOverlay IsNot Nothing) Then
            ' Differs from GetGraphObjBitmaps only by passing True to IsFrameObject.
            m_mcGraphOverlay.SetEnumFilter(McGraphOverlayEnumWhat.mcGOEnumFilterTextOrRect, "", -1)
            For Each mcObj As McGraphObj In m_mcGraphOverlay
                If (IsFrameObject(mcObj, True)) Then
                    alGraphObjBitmaps.Add(mcObj)
                End If
            Next
        End If
        Return alGraphObjBitmaps
    End Function

    Public Function GetGraphObjBitmapsSelected() As ArrayList
        Dim alGraphObjBitmaps As New ArrayList
        If (m_mcGraphOverlay IsNot Nothing) Then
            ' Adding the selected filter limits the enumeration to selected text or rectangle
            ' objects.
            m_mcGraphOverlay.SetEnumFilter(McGraphOverlayEnumWhat.mcGOEnumFilterTextOrRect Or McGraphOverlayEnumWhat.mcGOEnumFilterSelected, "", -1)
            For Each mcObj As McGraphObj In m_mcGraphOverlay
                If (IsFrameObject(mcObj, False)) Then
                    alGraphObjBitmaps.Add(mcObj)
                End If
            Next
        End If
        Return alGraphObjBitmaps
    End Function

    ''' <summary>
    ''' Returns the tile whose reference point lies closest to any of the given tile's four
    ''' reference points. The indices of the matching points are returned through the ByRef
    ''' arguments. Distances are compared squared, so no square root is taken.
    ''' </summary>
    Private Function GetNearBitmap8Ways(ByVal mcSelectedBitmap As McGraphObj, ByRef iSelectedRefPoint As Integer, ByRef iNearRefPoint As Integer) As McGraphObj
        Dim dNearestDistance As Double
        Dim iMinDistance As Double
        Dim iDistance As Double
        Dim iNearMinRefPoint, iSelectedMinRefPoint As Integer
        Dim imcSelectedRefPoints() As LONGPOINT = New LONGPOINT(3) {}
        Dim mcNearBitmapRefPoints() As LONGPOINT = New LONGPOINT(3) {}
        Dim mcNearestBitmap As McGraphObj = Nothing

        If (mcSelectedBitmap IsNot Nothing) Then

            Dim alNearBitmaps As ArrayList = GetGraphObjBitmaps()
            ' The given tile is removed from the candidates so that it cannot match itself at
            ' distance zero.
            alNearBitmaps.Remove(mcSelectedBitmap)

            'Get reference points from Selected Bitmap
            mcSelectedBitmap.GetPoints(-1, imcSelectedRefPoints)

            For Each mcNearBitmap As McGraphObj In alNearBitmaps

                'Calculate points of mcNearBitmap
                mcNearBitmap.GetPoints(-1, mcNearBitmapRefPoints)
                ' The search for each candidate starts from the pair 0 and 0. A strict comparison
                ' keeps the first pair found when distances tie.
                iMinDistance = (imcSelectedRefPoints(0).x - mcNearBitmapRefPoints(0).x) ^ 2 + (imcSelectedRefPoints(0).y - mcNearBitmapRefPoints(0).y) ^ 2
                iSelectedMinRefPoint = 0
                iNearMinRefPoint = 0

                For ii As Integer = 0 To 3
                    For jj As Integer = 0 To 3
                        iDistance = (imcSelectedRefPoints(ii).x - mcNearBitmapRefPoints(jj).x) ^ 2 + (imcSelectedRefPoints(ii).y - mcNearBitmapRefPoints(jj).y) ^ 2
                        If iMinDistance > iDistance Then
                            iMinDistance = iDistance
                            iSelectedMinRefPoint = ii
                            iNearMinRefPoint = jj
                        End If
                    Next
                Next

                ' The first candidate is taken as the nearest so far. Later candidates replace it
                ' only when strictly closer.
                If mcNearestBitmap Is Nothing Then
                    mcNearestBitmap = mcNearBitmap
                    dNearestDistance = iMinDistance
                    iSelectedRefPoint = iSelectedMinRefPoint
                    iNearRefPoint = iNearMinRefPoint
                ElseIf dNearestDistance > iMinDistance Then
                    mcNearestBitmap = mcNearBitmap
                    dNearestDistance = iMinDistance
                    iSelectedRefPoint = iSelectedMinRefPoint
                    iNearRefPoint = iNearMinRefPoint
                End If

            Next

            ' A match is rejected when it is too far away compared with the tile's own size. For
            ' example, if points 0 and 2 differ by 200 in x and 100 in y, the limit is 50000/20 =
            ' 2500, so matching points must lie within 50 units. With no other tiles, the nearest
            ' distance stays 0 and Nothing is returned anyway.
            If (dNearestDistance > ((imcSelectedRefPoints(0).x - imcSelectedRefPoints(2).x) ^ 2 + (imcSelectedRefPoints(0).y - imcSelectedRefPoints(2).y) ^ 2) / 20) Then
                mcNearestBitmap = Nothing
            End If
        End If

        Return mcNearestBitmap

    End Function

#End Region 'Private Functions
End Class
