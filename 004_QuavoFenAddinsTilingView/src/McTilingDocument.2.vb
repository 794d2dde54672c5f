' Holds a tiling document's display options and document-interface members, saves and restores
' image layouts for undo, and reacts to events from the graphics overlay. The overlay handlers
' turn selecting, moving, resizing and deleting image frames into a recorded command, a labelled
' Push, a Backup and an ImagesChanged event, and that event then refreshes the column and row
' counts. m_bInit, set by BeginInit and cleared by EndInit, is state the handlers share. While it
' is set, every overlay handler does nothing, apart from the timer stop in ObjectMoved. Code that
' moves or removes frames itself, such as Restore or the resize and alignment commits, sets it
' first so those changes do not record themselves again. Backup saves a copy of each frame's
' McUserData under its key, and Restore matches the live frames against such a copy.
Option Explicit On

Imports QuavoFen.IQL.Align
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.Utilities.Interop
Imports QuavoFen.Utilities.SystemEx
Imports QuavoFen.IQL.Sets
Imports System.ComponentModel
Imports System.Math
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Filters.LargeScale

Imports Core = QuavoFen.IQL.Application
Imports Displays = QuavoFen.IQL.Display.Viewer
Imports QuavoFen.Ribbon.Adjust
Imports System.Windows.Forms
Imports System.Drawing
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Operators

Partial Public Class McTilingDocument
    Implements ISupportInitialize, IMcDocument, IMcUndoable

    Public Event PropertyChanged As IMcDocument.PropertyChangedEventHandler Implements IMcDocument.PropertyChanged

    ''' <summary>
    ''' Raises BackgroundChanged only when the colour actually differs, so setting the same colour
    ''' twice notifies listeners once.
    ''' </summary>
    Public Property Background As System.Drawing.Color
        Get
            Return m_cBackground
        End Get
        Set(ByVal value As System.Drawing.Color)
            If m_cBackground <> value Then
                m_cBackground = value

                RaiseEvent BackgroundChanged(Me)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter has no equality check. Each assignment converts the font to a COM font for every
    ''' bitmap label and raises FontChanged, even when the same font is assigned again.
    ''' </summary>
    Public Property Font As System.Drawing.Font

        Get
            Return m_Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            m_Font = value

            Dim obj As McGraphObj

            For Each obj In GetGraphObjBitmaps()
                ' Each label object is expected to support IMcGraphObjText2; the DirectCast throws
                ' InvalidCastException for a label that does not.
                Dim gridText As IMcGraphObjText2 = DirectCast(obj.LabelObject, IMcGraphObjText2)
                gridText.Font = McCOMFontSupport.GetCOMFont(m_Font)
            Next obj
            RaiseEvent FontChanged(Me)
        End Set
    End Property

    ''' <summary>
    ''' Like Font, this pushes the colour to every label and raises FontChanged on each assignment,
    ''' whether or not the value changed.
    ''' </summary>
    Public Property FontColor As System.Drawing.Color
        Get
            Return Me.m_FontColor
        End Get

        Set(ByVal value As System.Drawing.Color)
            m_FontColor = value
            Dim obj As McGraphObj

            For Each obj In GetGraphObjBitmaps()
                Dim gridText As IMcGraphObjText2 = DirectCast(obj.LabelObject, IMcGraphObjText2)
                ' Labels take an OLE colour integer rather than a System.Drawing.Color, so
                ' ColorTranslator.ToOle converts it first.
                gridText.TextColor = ColorTranslator.ToOle(m_FontColor)
            Next obj
            RaiseEvent FontChanged(Me)
        End Set
    End Property

    ''' <summary>
    ''' Shadow is stored as one bit of the label's control flags; it also raises FontChanged, so
    ''' listeners treat it as a font change.
    ''' </summary>
    Public Property FontShadow As Boolean
        Get
            Return m_FontShadow
        End Get
        Set(ByVal value As Boolean)
            m_FontShadow = value

            Dim obj As McGraphObj

            For Each obj In GetGraphObjBitmaps()
                Dim gridText As IMcGraphObjTextEx = DirectCast(obj.LabelObject, IMcGraphObjTextEx)
                ' Sets or clears the shadow flag on every label, following FontShadow.
                gridText.TextControlFlags(mcGraphObjTextControlFlags.mcGraphObjTextCtrlShadow) =
                    CType(IIf(m_FontShadow, mcGraphObjTextControlFlags.mcGraphObjTextCtrlShadow,
                             CType(0, mcGraphObjTextControlFlags)), mcGraphObjTextControlFlags)
            Next obj
            RaiseEvent FontChanged(Me)
        End Set
    End Property

    ''' <summary>
    ''' This setter and the three below raise OptionsChanged only when the stored value really
    ''' changes.
    ''' </summary>
    Public Property TilingResultType As eTilingResultType
        Get
            Return m_TilingResultType
        End Get

        Set(ByVal value As eTilingResultType)
            If m_TilingResultType <> value Then
                m_TilingResultType = value
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property BlendingMethod As mcTileStitchingMethod
        Get
            Return m_mcBlendingMethod
        End Get

        Set(ByVal value As mcTileStitchingMethod)
            If m_mcBlendingMethod <> value Then
                m_mcBlendingMethod = value
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property BackgroundImageType As eBackImageType
        Get
            Return m_BackImageType
        End Get

        Set(ByVal value As eBackImageType)
            If m_BackImageType <> value Then
                m_BackImageType = value
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property BackgroundSmoothing As Integer
        Get
            Return m_BackSmoothing
        End Get

        Set(ByVal Value As Integer)
            If m_BackSmoothing <> Value Then
                m_BackSmoothing = Value
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    ''' <summary>
    ''' While m_bInit is True, the overlay event handlers in this class skip their undo and
    ''' notification work.
    ''' </summary>
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        m_bInit = True
    End Sub

    ''' <summary>
    ''' Clears the flag unconditionally, so BeginInit/EndInit pairs do not nest: an inner EndInit
    ''' re-enables the handlers even inside an outer pair.
    ''' </summary>
    Public Sub EndInit() Implements ISupportInitialize.EndInit
        m_bInit = False
    End Sub

    ''' <summary>
    ''' Exposes the document object itself as its data, matching GetData below.
    ''' </summary>
    Public ReadOnly Property Data As Object Implements IMcDocument.Data
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property DataType As mcDocumentType Implements IMcDocument.DataType
        Get
            Return CType(3, mcDocumentType)
        End Get
    End Property

    ''' <summary>
    ''' The description comes from the add-in's resources, so it follows the resource culture.
    ''' </summary>
    Public ReadOnly Property Description As String Implements IMcDocument.Description
        Get
            Return My.Resources.sTilingViewDocument
        End Get
    End Property

    Public ReadOnly Property DisplayName As String Implements IMcDocument.DisplayName
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property FileName As String Implements IMcDocument.FileName
        Get
            Return _filename
        End Get
    End Property

    ''' <summary>
    ''' Reports False whatever has happened, and the setter discards the value, so the host never
    ''' sees this document as modified.
    ''' </summary>
    Public Property Modified As Boolean Implements IMcDocument.Modified
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public ReadOnly Property Name As String Implements IMcDocument.Name
        Get
            Return "McTilingDocument"
        End Get
    End Property

    Public Sub OnBeforeClose(ByRef Cancel As Boolean) Implements IMcDocument.OnBeforeClose
    End Sub

    ''' <summary>
    ''' Settings are saved before teardown begins, while the fields they may read are still set.
    ''' </summary>
    Public Sub OnClose() Implements IMcDocument.OnClose
        SaveSettings()
        ' Collects the bitmap list before the overlay field is cleared, while the overlay is still
        ' reachable through it.
        Dim bitmaps As ArrayList = GetGraphObjBitmapsAll()
        Dim mcOverlay As McGraphOverlay = m_mcGraphOverlay
        ' m_mcGraphOverlay is declared WithEvents (its handlers use Handles), so setting it to
        ' Nothing detaches them. Without this step, RemoveAll below would run
        ' ObjectAboutToBeDeleted for each frame, recording Delete commands and disposing UserData
        ' a second time.
        m_mcGraphOverlay = Nothing

        Dim obj As McGraphObj
        ' Each frame's McUserData is disposed and detached before the objects are removed, so
        ' nothing still refers to a disposed object.
        For Each obj In bitmaps
            DirectCast(obj.UserData, McUserData).Dispose()
            obj.UserData = Nothing
        Next obj

        ' Clears the active tool (empty names) before removing every overlay object.
        mcOverlay.SelectTool("", "", 0)
        mcOverlay.RemoveAll(False)
        mcOverlay = Nothing
        m_mcGOGroup = Nothing
        m_mcTempImage = Nothing
        m_BackgroundFrame = Nothing
        ' Flushes the undo stack before dropping the reference; UndoStack returns Nothing after
        ' this.
        m_mcUndoStack.Flush()
        m_mcUndoStack = Nothing
    End Sub

    Public Sub Reload() Implements IMcDocument.Reload
    End Sub

    Public Sub Save() Implements IMcDocument.Save
    End Sub

    Public Sub SaveAs(Optional ByVal filename As String = "") Implements IMcDocument.SaveAs
    End Sub

    Public ReadOnly Property UndoStack As McUndoStack Implements IMcDocument.UndoStack
        Get
            Return m_mcUndoStack
        End Get
    End Property

    Public ReadOnly Property DataProvider As IMcDataProvider Implements IMcDocument.DataProvider
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Matches on the exact runtime type only. Asking for a base type such as GetType(Object), or
    ''' for any other type, returns Nothing, and parms is ignored.
    ''' </summary>
    Public Function GetData(ByVal [type] As System.Type, ByVal parms As Dictionary(Of String, Object)) As Object Implements IMcDocument.GetData
        If [type].Equals(Me.GetType()) Then
            Return Me
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' No document flags are set.
    ''' </summary>
    Public ReadOnly Property Flags As mcDocumentFlags Implements IMcDocument.Flags
        Get
            Return CType(0, mcDocumentFlags)
        End Get
    End Property

    ''' <summary>
    ''' Builds a snapshot of the layout for the undo stack. For each bitmap, Update(obj) first
    ''' copies the object's current state into its McUserData, and a clone is stored so later edits
    ''' do not change the snapshot. Keys must be unique: Dictionary.Add throws ArgumentException if
    ''' two bitmaps share a key.
    ''' </summary>
    Public Sub Backup(ByRef BackupTo As Object, ByRef Context As Object, ByVal StateID As Integer, ByRef Operation As Integer, ByVal IsUndoState As Integer) Implements IMcUndoable.Backup
        Dim backupData As New Dictionary(Of String, McUserData)
        Dim userData As McUserData
        Dim obj As McGraphObj

        For Each obj In GetGraphObjBitmaps()
            userData = DirectCast(obj.UserData, McUserData)
            userData.Update(obj)
            backupData.Add(userData.Key, DirectCast(userData.Clone(), McUserData))
        Next obj

        BackupTo = backupData
    End Sub

    ''' <summary>
    ''' Matches the live frames to a Backup snapshot by key. A frame whose key is in the snapshot
    ''' gets its selection and corner handles 1 and 5 back. A frame whose key is missing is removed.
    ''' A key with no live frame is added as a new bitmap. For example, if the live frames are A, B
    ''' and C and the snapshot holds A, C and D, then A and C are repositioned, B is removed and D
    ''' is added.
    ''' </summary>
    Public Sub Restore(ByVal RestoreFrom As Object, ByVal Context As Object, ByVal StateID As Integer, ByVal Operation As Integer, ByVal IsUndoState As Integer) Implements IMcUndoable.Restore
        Dim addKeys, removeObjects As ArrayList
        Dim backupData As Dictionary(Of String, McUserData) = DirectCast(RestoreFrom, Dictionary(Of String, McUserData))
        ' Starts with every snapshot key as "to add" and strikes out each key that matches an
        ' existing frame, so the keys left over are the bitmaps to recreate.
        addKeys = New ArrayList(backupData.Keys)
        removeObjects = New ArrayList()

        ' Suppresses the overlay handlers so the SetHandle, MoveToFront and Remove calls below do
        ' not record new undo commands or dispose UserData through ObjectAboutToBeDeleted.
        BeginInit()

        Dim userData As McUserData
        Dim key As String
        Dim obj, removeObj As McGraphObj

        For Each obj In GetGraphObjBitmaps()
            key = DirectCast(obj.UserData, McUserData).Key
            If backupData.ContainsKey(key) Then
                userData = backupData(key)
                obj.Selected = userData.Selected
                If userData.Selected Then
                    ' A selected frame is brought to the front, as the ObjectSelected handler does
                    ' for interactive selection.
                    obj.Overlay.MoveToFront(obj)
                End If
                obj.SetHandle(1, userData.X1, userData.Y1, False, False)
                obj.SetHandle(5, userData.X5, userData.Y5, False, False)
                addKeys.Remove(key)
            Else
                removeObjects.Add(obj)
            End If
        Next obj

        ' Removal happens after the walk ends, so every frame is checked against the snapshot
        ' before any is taken out.
        For Each removeObj In removeObjects
            ' UserData is disposed and cleared here because the delete handler, which normally
            ' does it, is suppressed by m_bInit.
            DirectCast(removeObj.UserData, McUserData).Dispose()
            removeObj.UserData = Nothing
            m_mcGOGroup.Ungroup(removeObj)
            removeObj.Remove(False)
        Next removeObj

        For Each key In addKeys
            ' A clone is added, so the snapshot keeps its own instance and the same undo state can
            ' be restored again.
            userData = DirectCast(backupData(key).Clone(), McUserData)
            AddBitmap(userData)
        Next key

        ' An ROI rectangle is meaningless once no bitmaps remain, so it is removed along with its
        ' reference.
        If m_mcROIRect IsNot Nothing AndAlso BitmapCount = 0 Then
            m_mcROIRect.Remove(True)
            m_mcROIRect = Nothing
        End If
        ROIMode = False

        EndInit()
        ' Passes True so listeners may auto-zoom after an undo or redo; the ImagesChanged handler
        ' below also recounts columns and rows.
        RaiseEvent ImagesChanged(Me, True)
    End Sub

    ''' <summary>
    ''' Handles frames and the ROI rectangle differently. Deleting a frame records a Delete command,
    ''' frees its image data and saves an undo state. Deleting the ROI rectangle clears the stored
    ''' reference.
    ''' </summary>
    Private Sub m_mcGraphOverlay_ObjectAboutToBeDeleted(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj) Handles m_mcGraphOverlay.ObjectAboutToBeDeleted
        If Not m_bInit Then
            If IsFrameObject([Object], True) Then
                Dim mcDeleteCommand As Delete = Delete.CreateFrom(Me, [Object])
                ' The command is recorded before UserData is disposed, while the frame's data can
                ' still be read.
                mcDeleteCommand.Record()
                mcDeleteCommand = Nothing

                ' Delete deleted image to prevent memory leak
                DirectCast([Object].UserData, McUserData).Dispose()
                [Object].UserData = Nothing

                Push(My.Resources.sDeleteImage)
                Backup()
                RaiseEvent ImagesChanged(Me, False)
            ElseIf TypeOf [Object] Is McGraphObjRect AndAlso [Object] Is m_mcROIRect Then
                m_mcROIRect = Nothing
                If ROIMode Then
                    ' Assigns ROIMode its current value again so its setter runs with the
                    ' rectangle reference now cleared; otherwise only OptionsChanged is raised.
                    ROIMode = True
                Else
                    RaiseEvent OptionsChanged(Me)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' While ROI mode is on, a newly drawn rectangle that is not a frame becomes the ROI rectangle.
    ''' Reassigning ROIMode lets its setter see the new rectangle.
    ''' </summary>
    Private Sub m_mcGraphOverlay_ObjectCreated(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj) Handles m_mcGraphOverlay.ObjectCreated

        If Not m_bInit AndAlso Not IsFrameObject([Object], False) Then
            If TypeOf [Object] Is McGraphObjRect AndAlso ROIMode Then
                m_mcROIRect = CType([Object], McGraphObjRect)
                m_mcROIRect.Layer = 5
                ROIMode = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' While images are being picked for stitching order, deselections are not recorded, so picking
    ''' images does not fill the undo stack.
    ''' </summary>
    Private Sub m_mcGraphOverlay_ObjectDeselected(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj, ByVal SelectedIndex As Integer) Handles m_mcGraphOverlay.ObjectDeselected
        If Not m_bInit Then
            If IsFrameObject([Object], False) Then
                If Not m_bWaitingStitchingOrder Then
                    Dim mcSelectCommand As SelectImage = SelectImage.CreateFrom(Me, [Object])
                    mcSelectCommand.Record()
                    mcSelectCommand = Nothing

                    Push(My.Resources.sImageDeselected)
                    Backup()
                    RaiseEvent ImagesChanged(Me, False)
                End If
            ElseIf TypeOf [Object] Is McGraphObjRect AndAlso [Object] Is m_mcROIRect Then
                ' Deselecting the ROI rectangle turns ROI mode off.
                ROIMode = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs while a frame is dragged and only when exactly one object is selected and the overlay
    ''' holds more than one. It finds a neighbouring bitmap and shows where the frame would attach.
    ''' </summary>
    Private Sub m_mcGraphOverlay_ObjectDragged(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj) Handles m_mcGraphOverlay.ObjectDragged
        Dim iNearRefPoint, iSelectedRefPoint As Integer

        If Not m_bInit Then
            If IsFrameObject([Object], False) Then
                Dim mcNearBitmap As McGraphObj
                Dim mcSelectedBitmap As McGraphObj = [Object]
                mcNearBitmap = Nothing

                If m_mcGraphOverlay.SelectedCount = 1 And m_mcGraphOverlay.Count > 1 Then
                    ' Snap-to-edge searches neighbours in eight directions. Pattern matching
                    ' searches four, unless free stitching is on, in which case the work is handed
                    ' to DelayedStitching.
                    If m_mcStitchingMode = McStitchingMode.mcstSnapToEdge Then
                        mcNearBitmap = GetNearBitmap8Ways(mcSelectedBitmap, iSelectedRefPoint, iNearRefPoint)
                        SetSnapToEdgeRect(mcSelectedBitmap, iSelectedRefPoint, mcNearBitmap, iNearRefPoint)
                    ElseIf m_mcStitchingMode = McStitchingMode.mcstPatternMatching Then
                        If m_mcFreeStitching Then
                            DelayedStitching(mcSelectedBitmap)
                        Else
                            mcNearBitmap = GetNearBitmap4Ways(mcSelectedBitmap, iSelectedRefPoint, iNearRefPoint)
                            SetPatternMatchingRect(mcSelectedBitmap, iSelectedRefPoint, mcNearBitmap, iNearRefPoint)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' With aspect ratio locked, a resize drag does not change the frame directly. It draws a green
    ''' preview rectangle whose size keeps the image's width-to-height ratio, and ObjectHandleMoved
    ''' later applies it.
    ''' </summary>
    Private Sub m_mcGraphOverlay_ObjectHandleDragged(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj, ByVal Handle As Integer) Handles m_mcGraphOverlay.ObjectHandleDragged
        Dim iDeltaX, iDeltaY, iWidth, iHeight As Integer
        Dim imageSize As LONGPOINT
        Dim points(3) As LONGPOINT

        If Not m_bInit Then
            If IsFrameObject([Object], False) Then
                If m_bAllowResize And m_bAspectRatio And m_mcGraphOverlay.SelectedCount = 1 Then
                    [Object].GetPoints(-1, points)

                    Dim mcImage As McImage = DirectCast([Object].UserData, McUserData).Image
                    imageSize.x = mcImage.Width
                    imageSize.y = mcImage.Height
                    mcImage = Nothing

                    ' Handles 1, 3, 4, 5, 7 and 8 keep the dragged width and set the height from
                    ' it; 2 and 6 keep the height and set the width. Either way the change is
                    ' split evenly between opposite sides. Example: a 400×300 image dragged to
                    ' width 200 and height 100 gives iHeight = 150 and iDeltaY = 50, so the top
                    ' moves up by 25 and the bottom down by 25.
                    Select Case Handle
                        Case 1, 3, 4, 5, 7, 8
                            iWidth = points(1).x - points(0).x
                            iHeight = CInt(iWidth * imageSize.y / imageSize.x)
                            iDeltaY = iHeight - (points(3).y - points(0).y)
                            points(0).y -= iDeltaY / 2
                            points(2).y += iDeltaY / 2
                        Case 2, 6
                            iHeight = points(0).y - points(3).y
                            iWidth = CInt(iHeight * imageSize.x / imageSize.y)
                            iDeltaX = iWidth - (points(0).x - points(1).x)
                            points(0).x += iDeltaX / 2
                            points(2).x -= iDeltaX / 2
                    End Select

                    ' The preview rectangle is created once on the first handle drag and reused
                    ' until the handle is released.
                    If m_mcGORResize Is Nothing Then
                        m_mcGORResize = CType(m_mcGraphOverlay.Add("McGraphObjRect", 0, True), McGraphObjRect)
                        m_mcGORResize.Style(CType(-1, mcGraphObjStyle)) = m_mcGORResize.Style(CType(-1, mcGraphObjStyle)) And Not CType(&H1000, mcGraphObjStyle)
                        m_mcGORResize.Style(CType(-1, mcGraphObjStyle)) = m_mcGORResize.Style(CType(-1, mcGraphObjStyle)) And Not CType(&H100, mcGraphObjStyle)
                        m_mcGORResize.FillStyle = CType(0, mcGraphObjFillStyle)
                        m_mcGORResize.BorderColor = RGB(0, 255, 0)
                        m_mcGORResize.NotifyCreationComplete()
                    End If

                    ' Points 0 and 2 are the opposite corners that the size arithmetic above works
                    ' from; they are written to handles 1 and 5 of the preview.
                    m_mcGORResize.SetHandle(1, points(0).x, points(0).y, False, False)
                    m_mcGORResize.SetHandle(5, points(2).x, points(2).y, False, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when a resize ends. If a preview exists, its corners are copied onto the frame and the
    ''' preview is discarded. Then the resize is recorded for undo.
    ''' </summary>
    Private Sub m_mcGraphOverlay_ObjectHandleMoved(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj, ByVal Handle As Integer) Handles m_mcGraphOverlay.ObjectHandleMoved
        Dim x, y As Long

        If Not m_bInit Then
            If IsFrameObject([Object], False) Then
                If m_mcGORResize IsNot Nothing Then
                    ' Guards the two SetHandle calls so that changing the frame here does not
                    ' start the overlay handlers again.
                    BeginInit()
                    m_mcGORResize.GetHandle(1, x, y)
                    [Object].SetHandle(1, x, y, False, False)
                    m_mcGORResize.GetHandle(5, x, y)
                    [Object].SetHandle(5, x, y, False, False)
                    EndInit()

                    m_mcGORResize.Remove(False)
                    m_mcGORResize = Nothing
                End If

                Dim mcMoveCommand As MoveImage = MoveImage.CerateFrom(Me, [Object])
                mcMoveCommand.Record()
                mcMoveCommand = Nothing

                Push(My.Resources.sImageResized)
                Backup()
                RaiseEvent ImagesChanged(Me, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The stitching timer is stopped before the m_bInit check, so a pending delayed stitch is
    ''' cancelled even during programmatic moves.
    ''' </summary>
    Private Sub m_mcGraphOverlay_ObjectMoved(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj) Handles m_mcGraphOverlay.ObjectMoved
        If m_StitchingTimer IsNot Nothing Then
            m_StitchingTimer.Stop()
        End If

        Dim x, y As Long

        If Not m_bInit Then
            If IsFrameObject([Object], False) Then
                If m_mcOffsetCalculator IsNot Nothing Then
                    ' The Done handler is detached before the thread is aborted, so a calculation
                    ' that finishes late cannot place a pattern-matching rectangle for a move that
                    ' has already ended.
                    RemoveHandler m_mcOffsetCalculator.Done, AddressOf McOffsetCalculator_Done
                    If m_OffsetCalculatorThread.IsAlive Then
                        m_OffsetCalculatorThread.Abort()
                    End If
                    m_mcOffsetCalculator = Nothing
                End If
                RemovePatternMatchingArea()

                ' If pattern matching produced an alignment rectangle, the dropped frame is
                ' snapped to its corners and the rectangle is removed, with the handlers
                ' suppressed so the snap is not recorded as a separate move.
                If m_mcGORAlignment IsNot Nothing Then
                    BeginInit()
                    m_mcGORAlignment.GetHandle(1, x, y)
                    [Object].SetHandle(1, x, y, False, False)
                    m_mcGORAlignment.GetHandle(5, x, y)
                    [Object].SetHandle(5, x, y, False, False)
                    RemovePatternMatchingRect()
                    EndInit()
                End If

                Dim mcMoveCommand As MoveImage = MoveImage.CerateFrom(Me, [Object])
                mcMoveCommand.Record()
                mcMoveCommand = Nothing

                Push(My.Resources.sImageMoved)
                Backup()
                RaiseEvent ImagesChanged(Me, False)
            End If
        End If
    End Sub

    Private Sub m_mcGraphOverlay_ObjectSelected(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj) Handles m_mcGraphOverlay.ObjectSelected
        Dim obj As McGraphObj

        If Not m_bInit Then
            If IsFrameObject([Object], False) Then
                ' In stitching-order mode each click numbers the picked frame. On the first pick
                ' every frame is reset to -1, so frames left unpicked stay at -1. Picking A, then
                ' B, then C gives 0, 1 and 2.
                If m_bWaitingStitchingOrder Then
                    If m_iStitchingOrder = 0 Then
                        For Each obj In GetGraphObjBitmaps()
                            DirectCast(obj.UserData, McUserData).StitchingOrder = -1
                        Next obj
                    End If
                    DirectCast([Object].UserData, McUserData).StitchingOrder = m_iStitchingOrder
                    UpdateStitchingOrderPolyline()
                    m_iStitchingOrder += 1
                Else
                    Dim mcSelectCommand As SelectImage = SelectImage.CreateFrom(Me, [Object])
                    mcSelectCommand.Record()
                    mcSelectCommand = Nothing

                    ' An ordinary selection brings the frame to the front before the undo state is
                    ' saved, so the backup records it as the top frame.
                    m_mcGraphOverlay.MoveToFront([Object])
                    Push(My.Resources.sImageSelected)
                    Backup()
                    RaiseEvent ImagesChanged(Me, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when an offset calculation finishes. It detaches itself and clears the stored
    ''' calculator so ObjectMoved will not try to cancel it. On success it places the matching
    ''' rectangle using the computed X and Y offsets.
    ''' </summary>
    Private Sub McOffsetCalculator_Done(ByVal sender As McOffsetCalculator, ByVal bResult As Boolean, ByVal mcSelectedBitmap As McGraphObj, ByVal iSelectedRefPoint As Integer, ByVal mcNearBitmap As McGraphObj, ByVal iNearRefPoint As Integer, ByVal iOffsetX As Integer, ByVal iOffsetY As Integer)
        RemoveHandler sender.Done, AddressOf McOffsetCalculator_Done
        m_mcOffsetCalculator = Nothing
        RemovePatternMatchingArea()
        If bResult Then
            SetPatternMatchingRect(mcSelectedBitmap, iSelectedRefPoint, mcNearBitmap, iNearRefPoint, iOffsetX, iOffsetY)
        End If
    End Sub

    ''' <summary>
    ''' Every ImagesChanged raise, including those from Restore and Align, refreshes the column and
    ''' row counts.
    ''' </summary>
    Private Sub McTilingDocument_ImagesChanged(ByVal sender As McTilingDocument, ByVal autoZoom As Boolean) Handles Me.ImagesChanged
        UpdateColumnsRowsCount()
    End Sub

    ''' <summary>
    ''' Lays out the frames using the current align mode. If the mode matches none of the cases, no
    ''' layout runs, but the state is still backed up and ImagesChanged is still raised.
    ''' </summary>
    Public Sub Align(ByVal bAutoZoom As Boolean)
        Select Case m_mcAlignMode
            Case McAlignMode.mcaiCascade
                AlignCascade()
            Case McAlignMode.mcaiHeightDecreasing
                AlignHDecreasing()
            Case McAlignMode.mcaiHeightIncreasing
                AlignHIncreasing()
            Case McAlignMode.mcaiXYZ
                AlignXYZ()
            Case McAlignMode.mcaiColumns
                AlignColumn()
            Case McAlignMode.mcaiRows
                AlignRow()
        End Select
        Backup()
        RaiseEvent ImagesChanged(Me, bAutoZoom)
    End Sub
End Class
