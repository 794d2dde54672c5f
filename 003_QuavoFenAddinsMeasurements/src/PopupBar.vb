' A floating toolbar shown over an image view that acts on the measurement features currently
' selected in that view. ShowPopup stores the view in m_Parent, and every other method depends on
' it; without a view they return empty or default results. GetParentMD looks up the measurement
' data from the view's image on each call rather than caching it. Button handlers add a derived
' measurement, delete the selection, calibrate or set an axis, then call AfterClick. AfterClick
' recomputes the bar's position and button states from the new selection. CalcPopupLocation places
' the bar just past the bottom-right of the selected features, clamped inside the view's client
' area.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.ObjectManager

Partial Public Class PopupBar
    Inherits McOnImageBar

#Region "Popup toolbar Members"

    ''' <summary>
    ''' Repositions and re-enables buttons first, so the bar reflects the selection the click just
    ''' changed, then hands activation back to the application's active window.
    ''' </summary>
    Private Sub AfterClick()
        UpdatePosition()
        g_pApp.ActiveWindow.Activate()
    End Sub
    ''' <summary>
    ''' Does nothing when no view or measurement data is available; AfterClick runs only after a
    ''' delete was actually attempted.
    ''' </summary>
    Private Sub DeleteSel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteSel.Click
        Dim pMD As McMMData = Me.GetParentMD()
        If Not pMD Is Nothing Then
            pMD.DeleteSelected()

            AfterClick()
        End If
    End Sub
#End Region

#Region "Popup Toolbar Public Methods"
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ' Stays Nothing until ShowPopup supplies a view.
        m_Parent = Nothing
        Me.SetDragControl(Me.GroupPanelPopup)
    End Sub
    ''' <summary>
    ''' Returns the parent's client area in screen coordinates by converting the client origin (0,0)
    ''' with ClientToScreen and using the client width and height; returns an empty rectangle when
    ''' there is no parent.
    ''' </summary>
    Public Overrides Function GetPopupTestArea() As System.Drawing.Rectangle
        Dim rec As New Rectangle(0, 0, 0, 0)

        If m_Parent Is Nothing Then Return rec

        Dim RightCorner As New LONGPOINT
        Dim res As Integer
        Dim CurPos As Point = Cursor.Position

        RightCorner.x = 0
        RightCorner.y = 0
        res = ClientToScreen(m_Parent.ClientWindowHandle, RightCorner)

        rec = New Rectangle(RightCorner.x, RightCorner.y, m_Parent.ClientWindowWidth, m_Parent.ClientWindowHeight)

        Return rec


    End Function

    Private Function GetParentMD() As McMMData
        If m_Parent Is Nothing Then Return Nothing

        ' Resolves the data through the image shown in the view, so the result follows whatever
        ' image the view currently displays.
        Dim pMD As McMMData = GetMD(GetImageFromView(m_Parent, False, Nothing), True)
        Return pMD
    End Function
    Private Function GetNumSelObj() As Integer
        Dim pMD As McMMData = GetParentMD()
        If pMD Is Nothing Then
            Return 0
        End If

        ' A selection only counts while the selection tool is active; with any other tool this
        ' reports 0 even if features are selected.
        If pMD.ActiveTool <> McMeasurements.enumMMTools.mmtSelectionTool Then
            Return 0
        End If

        Return pMD.SelectedSubFeatures.Count
    End Function
    Public Overrides Function CalcPopupLocation() As Point
        Dim pRC As Rectangle
        Dim pSI As Object = Nothing
        Dim pMD As McMMData = GetParentMD()
        Dim nNumObj As Integer
        Dim ps1 As SINGLEPOINT
        Dim ParentTopRightCornerScreen As LONGPOINT
        Dim CmdbarLeftCorner As LONGPOINT
        Dim ParentVisibleAreaScreen As Rectangle
        Dim CmdbarSize As Size
        Dim rec As Rectangle
        Dim lRet As Integer

        nNumObj = Me.GetNumSelObj()

        ' With nothing selected, the fixed point (-100,-100) is returned at once and is never
        ' clamped to the view.
        If nNumObj = 0 Then
            Return New Point(-100, -100)
        End If
        Dim l As Single, t As Single, r As Single, b As Single
        ' Builds the union of all selected bounding boxes in image coordinates. The +1 makes the
        ' edges inclusive, so l=10 and r=19 give a width of 10. The first box replaces the default
        ' empty rectangle instead of being unioned with it.
        For Each sfTmp As McMMSubFeature In pMD.SelectedSubFeatures
            sfTmp.GetBoundingBox(l, t, r, b)
            rec = New Rectangle(l, t, r - l + 1, b - t + 1)

            If pRC.IsEmpty Then
                pRC = rec
            Else
                pRC = Rectangle.Union(pRC, rec)
            End If

        Next

        ' Rectangle.Right and Bottom are one past the last pixel, so a box at X=10 with width 10
        ' gives x=20.
        ps1 = New SINGLEPOINT With {
            .x = pRC.Right,
            .y = pRC.Bottom
        }

        m_Parent.MapImageToZoomed(ps1, pSI, True)

        ' The mapped point comes back as a 2-D array, with row 0 holding x and row 1 holding y,
        ' both in column 0.
        CmdbarLeftCorner.x = pSI(0, 0)
        CmdbarLeftCorner.y = pSI(1, 0)
        CmdbarSize = New Size(3, 3)

        ParentTopRightCornerScreen = CmdbarLeftCorner

        lRet = ClientToScreen(m_Parent.ClientWindowHandle, ParentTopRightCornerScreen)

        ' Aligns the bar's right edge with the corner and then shifts it 3 pixels right and down.
        ' A corner at screen (500,300) with Width 120 gives (383,303).
        CalcPopupLocation = New Point(ParentTopRightCornerScreen.x - Me.Width, ParentTopRightCornerScreen.y)

        CalcPopupLocation += CmdbarSize

        ParentTopRightCornerScreen.x = 0
        ParentTopRightCornerScreen.y = 0
        lRet = ClientToScreen(m_Parent.ClientWindowHandle, ParentTopRightCornerScreen)

        ' This is the same screen rectangle that GetPopupTestArea builds.
        ParentVisibleAreaScreen.X = ParentTopRightCornerScreen.x
        ParentVisibleAreaScreen.Y = ParentTopRightCornerScreen.y
        ParentVisibleAreaScreen.Width = m_Parent.ClientWindowWidth
        ParentVisibleAreaScreen.Height = m_Parent.ClientWindowHeight


        ' Right and bottom are clamped before left and top, so a bar larger than the view ends up
        ' pinned to the left/top edge. With Left 0, Right 100 and Width 150, X becomes -50 and
        ' then 0.
        If CalcPopupLocation.X + Me.Width > ParentVisibleAreaScreen.Right Then
            CalcPopupLocation.X = ParentVisibleAreaScreen.Right - Me.Width
        End If

        If CalcPopupLocation.Y + Me.Height > ParentVisibleAreaScreen.Bottom Then
            CalcPopupLocation.Y = ParentVisibleAreaScreen.Bottom - Me.Height
        End If

        If CalcPopupLocation.X < ParentVisibleAreaScreen.Left Then
            CalcPopupLocation.X = ParentVisibleAreaScreen.Left
        End If

        If CalcPopupLocation.Y < ParentVisibleAreaScreen.Top Then
            CalcPopupLocation.Y = ParentVisibleAreaScreen.Top
        End If
    End Function

    Private Sub EnableControls()
        Dim pMD As McMMData = GetParentMD()
        If Not pMD Is Nothing Then

            ' Each button mirrors whether the measurement data reports the matching tool as
            ' enabled. When there is no data, every button keeps its previous state.
            ButtonAngle.Enabled = pMD.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtlAngleBetweenLines, Nothing, True)
            ButtonMin.Enabled = pMD.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtMinDist, Nothing, True)
            ButtonCCenter.Enabled = pMD.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtDistBetweenCenters, Nothing, True)
            ButtonMax.Enabled = pMD.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtMaxDist, Nothing, True)

            ButtonFirstPt.Enabled = pMD.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtFirstPt, Nothing, True)
            ButtonCenterPt.Enabled = pMD.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtCenterPt, Nothing, True)
            ButtonLastPt.Enabled = pMD.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtLastPt, Nothing, True)
            DeleteSel.Enabled = pMD.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtDeleteSel, Nothing, True)

            Dim bCanCalibrate As Boolean = False

            ' Calibration and the X-axis button need exactly one selected subfeature whose type
            ' has the line bit set. The test is a bitwise And, so a type combining the line flag
            ' with others also qualifies.
            If pMD.SelectedSubFeatures.Count = 1 Then
                Dim subf As McMMSubFeature = pMD.SelectedSubFeatures.Item(0)
                If (subf.FeatureType And McMMSubFeature.mcmmsfTypes.mcmmsfLine) <> 0 Then
                    bCanCalibrate = True
                End If
            End If

            ButtonCalibr.Enabled = bCanCalibrate
            ButtonSetAsX.Enabled = bCanCalibrate
        End If
    End Sub

    Dim m_Parent As McView
    Public Sub ShowPopup(ByRef parent As McView, Optional ByVal bNewPos As Boolean = True)

        ' Stored before the base call so that GetParentMD and the location methods have a view to
        ' use.
        Me.m_Parent = parent
        Me.ShowPopupBase(parent, bNewPos)
    End Sub

    Public Sub UpdatePosition()
        ' Position is set before enabling, both from the current selection.
        SetNewPosition()
        EnableControls()
    End Sub

#End Region

#Region "Popup Toolbar Handlers"
    ''' <summary>
    ''' Each measurement button uses the same pattern: add one derived measurement of its type from
    ''' the current selection, then refresh via AfterClick, skipping both when no data exists.
    ''' </summary>
    Private Sub ButtonAngle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAngle.Click
        Dim pMD As McMMData = GetParentMD()
        If Not pMD Is Nothing Then
            pMD.AddDerivedMeasurement(McMeasurements.enumMMDTypes.mmtdAngleBetweenLines, "", Nothing)
            AfterClick()
        End If
    End Sub

    Private Sub ButtonMin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonMin.Click
        Dim pMD As McMMData = GetParentMD()
        If Not pMD Is Nothing Then
            pMD.AddDerivedMeasurement(McMeasurements.enumMMDTypes.mmtdMinDist, "", Nothing)
            AfterClick()
        End If

    End Sub

    Private Sub ButtonCCenter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCCenter.Click
        Dim pMD As McMMData = GetParentMD()
        If Not pMD Is Nothing Then
            pMD.AddDerivedMeasurement(McMeasurements.enumMMDTypes.mmtdDistBetweenCenters, "", Nothing)
            AfterClick()
        End If
    End Sub

    Private Sub ButtonMax_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonMax.Click
        Dim pMD As McMMData = GetParentMD()
        If Not pMD Is Nothing Then
            pMD.AddDerivedMeasurement(McMeasurements.enumMMDTypes.mmtdMaxDist, "", Nothing)
            AfterClick()
        End If
    End Sub

    Private Sub ButtonFirstPt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonFirstPt.Click
        Dim pMD As McMMData = GetParentMD()
        If Not pMD Is Nothing Then
            pMD.AddDerivedMeasurement(McMeasurements.enumMMDTypes.mmtdFirstPt, "", Nothing)
            AfterClick()
        End If
    End Sub

    Private Sub ButtonCenterPt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCenterPt.Click
        Dim pMD As McMMData = GetParentMD()
        If Not pMD Is Nothing Then
            pMD.AddDerivedMeasurement(McMeasurements.enumMMDTypes.mmtdCenterPt, "", Nothing)
            AfterClick()
        End If

    End Sub

    Private Sub ButtonLastPt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonLastPt.Click
        Dim pMD As McMMData = GetParentMD()
        If Not pMD Is Nothing Then
            pMD.AddDerivedMeasurement(McMeasurements.enumMMDTypes.mmtdLastPt, "", Nothing)
            AfterClick()
        End If
    End Sub

    Private Sub ButtonCalibr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCalibr.Click
        Dim pMD As McMMData = GetParentMD()
        If Not pMD Is Nothing Then
            Try
                ' Failures are reported through ShowError rather than rethrown, and AfterClick
                ' sits outside the Try, so the bar refreshes even after an error.
                gManualMeasurements.CalibrateByFeature(Nothing, "mLnLength", pMD.Image, True, False)
            Catch ex As Exception
                g_pApp.ShowError("Error in procedure ButtonCalibr_Click of Class PopupBar", ex)
            End Try
            AfterClick()
        End If
    End Sub
    ''' <summary>
    ''' pMD is only checked for existence; the command is executed without arguments. As with
    ''' calibration, errors are shown and the bar is still refreshed.
    ''' </summary>
    Private Sub ButtonSetAsX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonSetAsX.Click
        Dim pMD As McMMData = GetParentMD()
        If Not pMD Is Nothing Then
            Try
                Dim cmd As New SetAsXAxisCommand
                cmd.Execute()
                cmd = Nothing
            Catch ex As Exception
                g_pApp.ShowError("Error in procedure ButtonSetAsX_Click of Class PopupBar", ex)
            End Try
            AfterClick()
        End If
    End Sub

#End Region
End Class
