' Provides a floating measurement toolbar that appears over an image view next to the selected
' measurement features. The constructor binds each button to an application command by name. It
' also captures the hosting view and, when available, its context bar. EnableControls then sets
' those commands' enabled state from the view's measurement data. CalcPopupLocation and
' GetPopupTestArea convert image and client coordinates to screen coordinates so the base bar can
' place and hit-test itself. After a button action runs, AfterClick repositions the bar and
' refreshes the enabled state, because the selection may have changed.
Option Explicit On 

Imports System
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine

Public Class PopupRibbon
    Inherits McOnImageBar
    ''' <summary>
    ''' View whose selection drives the bar's position and enabled state; while it is Nothing, the
    ''' test area is empty and the enable logic does nothing.
    ''' </summary>
    Private m_Parent As QuavoFen.IQL.Display.Viewer.McView
    ''' <summary>
    ''' Context bar of the hosting document view, Nothing when the host does not expose one; used to
    ''' hold the host bar open during calibration.
    ''' </summary>
    Private m_ContextBar As QuavoFen.IQL.Application.McContextBar
    Private mySuperToolTip As New SuperTooltipContainer

    Public Sub New(ByRef parent As QuavoFen.IQL.Application.IMcDocumentView)
        InitializeComponent()
        SetDragControl(RibbonBarMain)
        mySuperToolTip.AddSuperTooltipToTree(Me, True, "")
        If Not parent Is Nothing Then
            ' TryCast leaves m_Parent as Nothing if the view's control is not an McView, which
            ' later makes GetParentMD return Nothing.
            m_Parent = TryCast(parent.Control, QuavoFen.IQL.Display.Viewer.McView)
            Dim pHostControl As QuavoFen.IQL.Application.IMcDocumentViewContextBar = TryCast(parent, QuavoFen.IQL.Application.IMcDocumentViewContextBar)
            If Not pHostControl Is Nothing Then
                m_ContextBar = pHostControl.ContextBar
            End If
        End If

        ' Buttons take the shared application command objects, so EnableControls can toggle them
        ' through g_pApp.Commands using the same names.
        ButtonItemShowMeas.Command = g_pApp.Commands("Measure.Measurements.ShowOverlay").Command
        ButtonItemOptions3.Command = g_pApp.Commands("Measure.Measurements.Gadgets.Options").Command

        'Derived Measurements
        ButtonAngle.Command = g_pApp.Commands("Measure.Measurements.Derived.AngleBetweenLines").Command
        ButtonMerge.Command = g_pApp.Commands("Measure.Measurements.Merge").Command
        ButtonMin.Command = g_pApp.Commands("Measure.Measurements.Derived.MinDist").Command
        ButtonCCenter.Command = g_pApp.Commands("Measure.Measurements.Derived.DistBetweenCenters").Command
        ButtonMax.Command = g_pApp.Commands("Measure.Measurements.Derived.MaxDist").Command
        ButtonFirstPt.Command = g_pApp.Commands("Measure.Measurements.Derived.FirstPoint").Command
        ButtonCenterPt.Command = g_pApp.Commands("Measure.Measurements.Derived.CenterPoint").Command
        ButtonLastPt.Command = g_pApp.Commands("Measure.Measurements.Derived.LastPoint").Command

        DeleteSel.Command = g_pApp.Commands("Measure.Measurements.Delete").Command
        ButtonItemShowSel.Command = g_pApp.Commands("Measure.Measurements.ShowSelected").Command
        ButtonItemHideSel.Command = g_pApp.Commands("Measure.Measurements.HideSelected").Command
        ButtonItemShowAll.Command = g_pApp.Commands("Measure.Measurements.ShowAll").Command

        ' Sets the initial enabled state from whatever is already selected in the view.
        EnableControls()
    End Sub
    ''' <summary>
    ''' Screen rectangle of the view's client area: the client origin (0,0) is converted to screen
    ''' coordinates and paired with the client width and height. Without a view the result is an
    ''' empty rectangle.
    ''' </summary>
    Public Overrides Function GetPopupTestArea() As System.Drawing.Rectangle
        Dim rcArea As New System.Drawing.Rectangle(0, 0, 0, 0)
        If m_Parent Is Nothing Then Return rcArea
        Dim x As System.Drawing.Point
        x = System.Windows.Forms.Cursor.Position
        Dim pntConvert As LONGPOINT
        With pntConvert
            .x = 0
            .y = 0
        End With
        Dim n As Integer
        n = ClientToScreen(m_Parent.ClientWindowHandle, pntConvert)

        rcArea = New System.Drawing.Rectangle(pntConvert.x, pntConvert.y, m_Parent.ClientWindowWidth, m_Parent.ClientWindowHeight)
        Return rcArea
    End Function

    ''' <summary>
    ''' Measurement data of the image shown in the parent view, or Nothing when there is no view.
    ''' </summary>
    Private Function GetParentMD() As McMMData
        If m_Parent Is Nothing Then Return Nothing
        Dim pMD As McMMData = GetMD(GetImageFromView(m_Parent, False, Nothing), True)
        Return pMD
    End Function
    Private Function GetNumSelObj() As Integer
        Dim pMd As McMMData = GetParentMD()
        If pMd Is Nothing Then Return 0
        ' Counts only while the selection tool is active; any other tool yields 0, so
        ' CalcPopupLocation moves the bar off-screen.
        If pMd.ActiveTool <> McMeasurements.enumMMTools.mmtSelectionTool Then Return 0
        Return pMd.SelectedSubFeatures.Count
    End Function

    Public Overrides Function CalcPopupLocation() As System.Drawing.Point
        Dim pMD As McMMData = GetParentMD()

        ' Start By Fetching Selected Features
        Dim nVisSel As Integer
        nVisSel = GetNumSelObj()
        ' (-100,-100) puts the bar outside the visible screen when nothing countable is selected.
        If nVisSel = 0 Then
            Return New System.Drawing.Point(-100, -100)
        End If

        Dim l, t, r, b As Single
        Dim pFeat As McMMSubFeature
        Dim rcOneROI As System.Drawing.Rectangle
        Dim rcROI As System.Drawing.Rectangle
        ' Unions each feature's bounding box in image coordinates; the +1 makes the box include
        ' both end pixels. The first box seeds the union, because a union with an empty Rectangle
        ' would stretch the result to the origin.
        For Each pFeat In pMD.SelectedSubFeatures
            pFeat.GetBoundingBox(l, t, r, b)
            rcOneROI = New System.Drawing.Rectangle(CInt(l), CInt(t), CInt(r - l + 1), CInt(b - t + 1))
            If rcROI.IsEmpty Then
                rcROI = rcOneROI
            Else
                rcROI = System.Drawing.Rectangle.Union(rcROI, rcOneROI)
            End If
        Next
        ' The bottom-right corner of the combined box is mapped from image to zoomed client
        ' coordinates; the result comes back as a two-dimensional array holding x at (0,0) and y
        ' at (1,0).
        Dim pnt As SINGLEPOINT
        pnt.x = rcROI.Right
        pnt.y = rcROI.Bottom
        Dim pntZoomed As Object = Nothing
        m_Parent.MapImageToZoomed(pnt, pntZoomed, True, CType(0, QuavoFen.IQL.Display.Viewer.mcViewZoomMappingMode))
        Dim pPoint As LONGPOINT
        pPoint.x = CInt(pntZoomed(0, 0))
        pPoint.y = CInt(pntZoomed(1, 0))

        ' Converts to screen, aligns the bar's right edge with the corner and nudges it 3 pixels
        ' right and down. Example: corner at screen (500,350) with a 120-pixel-wide bar gives
        ' (380,350), then (383,353).
        Dim pnt2 As New System.Drawing.Size(3, 3)
        ClientToScreen(m_Parent.ClientWindowHandle, pPoint)
        Dim pntRet As System.Drawing.Point = New System.Drawing.Point(pPoint.x - Me.Width, pPoint.y)
        Dim pnt1 As System.Drawing.Point
        pnt1 = CType(pntRet + pnt2, System.Drawing.Point)
        ' Verify that the Popup is within bounds.
        With pPoint
            .x = 0
            .y = 0
        End With
        ClientToScreen(m_Parent.ClientWindowHandle, pPoint)
        Dim rcBounds As New System.Drawing.Rectangle(pPoint.x, pPoint.y, m_Parent.ClientWindowWidth, m_Parent.ClientWindowHeight)

        ' Clamps to the client area, right and bottom first, then left and top, so when the bar is
        ' larger than the area its top-left edge wins. Example: bottom at 350 with a 40-pixel-high
        ' bar turns y 353 into 310.
        If pnt1.X + Me.Width > rcBounds.Right Then
            pnt1.X = rcBounds.Right - Me.Width
        End If
        If pnt1.Y + Me.Height > rcBounds.Bottom Then
            pnt1.Y = rcBounds.Bottom - Me.Height
        End If
        If pnt1.X < rcBounds.Left Then
            pnt1.X = rcBounds.Left
        End If
        If pnt1.Y < rcBounds.Top Then
            pnt1.Y = rcBounds.Top
        End If
        Return pnt1
    End Function

    ''' <summary>
    ''' Retargets the bar to another view, which all later position and enable computations use,
    ''' then calls the base HidePopup with False.
    ''' </summary>
    Public Sub ShowPopup(ByRef parent As QuavoFen.IQL.Display.Viewer.McView, Optional ByVal bNewPos As Boolean = True)
        m_Parent = parent
        MyBase.HidePopup(False)
    End Sub

    Public Sub UpdatePosition()
        ' Does nothing in the light version; otherwise the base class places the bar and the
        ' enabled state is refreshed.
        If IsLightVersion() Then Exit Sub
        SetNewPosition()
        EnableControls()
        Exit Sub
    End Sub

    Private Sub AfterClick()
        UpdatePosition()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Sets enabled state on the application-wide commands, so it affects every control bound to
    ''' them, not just this bar. Delete, show selected and hide selected share the delete-selection
    ''' check.
    ''' </summary>
    Private Sub EnableControls()
        Dim pMd As McMMData = GetParentMD()
        If pMd Is Nothing Then Return

        g_pApp.Commands("Measure.Measurements.Derived.AngleBetweenLines").Enabled = pMd.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtlAngleBetweenLines, Nothing, True)
        g_pApp.Commands("Measure.Measurements.Merge").Enabled = pMd.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtMerge, Nothing, True)
        g_pApp.Commands("Measure.Measurements.Grow").Enabled = pMd.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtGrow, Nothing, True)
        g_pApp.Commands("Measure.Measurements.Shrink").Enabled = pMd.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtShrink, Nothing, True)
        g_pApp.Commands("Measure.Measurements.Derived.MinDist").Enabled = pMd.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtMinDist, Nothing, True)
        g_pApp.Commands("Measure.Measurements.Derived.DistBetweenCenters").Enabled = pMd.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtDistBetweenCenters, Nothing, True)
        g_pApp.Commands("Measure.Measurements.Derived.MaxDist").Enabled = pMd.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtMaxDist, Nothing, True)
        g_pApp.Commands("Measure.Measurements.Derived.FirstPoint").Enabled = pMd.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtFirstPt, Nothing, True)
        g_pApp.Commands("Measure.Measurements.Derived.CenterPoint").Enabled = pMd.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtCenterPt, Nothing, True)
        g_pApp.Commands("Measure.Measurements.Derived.LastPoint").Enabled = pMd.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtLastPt, Nothing, True)

        Dim bEnable As Boolean = pMd.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtDeleteSel, Nothing, True)
        g_pApp.Commands("Measure.Measurements.Delete").Enabled = bEnable
        g_pApp.Commands("Measure.Measurements.ShowSelected").Enabled = bEnable
        g_pApp.Commands("Measure.Measurements.HideSelected").Enabled = bEnable

        ' Calibrate and set-as-X-axis need exactly one selected sub-feature whose type bits
        ' include the line flag; the bitwise And also accepts types that combine line with other
        ' flags.
        Dim bEnableLine As Boolean = False
        If pMd.SelectedSubFeatures.Count = 1 Then
            Dim pFeat As McMMSubFeature = pMd.SelectedSubFeatures(0)
            If (pFeat.FeatureType And McMMSubFeature.mcmmsfTypes.mcmmsfLine) <> 0 Then
                bEnableLine = True
            End If
        End If

        ButtonCalibr.Enabled = bEnableLine
        ButtonSetAsX.Enabled = bEnableLine

    End Sub
    ''' <summary>
    ''' Shared handler for the command-bound buttons; it only calls AfterClick so position and
    ''' enabled state follow the changed selection.
    ''' </summary>
    Private Sub AfterClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles DeleteSel.Click, ButtonItemShowSel.Click, ButtonItemHideSel.Click, _
            ButtonMerge.Click, ButtonAngle.Click, ButtonMin.Click, ButtonCCenter.Click, _
            ButtonMax.Click, ButtonFirstPt.Click, ButtonCenterPt.Click, ButtonLastPt.Click
        AfterClick()
    End Sub

    Private Sub ButtonCalibr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCalibr.Click
        Dim pMd As McMMData = GetParentMD()
        If pMd Is Nothing Then Return
        ' Holds the host context bar open while calibration runs, and releases it afterwards even
        ' when calibration failed, since the Catch does not leave the method. Without a context
        ' bar, the bar repositions itself instead.
        If Not m_ContextBar Is Nothing Then
            m_ContextBar.KeepOpened = True
        End If
        Try
            ' Calibrates from the selected line's length feature, named mLnLength, on the view's
            ' image.
            gManualMeasurements.CalibrateByFeature(Nothing, "mLnLength", pMd.Image, True, False)
        Catch ex As Exception
            g_pApp.ShowError("Error in procedure ButtonCalibr_Click of Class PopupRibbon", ex)
        End Try

        If Not m_ContextBar Is Nothing Then
            m_ContextBar.KeepOpened = False
        Else
            AfterClick()
        End If
        Exit Sub
    End Sub

    Private Sub ButtonSetAsX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSetAsX.Click
        Dim pMd As McMMData = GetParentMD()
        If pMd Is Nothing Then Return
        ' On failure the error is shown and the method returns before AfterClick, so the bar is
        ' not repositioned.
        Try
            Dim pCmd As New SetAsXAxisCommand
            pCmd.Execute()
            pCmd = Nothing
        Catch ex As Exception
            g_pApp.ShowError("Error in procedure ButtonSetAsX_Click of Class PopupRibbon", ex)
            Return
        End Try
        AfterClick()
    End Sub
End Class
