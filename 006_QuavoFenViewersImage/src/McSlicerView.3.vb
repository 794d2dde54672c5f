' Keeps three orthogonal McSeqView panes (center, right, bottom) and a 3D window in step with one
' shared cursor position, slice thickness, composition, crosshair and Z scale. The constructor
' first builds the viewers, which reads the voxel size and derives the Z scale, then runs the rest
' of setup inside a PauseRecording scope with m_IgnoreChange held true. Settings are then loaded
' and the ribbon controls are refreshed. Values given as (x,y,z) are passed to the right pane as
' (z,y,x) and to the bottom pane as (x,z,y). Changed options are written back to the
' "McSlicerView" settings section.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Sets.IMcImageSetSource
Imports System.ComponentModel
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Display.Viewer

Partial Public Class McSlicerView
    Inherits IQL.Application.McDocumentViewTemplate
    Implements IMcDocumentView, IMcDocumentViewMutable, IMcDocumentViewData, IMcFramesHost

#Region "Properties"

    ''' <summary>
    ''' The settings section that LoadSettings reads from and that the option setters write back to.
    ''' </summary>
    Public ReadOnly Property MySettings As McSettings
        Get
            Return _application.Settings("Application", "McSlicerView")
        End Get
    End Property


    ''' <summary>
    ''' Unlike Composition and ShowCrossHair, this setter has no equality check, so every assignment
    ''' reaches all four viewers and rewrites the setting.
    ''' </summary>
    Public Property UseAllSlices As Boolean
        Get
            Return m_AllSlices
        End Get
        Set(ByVal value As Boolean)
            m_AllSlices = value
            McSeqViewCenter.UseAllSlices = value
            McSeqViewRight.UseAllSlices = value
            McSeqViewBottom.UseAllSlices = value
            McWindow3D1.UseAllSlices = value
            MySettings.Set("UseAllSlices", m_AllSlices)
        End Set
    End Property

    ''' <summary>
    ''' Passing Nothing to SetSlicerPosition matches no pane, so every pane gets the new marker,
    ''' including the center one.
    ''' </summary>
    Property SlicerPosition As LONGPOINT3D
        Get
            Return Me.m_SlicerPosition
        End Get
        Set(ByVal value As LONGPOINT3D)
            m_SlicerPosition = value
            SetSlicerPosition(Nothing)
        End Set
    End Property

    ''' <summary>
    ''' The setter goes through SetSliceThickness, so a negative component in the assigned value
    ''' leaves that axis unchanged.
    ''' </summary>
    Property SliceThickness As LONGPOINT3D
        Get
            Return Me.m_SliceThickness
        End Get
        Set(ByVal value As LONGPOINT3D)
            SetSliceThickness(value.x, value.y, value.z)
        End Set
    End Property


    ''' <summary>
    ''' Any negative argument, including the default -1, keeps the current value for that axis. Each
    ''' pane gets the thickness in its own axis order; for example, (3,5,7) reaches the center pane
    ''' as (3,5,7), the right pane as (7,5,3) and the bottom pane as (3,7,5).
    ''' </summary>
    Public Sub SetSliceThickness(Optional ByVal X As Long = -1,
                                 Optional ByVal Y As Long = -1,
                                 Optional ByVal Z As Long = -1)
        If (X >= 0) Then m_SliceThickness.x = X
        If (Y >= 0) Then m_SliceThickness.y = Y
        If (Z >= 0) Then m_SliceThickness.z = Z
        Me.McSeqViewCenter.SetSliceThickness(m_SliceThickness.x, m_SliceThickness.y, m_SliceThickness.z)
        Me.McSeqViewRight.SetSliceThickness(m_SliceThickness.z, m_SliceThickness.y, m_SliceThickness.x)
        Me.McSeqViewBottom.SetSliceThickness(m_SliceThickness.x, m_SliceThickness.z, m_SliceThickness.y)
        Me.McWindow3D1.SetSliceThickness(m_SliceThickness.x, m_SliceThickness.y, m_SliceThickness.z)
    End Sub

#End Region

#Region "Constructor/Initialization/Destructor"

    ''' <summary>
    ''' Only builds the controls; no viewers are created on this path.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal application As McApplication, ByVal document As IMcDocument)
        ' This is the same flag SetSlicerPosition raises to stop call-backs into the slicer view.
        ' It stays true for the whole of construction and is cleared on the last line.
        m_IgnoreChange = True

        _application = application
        _document = document

        ' The list must be filled before CreateViewers, because each McSeqView receives it. Entry
        ' 0 is also used as the slice (z) axis in SetCenterLocation and SetupPositionSliders.
        Me.ViewerDisplayDimensions.Clear()
        Me.ViewerDisplayDimensions.Add(McDocumentViewTemplate.mcViewDimension.mcViewDimension2D)
        Me.ViewerDisplayDimensions.Add(McDocumentViewTemplate.mcViewDimension.mcViewDimension0)

        ' Runs before the later setup steps because SetXYScale, LoadSettings and the property
        ' setters all use the viewer fields.
        CreateViewers()
        Using New PauseRecording(_application)
            InitializeComponent()
            QuavoFen.Controls.Common.Vb.Common.SetCanCustomizeToTree(RibbonPanelSlicer, False)
            McWindow3D1.ShowInputRibbon = False
            m_ActiveViewer = McSeqView.SeqViewerType.Center
            SetSeqToolbarType(mcseqToolbarType.Union)
            SetCenterLocation()
            SetXYScale()
            ' Loaded after the viewers exist, because the setters forward values to them.
            ' UpdateRibbon follows so the controls show the loaded values.
            LoadSettings()
            UpdateRibbon()
            AddTooltips()
            application.ColorScheme.Apply()
            _application.Ribbon.ActivateContextualTab = True
        End Using
        m_IgnoreChange = False
    End Sub

    ''' <summary>
    ''' The Composition and ShowCrossHair setters exit early when the stored value equals the
    ''' current field, so in that case nothing is pushed to the viewers.
    ''' </summary>
    Private Sub LoadSettings()
        Composition = MySettings.Get("Composition", McSeqView.SeqViewerComposition.Maximum)
        ShowCrossHair = MySettings.Get("ShowCrossHair", True)
        CrossHairColor = MySettings.Get("CrossHairColor", System.Drawing.Color.Yellow)
        UseAllSlices = MySettings.Get("UseAllSlices", False)
        SetSliceThickness(MySettings.Get("SliceThicknessX", 1),
                          MySettings.Get("SliceThicknessY", 1),
                          MySettings.Get("SliceThicknessZ", 1))
    End Sub

    Private Sub SetCenterLocation()
        Dim image As McImage = GetDocumentImage()
        If (image Is Nothing) Then Exit Sub

        ' `/` gives a Double that is then stored in the position. For example, a width of 512
        ' gives a position of 256.
        Me.m_SlicerPosition.x = image.Width / 2
        Me.m_SlicerPosition.y = image.Height / 2
        Me.m_SlicerPosition.z = GetDimensionLength(ViewerDisplayDimensions(0)) / 2
        SetSlicerPosition(Nothing)
    End Sub

    Private Sub UpdateRibbon()

        ButtonItemMin.Checked = (m_Composition = McSeqView.SeqViewerComposition.Minimum)
        ButtonItemMax.Checked = (m_Composition = McSeqView.SeqViewerComposition.Maximum)
        CheckBoxShowCross.Checked = m_ShowCrossHair
        ColorPickerCross.SelectedColor = CrossHairColor
        ' Creating an image is disabled only while the BottomRight viewer is active.
        ButtonCreateImage.Enabled = Not (m_ActiveViewer = McSeqView.SeqViewerType.BottomRight)


        Dim VoxelSize As Double
        Dim DigitsAfterDecimal As Integer
        Dim LogStep As Double

        DigitsAfterDecimal = 2

        VoxelSize = Math.Max(m_VoxelSize.x, m_VoxelSize.y)
        DigitsAfterDecimal = _application.Settings("Application", "Formats").Get("DigitsAfterDecimal", 3)

        Me.DoubleInputVoxelX.DecimalPlaces = DigitsAfterDecimal
        Me.DoubleInputVoxelY.DecimalPlaces = DigitsAfterDecimal

        Me.DoubleInputVoxelX.Value = m_VoxelSize.x
        Me.DoubleInputVoxelY.Value = m_VoxelSize.y

        ' The Z voxel input is limited to 1/1000 through 1000 times the mean XY voxel size. For
        ' example, x = y = 0.5 gives a range of 0.0005 to 500. The range is set before the value
        ' is assigned.
        Dim Icentral As Double = (m_VoxelSize.x + m_VoxelSize.y) / 2
        Me.DoubleInputVoxelZ.Minimum = Icentral / 1000
        Me.DoubleInputVoxelZ.Maximum = Icentral * 1000

        Me.DoubleInputVoxelZ.Value = m_VoxelSize.z
        Me.DoubleInputVoxelZ.DecimalPlaces = DigitsAfterDecimal
        ' The step is ten raised to one less than GetAbsLog10 of the larger XY voxel size.
        LogStep = Math.Pow(10, QuavoFen.Controls.Common.Vb.Common.GetAbsLog10(VoxelSize) - 1)
        Me.DoubleInputVoxelZ.Increment = LogStep

        Me.LabelItemUnitX.Text = _units
        Me.LabelItemUnitY.Text = LabelItemUnitX.Text
        Me.LabelItemUnitZ.Text = LabelItemUnitX.Text

        SetupPositionSliders()
        ButtonItemAllSlices.Checked = UseAllSlices
        Me.McNumericWidthX.Value = SliceThickness.x
        Me.McNumericWidthY.Value = SliceThickness.y
        Me.McNumericWidthZ.Value = SliceThickness.z
        ' The width inputs are disabled while all slices are in use.
        Me.McNumericWidthX.Enabled = Not ButtonItemAllSlices.Checked
        Me.McNumericWidthY.Enabled = Not ButtonItemAllSlices.Checked
        Me.McNumericWidthZ.Enabled = Not ButtonItemAllSlices.Checked

    End Sub

    ''' <summary>
    ''' The sliders and numeric inputs run from 1 to the axis length, while positions are stored
    ''' zero-based. The maximum thickness equals the axis length.
    ''' </summary>
    Private Sub SetupPositionSliders()
        Dim image As McImage = GetDocumentImage()
        If (image Is Nothing) Then Exit Sub

        SliderItemX.Minimum = 1
        SliderItemY.Minimum = 1
        SliderItemZ.Minimum = 1

        SliderItemX.Maximum = image.Width
        SliderItemY.Maximum = image.Height
        SliderItemZ.Maximum = GetDimensionLength(ViewerDisplayDimensions(0))

        McNumericX.Minimum = SliderItemX.Minimum
        McNumericY.Minimum = SliderItemY.Minimum
        McNumericZ.Minimum = SliderItemZ.Minimum

        McNumericX.Maximum = SliderItemX.Maximum
        McNumericY.Maximum = SliderItemY.Maximum
        McNumericZ.Maximum = SliderItemZ.Maximum

        McNumericWidthX.Minimum = 1
        McNumericWidthY.Minimum = 1
        McNumericWidthZ.Minimum = 1

        McNumericWidthX.Maximum = McNumericX.Maximum
        McNumericWidthY.Maximum = McNumericY.Maximum
        McNumericWidthZ.Maximum = McNumericZ.Maximum

    End Sub


    ''' <summary>
    ''' The pane that caused the change (source) is skipped so it is not updated back. The 3D window
    ''' is always updated.
    ''' </summary>
    Private Sub SetSlicerPosition(ByVal source As McSeqView)
        If (Not (source Is McSeqViewCenter)) Then McSeqViewCenter.SetMarkerPosition(m_SlicerPosition.x, m_SlicerPosition.y, m_SlicerPosition.z)
        If (Not (source Is McSeqViewRight)) Then McSeqViewRight.SetMarkerPosition(m_SlicerPosition.z, m_SlicerPosition.y, m_SlicerPosition.x)
        If (Not (source Is McSeqViewBottom)) Then McSeqViewBottom.SetMarkerPosition(m_SlicerPosition.x, m_SlicerPosition.z, m_SlicerPosition.y)
        McWindow3D1.SetMarkerPosition(m_SlicerPosition.x, m_SlicerPosition.y, m_SlicerPosition.z)

        'Temporarily set ignore change to prevent call back to slicer view
        Dim bIgnoreChange As Boolean = m_IgnoreChange
        m_IgnoreChange = True
        ' Converts the zero-based position to the one-based slider scale, so position 0 shows as
        ' 1.
        Me.SliderItemX.Value = m_SlicerPosition.x + 1
        Me.SliderItemY.Value = m_SlicerPosition.y + 1
        Me.SliderItemZ.Value = m_SlicerPosition.z + 1
        McNumericX.Value = Me.SliderItemX.Value
        McNumericY.Value = Me.SliderItemY.Value
        McNumericZ.Value = Me.SliderItemZ.Value

        ' The earlier value is restored rather than set to False, so a call made during
        ' construction leaves the flag set.
        m_IgnoreChange = bIgnoreChange
        ' Records the new position each time it changes.
        McSlicerViewOptionsCommand.FromObject(Me).RecordProperty(McSlicerViewOptionsCommand.Properties.SlicerPosition)
    End Sub

    ''' <summary>
    ''' Returns the ratio of z voxel size to the mean XY voxel size. For example, (0.5, 0.5, 2)
    ''' gives 4. A zero mean gives 1, which avoids dividing by zero.
    ''' </summary>
    Private Function CalcZScale(ByVal p As DOUBLEPOINT3D) As Double
        Dim r As Double = (p.x + p.y) / 2
        Dim v As Double = 1
        If (r <> 0) Then v = p.z / r
        Return v
    End Function

    Private Sub SetVoxelSize()
        If (_document Is Nothing) Then Exit Sub

        Dim image As McImage = Nothing
        Dim data = _document.Data

        If (TypeOf data Is McImageSet) Then
            Dim imageSet As McImageSet = CType(data, McImageSet)
            image = CType(imageSet, IMcImageSet).GetSourceAtLocation(ViewSetLocation, mcImageSetLocationMatchTypes.mcImageSetLocationMatchLower).Image
        Else
            image = CType(data, McImage)
        End If

        ' Both the voxel size and _units come from the 3D window. A negative z is made positive so
        ' the Z scale stays positive.
        m_VoxelSize = McWindow3D1.GetImageVoxelSize(data, _units)
        If (m_VoxelSize.z < 0) Then m_VoxelSize.z = Math.Abs(m_VoxelSize.z)

    End Sub

    Private Sub CreateViewers()
        ' The 3D window is created first because SetVoxelSize reads the voxel size through it.
        McWindow3D1 = Globals.CreateMcWindow3D(_application, _document, Me, ColorCompositeView)
        SetVoxelSize()
        m_ZScale = CalcZScale(m_VoxelSize)
        ' The center pane shows only x and y, so its scale is 1.0. The right and bottom panes each
        ' show z along one axis, so they use m_ZScale.
        McSeqViewCenter = New McSeqView(_application, _document, McSeqView.SeqViewerType.Center, 1.0, ViewerDisplayDimensions, Me)
        McSeqViewRight = New McSeqView(_application, _document, McSeqView.SeqViewerType.Right, m_ZScale, ViewerDisplayDimensions, Me)
        McSeqViewBottom = New McSeqView(_application, _document, McSeqView.SeqViewerType.Bottom, m_ZScale, ViewerDisplayDimensions, Me)

        m_PanScrollZoom.Pan = McSeqView.PanType.Pan
        m_PanScrollZoom.Scroll = McSeqView.ScrollType.None
        m_PanScrollZoom.Magnification = 1.0
    End Sub

    Public Sub SetXYScale()
        Using New PauseRecording(_application)
            McSeqViewCenter.ZScale = m_ZScale
            McSeqViewRight.ZScale = m_ZScale
            McSeqViewBottom.ZScale = m_ZScale
            ' The Z voxel size is rebuilt from the mean XY size. For example, XY 0.5 with ZScale 4
            ' gives 2.
            McWindow3D1.View3D.VoxelSizeZ = (McWindow3D1.View3D.VoxelSizeX + McWindow3D1.View3D.VoxelSizeY) / 2 * m_ZScale
            ResetZoom()
        End Using
    End Sub


    Public Property Composition As McSeqView.SeqViewerComposition
        Get
            Return Me.m_Composition
        End Get
        Set(ByVal value As McSeqView.SeqViewerComposition)
            ' An unchanged value returns early, so the viewers and settings are not touched.
            If (m_Composition = value) Then Exit Property
            m_Composition = value
            Me.McSeqViewCenter.Composition = m_Composition
            Me.McSeqViewRight.Composition = m_Composition
            Me.McSeqViewBottom.Composition = m_Composition
            MySettings.Set("Composition", m_Composition)
        End Set
    End Property

    Public Property ShowCrossHair As Boolean
        Get
            Return Me.m_ShowCrossHair
        End Get
        Set(ByVal value As Boolean)
            ' Unlike Composition, the crosshair setting also reaches the 3D window.
            If (m_ShowCrossHair = value) Then Exit Property
            m_ShowCrossHair = value
            McSeqViewCenter.ShowCrossHair = value
            McSeqViewRight.ShowCrossHair = value
            McSeqViewBottom.ShowCrossHair = value
            McWindow3D1.ShowCrossHair = value
            MySettings.Set("ShowCrossHair", m_ShowCrossHair)
        End Set
    End Property

#End Region


End Class
