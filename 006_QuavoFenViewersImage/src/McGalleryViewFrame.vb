' Shows one frame of an image as a thumbnail tile in a gallery view, with an embedded viewer
' control, labels for the frame number and its relative and absolute times, and a tooltip with
' frame details. The constructor builds the viewer in code and sizes the tile around the zoomed
' image. UpdateControl sets the highlight colour and label visibility from the gallery view's
' state, and runs again whenever the gallery view reports a change to the active frame, the
' selection or the options. Mouse presses on the tile or any child are forwarded through two
' events in viewer event form. Clear tears the tile down.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Viewer

Partial Public Class McGalleryViewFrame


#Region "Fields"
    ''' <summary>
    ''' Created in InitControls rather than by the designer; WithEvents hooks its mouse and key
    ''' handlers.
    ''' </summary>
    Friend WithEvents m_axMcView As QuavoFen.IQL.Display.AxViewer.AxMcView

    ''' <summary>
    ''' Owning gallery view; WithEvents hooks the three change handlers that call UpdateControl.
    ''' </summary>
    Private WithEvents m_mcGalleryView As McGalleryView

    Private m_mcFrame As McFrame
#End Region

#Region "Ctors"
    ''' <summary>
    ''' iZoom is a percentage, so 50 gives a magnification of 0.5.
    ''' </summary>
    Public Sub New(ByVal mcGalleryView As McGalleryView, ByVal mcFrame As McFrame, ByVal iZoom As Integer)
        InitializeComponent()
        Me.m_mcGalleryView = mcGalleryView
        Me.m_mcFrame = mcFrame
        ' InitControls must run before UpdateControl, which calls SetImageToDisplay on the viewer
        ' it creates.
        Call InitControls()
        Call UpdateControl()


        Me.m_axMcView.Magnification = iZoom / 100
        Dim iWidth As Integer = Me.m_axMcView.ZoomedImageWidth
        Dim iHeight As Integer = Me.m_axMcView.ZoomedImageHeight

        ' The tile is sized to the zoomed image plus its padding.
        Me.Size = New Size(Padding.Left + iWidth + Me.Padding.Right, Padding.Top + iHeight + Me.Padding.Bottom)

        ' After auto zoom is switched on, the zoomed size is read again and the tile is resized to
        ' match.
        Me.m_axMcView.AutoZoomMode = McAutoZoomMode.mcAutoZoomAll
        iWidth = Me.m_axMcView.ZoomedImageWidth
        iHeight = Me.m_axMcView.ZoomedImageHeight

        Me.Size = New Size(Me.Padding.Left + iWidth + Me.Padding.Right, Me.Padding.Top + iHeight + Me.Padding.Bottom)


        ' The relative time is the frame's date minus the gallery's start date.
        Dim tsTmp As TimeSpan = DirectCast(Me.m_mcFrame, IMcFrame).Date - Me.m_mcGalleryView.StartDate
        ' A span of under one day uses the plain time format and any other span uses the days
        ' format; 1 day 2 hours gives Days = 1, so the days format is used.
        Me.lFrameRelTime.Text = tsTmp.ToString(IIf(tsTmp.Days = 0, My.Resources.sRelativeTimeFormat, My.Resources.sRelativeDaysTimeFormat))
        Me.lFrameAbsTime.Text = QuavoFen.Controls.Common.Vb.Common.FormatTime(DirectCast(Me.m_mcFrame, IMcFrame).Date.ToLocalTime())

    End Sub
#End Region

#Region "Public events"

    ''' <summary>
    ''' Raised for a press on the viewer, the labels, the selection marker or the tile itself, with
    ''' this tile as the first argument.
    ''' </summary>
    Public Event MouseDownEvent(ByVal mcGalleryViewFrame As McGalleryViewFrame, ByVal e As QuavoFen.IQL.Display.AxViewer._IMcViewEvents_MouseDownEvent)
    Public Event MouseUpEvent(ByVal mcGalleryViewFrame As McGalleryViewFrame, ByVal e As QuavoFen.IQL.Display.AxViewer._IMcViewEvents_MouseUpEvent)


#End Region

#Region "Public properties"

    Public ReadOnly Property Frame() As McFrame
        Get
            Return Me.m_mcFrame
        End Get
    End Property

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Viewer-specific settings are applied after EndInit and after the viewer has been added to
    ''' Controls.
    ''' </summary>
    Private Sub InitControls()

        Me.m_axMcView = New QuavoFen.IQL.Display.AxViewer.AxMcView()
        Me.SuspendLayout()
        Me.m_axMcView.BeginInit()
        Me.m_axMcView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.m_axMcView.Enabled = True
        Me.m_axMcView.Name = "m_axMcView"
        Me.m_axMcView.Location = New System.Drawing.Point(0, 0)
        Me.m_axMcView.Size = New System.Drawing.Size(150, 150)
        Me.m_axMcView.TabIndex = 0
        Me.m_axMcView.TabStop = False

        Me.Controls.Add(Me.m_axMcView)
        Me.m_axMcView.EndInit()
        Me.ResumeLayout()


        Me.m_axMcView.ViewerGroup = QuavoFen.IQL.Display.Viewer.mcViewGroupEnum.mcVGSelSubWindowGroup
        Me.m_axMcView.AutoScrollMethod = McAutoScrollMethods.mcAutoScrollNone
        ' The viewer is set to show no overlays and no scroll bars, and auto scrolling is turned
        ' off.
        Me.m_axMcView.Display.DisplayWhat = mcDisplayWhat.mcDisplayNone
        Me.m_axMcView.EnableScrollBars = False


        ' An empty tooltip is registered here; its text and image are filled in by
        ' sttInfo_BeforeTooltipDisplay each time it opens.
        Me.sttInfo.SetSuperTooltip(Me.m_axMcView, New DevComponents.DotNetBar.SuperTooltipInfo())


    End Sub

    ''' <summary>
    ''' Highlight priority is active frame, then selected frame, then frame within the parent
    ''' image's active frame range, and otherwise transparent.
    ''' </summary>
    Private Sub UpdateControl()

        If Me.m_mcGalleryView.ActiveFrame Is Me.m_mcFrame Then
            Me.BackColor = Me.m_mcGalleryView.ActiveFrameColor
        ElseIf Me.m_mcGalleryView.SelectedFrames.Contains(Me.m_mcFrame) Then
            Me.BackColor = Me.m_mcGalleryView.SelectedFrameColor
        Else
            Dim mcImage As McImage = DirectCast(Me.m_mcFrame, IMcFrame).ParentImage

            If mcImage IsNot Nothing AndAlso DirectCast(mcImage, IMcImage).UseActiveFrameRange Then
                ' The range comes back as Object and is searched only when it is an array;
                ' anything else counts as out of range.
                Dim aFramesInRange As Object = DirectCast(mcImage, IMcImage).ActiveFrameRange
                If IsArray(aFramesInRange) Then
                    If Array.IndexOf(DirectCast(aFramesInRange, Array), DirectCast(Me.m_mcFrame, IMcFrame).FrameIndex) >= 0 Then
                        Me.BackColor = Me.m_mcGalleryView.ActiveRangeColor
                    Else
                        Me.BackColor = Color.Transparent
                    End If
                Else
                    Me.BackColor = Color.Transparent
                End If
            Else
                Me.BackColor = Color.Transparent
            End If

        End If

        Me.pbSelected.Visible = Me.m_mcGalleryView.SelectedFrames.Contains(Me.m_mcFrame)
        ' The label is one-based, so FrameIndex 0 shows as 1.
        Me.lFrameNumber.Text = (DirectCast(Me.m_mcFrame, IMcFrame).FrameIndex + 1)
        Me.lFrameNumber.Visible = Me.m_mcGalleryView.FrameNumber
        Me.lFrameRelTime.Visible = Me.m_mcGalleryView.FrameRelTime
        Me.lFrameAbsTime.Visible = Me.m_mcGalleryView.FrameAbsTime

        ' The viewer is pointed at the frame again on every update.
        Me.m_axMcView.SetImageToDisplay(DirectCast(Me.m_mcFrame, IMcFrame).ParentImage, DirectCast(Me.m_mcFrame, IMcFrame).FrameIndex)


    End Sub

#End Region

#Region "Event handling"

    Private Sub m_mcGalleryView_ActiveFrameChanged(ByVal sender As Object) Handles m_mcGalleryView.ActiveFrameChanged
        Call UpdateControl()
    End Sub

    Private Sub m_mcGalleryView_OptionsChanged(ByVal sender As Object) Handles m_mcGalleryView.OptionsChanged
        Call UpdateControl()
    End Sub

    Private Sub m_mcGalleryView_SelectedFramesChanged(ByVal sender As Object) Handles m_mcGalleryView.SelectedFramesChanged
        Call UpdateControl()
    End Sub

    ''' <summary>
    ''' Label and picture box coordinates are relative to the child control that was clicked, not to
    ''' the tile.
    ''' </summary>
    Private Sub lFrameNumber_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lFrameNumber.MouseDown
        RaiseEvent MouseDownEvent(Me, Me.McViewMouseDownEvent(e))
    End Sub

    Private Sub lFrameNumber_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lFrameNumber.MouseUp
        RaiseEvent MouseUpEvent(Me, Me.McViewMouseUpEvent(e))
    End Sub

    Private Sub lFrameRelTime_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lFrameRelTime.MouseDown
        RaiseEvent MouseDownEvent(Me, Me.McViewMouseDownEvent(e))
    End Sub

    Private Sub lFrameRelTime_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lFrameRelTime.MouseUp
        RaiseEvent MouseUpEvent(Me, Me.McViewMouseUpEvent(e))
    End Sub

    Private Sub lFrameAbsTime_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lFrameAbsTime.MouseDown
        RaiseEvent MouseDownEvent(Me, Me.McViewMouseDownEvent(e))
    End Sub

    Private Sub lFrameAbsTime_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lFrameAbsTime.MouseUp
        RaiseEvent MouseUpEvent(Me, Me.McViewMouseUpEvent(e))
    End Sub

    Private Sub pbSelected_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbSelected.MouseDown
        RaiseEvent MouseDownEvent(Me, Me.McViewMouseDownEvent(e))
    End Sub

    Private Sub pbSelected_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbSelected.MouseUp
        RaiseEvent MouseUpEvent(Me, Me.McViewMouseUpEvent(e))
    End Sub

    Private Sub m_axMcView_MouseDownEvent(ByVal sender As Object, ByVal e As QuavoFen.IQL.Display.AxViewer._IMcViewEvents_MouseDownEvent) Handles m_axMcView.MouseDownEvent
        RaiseEvent MouseDownEvent(Me, e)
    End Sub

    Private Sub m_axMcView_MouseUpEvent(ByVal sender As Object, ByVal e As QuavoFen.IQL.Display.AxViewer._IMcViewEvents_MouseUpEvent) Handles m_axMcView.MouseUpEvent
        RaiseEvent MouseUpEvent(Me, e)
    End Sub

    Private Sub m_axMcView_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles m_axMcView.PreviewKeyDown
        ' Masking with KeyCode drops modifiers, so Shift+Up is also caught; arrow keys are marked
        ' as input keys so the viewer receives them instead of the form using them to move focus.
        Select Case e.KeyData And Keys.KeyCode
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                e.IsInputKey = True
        End Select
    End Sub

    Private Sub sttInfo_BeforeTooltipDisplay(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperTooltipEventArgs) Handles sttInfo.BeforeTooltipDisplay

        Dim sTmp As String

        ' The precision for positions comes from the application settings, with 3 digits as the
        ' default.
        Dim iDigitsAfterDecimal As Integer = CInt(CType(QuavoFen.IQL.Application.McApplication.ThisApplication.Settings("Application", "Formats"), QuavoFen.IQL.Application.Interop.IMcSettings).Get("DigitsAfterDecimal", 3))
        ' Lines are joined with "<br/>" markup for the tooltip; the relative time reuses the
        ' label's text instead of computing it again.
        sTmp = String.Format(My.Resources.sSuperToolTipImageNameFormat, CType(CType(Me.m_mcFrame, IMcFrame).ParentImage, IMcImage).DisplayName) & "<br/>" & vbCrLf & String.Format(My.Resources.sSuperToolTipFrameNumberFormat, CType(Me.m_mcFrame, IMcFrame).FrameIndex + 1) & "<br/>" & vbCrLf & String.Format(My.Resources.sSuperToolTipFrameRelTimeFormat, Me.lFrameRelTime.Text) & "<br/>" & vbCrLf & String.Format(My.Resources.sSuperToolTipFrameTimeFormat, QuavoFen.Controls.Common.Vb.Common.FormatTime(CType(Me.m_mcFrame, IMcFrame).Date.ToLocalTime())) & "<br/>" & vbCrLf

        ' The X/Y and Z lines are added only when the frame reports that those positions are
        ' valid.
        If DirectCast(Me.m_mcFrame, IMcFrame).IsXYPositionValid Then
            sTmp += String.Format(My.Resources.sSuperToolTipFrameXYFormat, Ribbon.Adjust.ShFns.Format(DirectCast(Me.m_mcFrame, IMcFrame).XPosition, iDigitsAfterDecimal, False), Ribbon.Adjust.ShFns.Format(DirectCast(Me.m_mcFrame, IMcFrame).YPosition, iDigitsAfterDecimal, False)) & "<br/>" & vbCrLf
        End If
        If DirectCast(Me.m_mcFrame, IMcFrame).IsZPositionValid Then
            sTmp += String.Format(My.Resources.sSuperToolTipFrameZFormat, Ribbon.Adjust.ShFns.Format(DirectCast(Me.m_mcFrame, IMcFrame).ZPosition, iDigitsAfterDecimal, False)) & "<br/>" & vbCrLf
        End If

        ' The thumbnail is rebuilt each time the tooltip opens.
        e.TooltipInfo.BodyImage = QuavoFen.Controls.Common.Vb.Common.GetImageThumbnail(DirectCast(Me.m_mcFrame, IMcFrame).ParentImage, DirectCast(Me.m_mcFrame, IMcFrame).FrameIndex, True)
        e.TooltipInfo.BodyText = sTmp

    End Sub

    Private Sub McGalleryViewFrame_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        RaiseEvent MouseDownEvent(Me, Me.McViewMouseDownEvent(e))
    End Sub

    Private Sub McGalleryViewFrame_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        RaiseEvent MouseUpEvent(Me, Me.McViewMouseUpEvent(e))
    End Sub

#End Region

    ''' <summary>
    ''' The tooltip is removed before the viewer is disposed, and the image is detached first.
    ''' Because the fields are WithEvents, setting them to Nothing also unhooks their handlers.
    ''' After Clear the tile must not be updated or printed, since its fields are Nothing.
    ''' </summary>
    Friend Sub Clear()

        Me.sttInfo.SetSuperTooltip(Me.m_axMcView, Nothing)
        Me.m_axMcView.SetImageToDisplay(Nothing)
        Me.Controls.Remove(Me.m_axMcView)
        Me.m_axMcView.Dispose()
        Me.m_axMcView = Nothing

        Me.m_mcGalleryView = Nothing

        Me.m_mcFrame = Nothing

    End Sub

#Region "Private helper methods"

    ''' <summary>
    ''' Left maps to 1, Right to 2 and Middle to 16, and any other button gives 0. Shift alone gives
    ''' 4 and Control alone gives 8; Select Case compares the whole modifier value, so Shift+Control
    ''' gives 0.
    ''' </summary>
    Private Function McViewMouseDownEvent(ByVal e As System.Windows.Forms.MouseEventArgs) As QuavoFen.IQL.Display.AxViewer._IMcViewEvents_MouseDownEvent
        Dim iButtons As Integer = 0
        Dim iShift As Integer = 0

        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                iButtons = 1
            Case Windows.Forms.MouseButtons.Right
                iButtons = 2
            Case Windows.Forms.MouseButtons.Middle
                iButtons = 16
        End Select

        Select Case Control.ModifierKeys
            Case Windows.Forms.Keys.Shift
                iShift = 4
            Case Windows.Forms.Keys.Control
                iShift = 8
        End Select

        Return New QuavoFen.IQL.Display.AxViewer._IMcViewEvents_MouseDownEvent(iButtons, iShift, e.X, e.Y, False)

    End Function

    ''' <summary>
    ''' Same button and modifier mapping as McViewMouseDownEvent.
    ''' </summary>
    Private Function McViewMouseUpEvent(ByVal e As System.Windows.Forms.MouseEventArgs) As QuavoFen.IQL.Display.AxViewer._IMcViewEvents_MouseUpEvent
        Dim iButtons As Integer = 0
        Dim iShift As Integer = 0

        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                iButtons = 1
            Case Windows.Forms.MouseButtons.Right
                iButtons = 2
            Case Windows.Forms.MouseButtons.Middle
                iButtons = 16
        End Select

        Select Case Control.ModifierKeys
            Case Windows.Forms.Keys.Shift
                iShift = 4
            Case Windows.Forms.Keys.Control
                iShift = 8
        End Select

        Return New QuavoFen.IQL.Display.AxViewer._IMcViewEvents_MouseUpEvent(iButtons, iShift, e.X, e.Y, False)

    End Function

#End Region

    ''' <summary>
    ''' The base class prints the tile and its children first. A picture taken from the viewer's
    ''' display is then drawn over the viewer's bounds.
    ''' </summary>
    Protected Overrides Sub OnPrint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bitmap As System.Drawing.Bitmap
        Dim objImage As Integer = CInt(Me.m_axMcView.Display.CreatePicture(True).Handle)

        Dim handlePtr As New System.IntPtr(objImage)

        ' FromHbitmap creates a managed Bitmap from the handle, and that Bitmap is disposed in the
        ' Finally block.
        bitmap = System.Drawing.Image.FromHbitmap(handlePtr)
        Try
            MyBase.OnPrint(e)
            e.Graphics.DrawImage(bitmap, Me.m_axMcView.Bounds)
        Finally
            bitmap.Dispose()
        End Try
    End Sub

End Class
