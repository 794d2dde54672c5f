' Helpers shared by the image viewers. The 3D and ND windows are created by loading their
' assemblies at run time, and each window's activation event is wired to a parent slicer view
' through reflection. The image's AOI is saved and restored around the 3D window's construction.
' The module also builds frame tooltips, styles viewer borders, queries and pauses playback across
' synchronized windows, exchanges frame rates between a view and image properties, picks the
' default viewer name, and maps a time index to a composite frame index. A handler attached by
' CreateMcWindow3D is detached by RemoveActivate3DHandler with the same parent, which rebuilds an
' equal delegate.
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine

Public Module Globals

    Public Const sAdvSeqToolbar As String = "AdvSeqToolbar"

    ''' <summary>
    ''' Tri-state cache: -1 means not yet checked; GetDefaultViewer sets it to 0 or 1 on its first
    ''' call and reuses that value for the rest of the process.
    ''' </summary>
    Private _isAdvanced3D As Integer = -1

    'Used to avoid compile dependency (could be removed either ND or Volume file)
    Public Function CreateMcWindow3D(ByVal App As QuavoFen.IQL.Application.McApplication, ByVal Document As QuavoFen.IQL.Application.IMcDocument, Optional ByVal Parent As McSlicerView = Nothing, Optional bColorCompositeView As Boolean = True) As Object
        ' Declared outside the Try so the Catch can still write the saved AOI back if loading or
        ' construction fails.
        Dim thisImage As McImage = Nothing
        Dim oldAOI As QuavoFen.IQL.Features.McRegions = Nothing
        Try
            ' If the DLL is missing, LoadFrom throws, and the Catch turns that into a Nothing
            ' result.
            Dim file As String = My.Application.Info.DirectoryPath + "\" + "QuavoFen.Viewers.Volume.dll"
            Dim A As Reflection.Assembly = Reflection.Assembly.LoadFrom(file)
            ' The argument order must match a McWindow3D constructor taking application, document,
            ' composite flag and parent; CreateInstance picks the constructor from these values.
            Dim par() As Object = New Object() {App, Document, bColorCompositeView, Parent}

            'Since we create a volume new windows all AOIs are cleared
            'Windows 3D requires grayscale images so before AOI is cleared we must backup all information related
            'so we can restore the AOI 
            thisImage = TryCast(Document.Data, McImage)
            If Not thisImage Is Nothing Then
                ' BackupAOI clears the live AOI and returns a copy, or Nothing when the image had
                ' no regions.
                oldAOI = BackupAOI(thisImage)
            End If

            ' The type name is matched case-insensitively; an exception thrown by the constructor
            ' lands in the Catch below.
            Dim obj As Object = A.CreateInstance("QuavoFen.Viewers.Volume.McWindow3D", True, Reflection.BindingFlags.CreateInstance, Nothing, par, Nothing, Nothing)

            If Not thisImage Is Nothing Then
                RestoreAOI(thisImage, oldAOI)
                ' Clearing the copy stops a second restore if the event wiring below throws.
                oldAOI = Nothing
            End If

            If Not obj Is Nothing AndAlso Not Parent Is Nothing Then
                Dim Tp As Type
                Dim Ev As EventInfo
                Dim Mthd As MethodInfo
                Dim del As [Delegate]

                Tp = obj.GetType
                Ev = Tp.GetEvent("ActivateView3D")
                Mthd = Ev.GetAddMethod()
                ' Parent's runtime type must have a non-public instance method with this name and
                ' a signature that fits the event's handler type, otherwise CreateDelegate throws.
                del = [Delegate].CreateDelegate(Ev.EventHandlerType, Parent, Parent.GetType().GetMethod("McWindow3D1_ActivateView3D", BindingFlags.NonPublic Or BindingFlags.Instance))
                Dim add As [Delegate]() = New [Delegate]() {del}
                ' Calling the event's add accessor does what AddHandler would do, without a
                ' compile-time reference to the Volume assembly.
                Mthd.Invoke(obj, add)
            End If
            Return obj
        Catch ex As Exception
            ' On failure the saved regions go back onto the image, so it keeps its AOI even though
            ' no window was made.
            If Not thisImage Is Nothing Then
                RestoreAOI(thisImage, oldAOI)
            End If
        End Try
        ' Reached only through the Catch.
        Return Nothing
    End Function

    'Used to avoid compile dependency (could be removed either ND or Volume file)
    Public Function CreateMcWindowND(ByVal App As QuavoFen.IQL.Application.McApplication, ByVal Document As QuavoFen.IQL.Application.IMcDocument, Optional ByVal Parent As McSlicerView = Nothing, Optional bColorCompositeView As Boolean = True) As Object
        Try
            Dim file As String = My.Application.Info.DirectoryPath + "\" + "QuavoFen.Viewers.ND.dll"
            Dim A As Reflection.Assembly = Reflection.Assembly.LoadFrom(file)
            ' The ND constructor takes three arguments; Parent is used only for the event wiring
            ' below.
            Dim par() As Object = New Object() {App, Document, bColorCompositeView}
            Dim obj As Object = A.CreateInstance("QuavoFen.Viewers.ND.McWindowND", True, Reflection.BindingFlags.CreateInstance, Nothing, par, Nothing, Nothing)

            If Not obj Is Nothing AndAlso Not Parent Is Nothing Then
                Dim Tp As Type
                Dim Ev As EventInfo
                Dim Mthd As MethodInfo
                Dim del As [Delegate]

                Tp = obj.GetType
                Ev = Tp.GetEvent("ActivateViewND")
                Mthd = Ev.GetAddMethod()
                ' Same binding rule as the 3D case, with the ND event and handler names.
                del = [Delegate].CreateDelegate(Ev.EventHandlerType, Parent, Parent.GetType().GetMethod("McWindowND1_ActivateViewND", BindingFlags.NonPublic Or BindingFlags.Instance))
                Dim add As [Delegate]() = New [Delegate]() {del}
                Mthd.Invoke(obj, add)
            End If
            Return obj
        Catch ex As Exception
        End Try
        ' Any failure, including a missing DLL or handler method, ends here silently.
        Return Nothing
    End Function

    'Used to avoid compile dependency (could be removed either ND or Volume file)
    Public Sub RemoveActivate3DHandler(ByVal Obj3D As Object, ByVal Parent As McSlicerView)
        Try
            Dim add As [Delegate]()
            Dim del As [Delegate]
            Dim Tp As Type
            Dim Ev As EventInfo
            Dim Mthd As MethodInfo

            Tp = Obj3D.GetType
            Ev = Tp.GetEvent("ActivateView3D")
            ' Delegate equality compares target and method, so this new delegate matches the one
            ' CreateMcWindow3D added for the same Parent.
            del = [Delegate].CreateDelegate(Ev.EventHandlerType, Parent, Parent.GetType().GetMethod("McWindow3D1_ActivateView3D", BindingFlags.NonPublic Or BindingFlags.Instance))
            add = New [Delegate]() {del}
            Mthd = Ev.GetRemoveMethod()
            Mthd.Invoke(Obj3D, add)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Takes the image's AOI out and hands it back: the regions are copied into a new McRegions,
    ''' then the live AOI is reset.
    ''' </summary>
    Public Function BackupAOI(ByVal Image As QuavoFen.IQL.Engine.McImage) As QuavoFen.IQL.Features.McRegions
        Dim Regions As QuavoFen.IQL.Features.McRegions = Image.AOI

        ' An empty AOI is left as is and yields Nothing, which RestoreAOI treats as nothing to
        ' restore.
        If Regions.Count = 0 Then Return Nothing

        Dim oldAOI As New QuavoFen.IQL.Features.McRegions
        ' The copy is taken before the reset so that it keeps the regions.
        oldAOI.CopyFrom(Regions)

        Regions.Reset()

        Return oldAOI
    End Function

    ''' <summary>
    ''' Writes a saved AOI back into the image's existing regions object. Nothing and empty inputs
    ''' are no-ops, matching what BackupAOI returns for an image without an AOI.
    ''' </summary>
    Public Sub RestoreAOI(ByVal Image As QuavoFen.IQL.Engine.McImage, ByVal oldAOI As QuavoFen.IQL.Features.McRegions)
        If oldAOI Is Nothing Then Exit Sub
        If oldAOI.Count = 0 Then Exit Sub

        Dim Regions As QuavoFen.IQL.Features.McRegions = Image.AOI

        Regions.CopyFrom(oldAOI)
    End Sub

    ''' <summary>
    ''' The sign of Increment picks the mode. A negative value copies the previous-step control's
    ''' tooltip onto sender, a positive value copies the next-step control's, and zero builds a
    ''' frame tooltip with label, time and thumbnail.
    ''' </summary>
    Public Function SetFrameTooltip(ByVal image As McImage, ByVal iFrame As Integer, ByVal Increment As Integer, ByVal BodyText As String, ByVal mSuperTooltip As SuperTooltipContainer, ByVal sender As Object, Optional ContrNextStep As Object = Nothing, Optional ContrPrevStep As Object = Nothing) As Boolean
        If image Is Nothing Then Return False

        Dim sFrame As String
        Dim thisInfo As DevComponents.DotNetBar.SuperTooltipInfo = mSuperTooltip.SuperTooltip.GetSuperTooltip(sender)

        ' Gives sender a placeholder tooltip so the zero-increment branch always has an info
        ' object to fill.
        If thisInfo Is Nothing Then
            mSuperTooltip.AddSuperTooltip(sender, "DefName", Nothing, "FrameTooltip", "")
            thisInfo = mSuperTooltip.SuperTooltip.GetSuperTooltip(sender)
        End If

        If Increment < 0 Then
            If Not ContrPrevStep Is Nothing Then
                Dim supTooltip = mSuperTooltip.SuperTooltip.GetSuperTooltip(ContrPrevStep)
                ' Builds a new SuperTooltipInfo from the step control's fields instead of sharing
                ' its object with sender.
                mSuperTooltip.SuperTooltip.SetSuperTooltip(sender, New DevComponents.DotNetBar.SuperTooltipInfo(supTooltip.HeaderText,
                                                                                                             supTooltip.FooterText,
                                                                                                             supTooltip.BodyText,
                                                                                                             supTooltip.BodyImage,
                                                                                                             supTooltip.FooterImage,
                                                                                                             supTooltip.Color))
            End If

            ' The tooltip is re-shown only if one is already visible, so a hidden tooltip is never
            ' popped up.
            If mSuperTooltip.SuperTooltip.IsTooltipVisible Then
                mSuperTooltip.SuperTooltip.ShowTooltip(sender)
            End If
        ElseIf Increment > 0 Then
            If Not ContrNextStep Is Nothing Then
                Dim supTooltip = mSuperTooltip.SuperTooltip.GetSuperTooltip(ContrNextStep)
                mSuperTooltip.SuperTooltip.SetSuperTooltip(sender, New DevComponents.DotNetBar.SuperTooltipInfo(supTooltip.HeaderText,
                                                                                                             supTooltip.FooterText,
                                                                                                             supTooltip.BodyText,
                                                                                                             supTooltip.BodyImage,
                                                                                                             supTooltip.FooterImage,
                                                                                                             supTooltip.Color))
            End If

            If mSuperTooltip.SuperTooltip.IsTooltipVisible Then
                mSuperTooltip.SuperTooltip.ShowTooltip(sender)
            End If
        Else
            ' The label is one-based: iFrame 0 shows the frame resource text followed by " 1".
            sFrame = My.Resources.sFrame + " " + (iFrame + 1).ToString

            ' HeaderText holds the label of the last built frame, so repeated calls for the same
            ' frame skip rebuilding the thumbnail.
            If thisInfo.HeaderText = sFrame Then
                Exit Function
            End If

            ' The body starts with the bold label and an open paragraph; the closing tag is
            ' appended only when the frame index is valid.
            thisInfo.BodyText = "<b>" + sFrame + "</b>" + "<br/>" + "<p padding=""3,2,3,1"">"

            ' For an out-of-range index the body keeps just the label and HeaderText is not
            ' updated, so the next call rebuilds it.
            If iFrame >= 0 AndAlso image.FrameCount > iFrame Then

                If BodyText.Length = 0 Then
                    ' When the caller passes no body text, it defaults to the frame's timestamp in
                    ' local time.
                    BodyText = "<b>" + My.Resources.sFrameTime + ": </b>" + "<br/>" + QuavoFen.Controls.Common.Vb.Common.FormatTime(image.Frame(iFrame).Date.ToLocalTime) + "<br/>"
                End If

                thisInfo.BodyText += BodyText

                thisInfo.BodyText += "</p>"

                Dim img As System.Drawing.Image = QuavoFen.Controls.Common.Vb.Common.GetImageThumbnail(image, iFrame, False)
                thisInfo.BodyImage = img
                ' Records the label for the check above; the header is hidden because the label is
                ' already shown in the body.
                thisInfo.HeaderText = sFrame
                thisInfo.HeaderVisible = False
                mSuperTooltip.SuperTooltip.CheckTooltipPosition = True
                mSuperTooltip.SuperTooltip.PositionBelowControl = True

                If mSuperTooltip.SuperTooltip.IsTooltipVisible Then
                    mSuperTooltip.SuperTooltip.ShowTooltip(sender)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Fills the viewer background with the scheme's no-image color, converted to OLE form, and
    ''' gives the display a constant border style.
    ''' </summary>
    Public Sub SetViewerBorder(ByVal app As McApplication, ByVal AxView As QuavoFen.IQL.Display.AxViewer.AxMcView)
        AxView.Display.FillColors(QuavoFen.IQL.Display.Viewer.mcWhichFillColors.mcColorsFill) = ColorTranslator.ToOle(app.ColorScheme.PreferredColors(McColorScheme.McPreferredColors.ColorScheme_NoImageRect))
        Dim dx As QuavoFen.IQL.Display.Viewer.IMcDisplayEx = AxView.Display
        dx.CommandData = QuavoFen.IQL.Display.Viewer.McDisplayexBorderStyle.displayExBorderStyleConstant
        ' CommandData must be set first, because applying the flags to the display uses the border
        ' style already stored there.
        dx.set_CommandFlags(QuavoFen.IQL.Display.Viewer.mcDisplayExCommandFlags.mcDisplayExCommandFlagNone, QuavoFen.IQL.Display.Viewer.mcDisplayExCommandFlags.mcDisplayExCommandFlagApplyToDisplay)
    End Sub

    Public Function IsViewPlaying(ByVal axView As QuavoFen.IQL.Display.AxViewer.AxMcView, ByVal bForwElseBack As Boolean) As Boolean
        ' Unwraps the ActiveX host to its McView; the cast throws if the control is not an McView.
        Dim viewer = CType(axView.GetOcx, QuavoFen.IQL.Display.Viewer.McView)
        Return IsViewPlaying(viewer, bForwElseBack)
    End Function

    ''' <summary>
    ''' True when the view itself plays in the requested direction (forward if bForwElseBack,
    ''' otherwise backward), or when any window in its sync list does.
    ''' </summary>
    Public Function IsViewPlaying(ByVal view As QuavoFen.IQL.Display.Viewer.McView, ByVal bForwElseBack As Boolean) As Boolean
        Dim ret As Boolean = False

        If view Is Nothing Then Return ret
        ret = (view.SequenceDirection = IIf(bForwElseBack, QuavoFen.IQL.Display.Viewer.McSequenceDirection.displaySequenceForwardIter, QuavoFen.IQL.Display.Viewer.McSequenceDirection.displaySequenceBackwardIter))
        If ret = True Then Return ret

        Dim win As QuavoFen.IQL.Application.McWindow
        Dim wins As QuavoFen.IQL.Application.McWindows
        wins = QuavoFen.IQL.Application.McApplication.ThisApplication.Windows
        win = wins(view)

        If win Is Nothing Then Return False
        ' Synced windows are checked only when the window is locked and the lock options are
        ' nonzero.
        If wins.SyncManager.IsWindowLocked(win) AndAlso wins.SyncManager.LockOptions <> 0 Then
            Dim sync As QuavoFen.IQL.Application.McSyncList = wins.SyncManager.GetSyncList(win)
            For Each win2 As McWindow In sync.Items
                ' Stops at the first synced image view that plays in the requested direction.
                If Not win2.ImageView Is Nothing AndAlso win2.ImageView.SequenceDirection = IIf(bForwElseBack, QuavoFen.IQL.Display.Viewer.McSequenceDirection.displaySequenceForwardIter, QuavoFen.IQL.Display.Viewer.McSequenceDirection.displaySequenceBackwardIter) Then ret = True : Exit For
            Next
        End If
        Return ret
    End Function

    Public Sub PauseView(ByVal axView As QuavoFen.IQL.Display.AxViewer.AxMcView)
        Dim viewer = CType(axView.GetOcx, QuavoFen.IQL.Display.Viewer.McView)
        PauseView(viewer)
    End Sub

    ''' <summary>
    ''' Pauses the view, then pauses every window in its sync list under the same lock conditions as
    ''' IsViewPlaying.
    ''' </summary>
    Public Sub PauseView(ByVal view As QuavoFen.IQL.Display.Viewer.McView)
        If view Is Nothing Then Exit Sub
        view.SequencePause()
        Dim win As QuavoFen.IQL.Application.McWindow
        Dim wins As QuavoFen.IQL.Application.McWindows
        wins = QuavoFen.IQL.Application.McApplication.ThisApplication.Windows
        win = wins(view)

        If win Is Nothing Then Exit Sub
        If wins.SyncManager.IsWindowLocked(win) AndAlso wins.SyncManager.LockOptions <> 0 Then
            Dim sync As QuavoFen.IQL.Application.McSyncList = wins.SyncManager.GetSyncList(win)
            For Each win2 As McWindow In sync.Items
                If Not win2.ImageView Is Nothing Then win2.ImageView.SequencePause()

                Dim toolbars As QuavoFen.IQL.Application.IMcFramesHost = TryCast(win2.DocumentView, QuavoFen.IQL.Application.IMcFramesHost)

                If Not toolbars Is Nothing Then
                    ' Each synced frames host refreshes its toolbar with the same fixed ID, so
                    ' play buttons follow the pause.
                    toolbars.UpdateToolbar(6570)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' ToElseFromImage True copies the view's frame rate into the image property. False applies a
    ''' stored rate to the view, or stores the view's rate when no usable value exists.
    ''' </summary>
    Public Sub SyncFrameRate(ByVal v As QuavoFen.IQL.Display.Viewer.McView, ByVal im As QuavoFen.IQL.Engine.McImage, ByVal ToElseFromImage As Boolean)
        If v Is Nothing Then Exit Sub
        If im Is Nothing Then Exit Sub

        Dim FrRt As Integer = 11690

        If ToElseFromImage = True Then
            im.Properties.Item(FrRt, "") = v.SequenceFrameRate
        Else
            Dim defined As Boolean = False

            If im.Properties.Exists(FrRt, "") Then
                Dim fr As Double = im.Properties.Item(FrRt, "")

                ' Only rates strictly between 0 and 10000 are used: a stored 25 sets the view to
                ' 25, while a stored 0 or 20000 is ignored and replaced below by the view's
                ' current rate.
                If fr > 0 AndAlso fr < 10000 Then
                    defined = True
                    ' The view's rate is assigned only when it differs from the stored one.
                    If v.SequenceFrameRate <> fr Then v.SequenceFrameRate = fr
                End If
            End If

            If defined = False Then
                im.Properties.Item(FrRt, "") = v.SequenceFrameRate
            End If
        End If
    End Sub

    Public Sub GetDefaultViewer(ByRef view As String)

        ' Falls back to 0 when the setting is absent.
        Dim Vt As Integer = CInt(QuavoFen.IQL.Application.McApplication.ThisApplication.Settings("Application", "Images").Get("DefaultViewType", 0))

        ' The command lookup runs once; later calls read the cached flag.
        If _isAdvanced3D = -1 Then
            _isAdvanced3D = 0
            If QuavoFen.IQL.Application.McApplication.ThisApplication.Commands.Exists("View.Configure.McWindowND") = True Then
                _isAdvanced3D = 1
            End If
        End If

        ' Values outside 0 to 3 leave view as the caller passed it. With the ND command present, a
        ' setting of 2 gives "McSlicerViewND" and 3 gives "McWindowND".
        Select Case Vt
            Case 0
                view = "McSeqView"
            Case 1
                view = "McGalleryView"
            Case 2

                If (_isAdvanced3D = 1) Then
                    view = "McSlicerViewND"
                Else
                    view = "McSlicerView"
                End If

            Case 3
                If (_isAdvanced3D = 1) Then
                    view = "McWindowND"
                Else
                    view = "McWindow3D"
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Maps a time index of the composite's source image set to a frame index. It returns ind
    ''' unchanged when there is no host or no source set, when ind is not below the T length, or
    ''' when the selector check finds an array.
    ''' </summary>
    Public Function ConvertToCompositeViewFrameIndex(ByVal compHost As QuavoFen.IQL.Operations.McCompositeHost, ByVal ind As Long, ByVal bCheckSelector As Boolean) As Long
        If compHost Is Nothing Then Return ind
        Dim isrc As QuavoFen.IQL.Sets.McImageSet = compHost.SourceImageSet
        If isrc Is Nothing Then Return ind
        Dim locations As QuavoFen.IQL.Sets.McImageSetLocations = isrc.GetCurrentLocation
        ' Example: with a T length of 10, ind 9 is converted and ind 10 is returned as is.
        If (isrc.GetDimensionLength(QuavoFen.IQL.Sets.mcImageSetDimensions.mcImageSetDimensionT, locations) > ind) Then

            ' Sets only the T coordinate; the other dimensions keep the set's current location.
            locations(QuavoFen.IQL.Sets.mcImageSetDimensions.mcImageSetDimensionT).Location = ind
            If bCheckSelector = True Then
                Dim sel = compHost.MappedFrameSelector
                ' When the mapped frame selector is an array, the raw index is returned without
                ' conversion.
                If isArray(sel) = True Then Return ind
                Return compHost.ConvertSetLocationToIndex(locations)
            Else
                Return compHost.ConvertSetLocationToIndex(locations)
            End If

        End If

        'In case of error retur the potential index
        Return ind

    End Function
End Module
