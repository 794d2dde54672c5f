' Holds the state of one tiling document: a graphics overlay built on a 1×1 placeholder image, a
' group object for the tile bitmaps, and a set of alignment, stitching, result and display
' options. The constructor sets the document name, then runs InitControls and LoadSettings between
' BeginInit and EndInit. InitControls builds the overlay, empties the undo stack, calls Backup and
' writes every option default, so LoadSettings runs after all defaults are in place. Most option
' setters raise OptionsChanged only when the value actually changes. Display options such as
' resize, aspect ratio, info, boundaries and transparency also push the new value onto each object
' returned by GetGraphObjBitmaps. Stitching order is stored per tile in its McUserData and exposed
' as indices into the tile list sorted by ComparerID.
Imports System.ComponentModel
Imports System.Drawing
Imports QuavoFen.IQL.Sets
Imports QuavoFen.Utilities.Interop
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.IQL.Align
Imports QuavoFen.IQL.ObjectManager
Imports System.Windows.Forms

''' <summary>
'''  Class to represent the state of the tiling document.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Partial Public Class McTilingDocument
    Implements ISupportInitialize, IMcDocument, IMcUndoable

#Region " Member variables "

    ''' <summary>
    ''' Read by the ROIMode setter: while it is True, that setter raises no OptionsChanged. The
    ''' constructor and the Transparency setter bracket their work with BeginInit and EndInit.
    ''' </summary>
    Protected m_bInit As Boolean
    Private _filename As String
    ''' <summary>
    ''' Tiny image created in the application's image collection only so that the overlay operator
    ''' has an image to attach to.
    ''' </summary>
    Private m_mcTempImage As McImage

    ''' <summary>
    ''' Declared WithEvents so that handlers elsewhere in this partial class can bind to the
    ''' overlay's events with Handles clauses.
    ''' </summary>
    Private WithEvents m_mcGraphOverlay As McGraphOverlay
    ''' <summary>
    ''' Container that the Transparency setter fills with every tile bitmap when transparency is on
    ''' and empties when it is off.
    ''' </summary>
    Private m_mcGOGroup As McGraphObjGroup
    Private m_mcGORAlignment As McGraphObjRect
    Private m_mcGORResize As McGraphObjRect
    Private m_mcPMAreaSelected As McGraphObjRect
    Private m_mcPMAreaNear As McGraphObjRect

    Private m_mcPLStitchingOrder As McGraphObjPoly

    Private m_BackgroundFrame As McFrame

    Private m_bROIMode As Boolean
    ''' <summary>
    ''' Stays Nothing until it is assigned somewhere else. While it is Nothing, entering ROI mode
    ''' only styles the rectangle template and arms the rectangle tool.
    ''' </summary>
    Private m_mcROIRect As McGraphObjRect

    'Undo
    Private m_mcUndoStack As McUndoStack
    Private m_dcLastState As Dictionary(Of String, McUserData)

#End Region

#Region "Protected option variables"

    Private m_mcAlignMode As McAlignMode
    Private m_bFlipLR As Boolean
    Private m_bFlipTB As Boolean
    Private m_bZOrder As Boolean
    Private m_iColumns As Integer
    Private m_iRows As Integer
    Private m_iBorder As Integer
    Private m_iGapX As Integer
    Private m_iGapY As Integer

    Private m_mcStitchingMode As McStitchingMode
    Private m_bAutoResize As Boolean
    Private m_mcFreeStitching As Boolean
    Private m_mcOffsetCalculator As McOffsetCalculator
    ''' <summary>
    ''' Paired with m_mcOffsetCalculator. Both start as Nothing in InitControls.
    ''' </summary>
    Private m_OffsetCalculatorThread As Threading.Thread

    Private m_mcCorrelationMethod As mcCorrelationFFTMethod
    Private m_iOverlapX As Integer
    Private m_iOverlapY As Integer
    Private m_mcPreFilterType As mcTilingPreFilterType
    Private m_bUniformOverlaps As Boolean
    Private m_SearchRadiusPercent As Double
    Private m_MatchingThreshold As Double

    Private m_bStitchingOrder As Boolean
    Private m_bWaitingStitchingOrder As Boolean
    Private m_iStitchingOrder As Integer
    Private m_bCalculating As Boolean

    Private m_TilingResultType As eTilingResultType
    Private m_mcBlendingMethod As mcTileStitchingMethod
    Private m_bBoundaries As Boolean
#End Region

#Region "Unprotected option variables"

    Private m_BackImageType As eBackImageType
    Private m_BackSmoothing As Integer
    Private m_bAllowResize As Boolean
    Private m_bAspectRatio As Boolean
    Private m_bTransparency As Boolean
    Private m_bShowInfo As Boolean
    Private m_cBackground As Color

    Private m_Font As Font
    Private m_FontColor As Color
    Private m_FontShadow As Boolean

    Private m_iID As Integer 'Unique id for every document

#End Region

    Private _name As String

    ''' <summary>
    ''' The order matters: InitControls writes every default before LoadSettings runs, so any value
    ''' LoadSettings assigns replaces a default rather than being overwritten by it.
    ''' </summary>
    Public Sub New(ByVal filename As String)
        MyBase.new()
        _filename = filename
        _name = My.Resources.sTilingView
        Me.BeginInit()
        InitControls()
        LoadSettings()
        Me.EndInit()
    End Sub

    Private Sub InitControls()
        Dim mcApp As McApplication = McApplication.ThisApplication
        ' Placeholder image whose only job is to host the overlay operator created on the next
        ' line.
        m_mcTempImage = mcApp.Images.Add("TilingTempImage", 1, 1, 1, 1, McImageCreateFlags.mciTypeDefault)
        m_mcGraphOverlay = CType(mcApp.CreateOperator("McGraphOverlay", m_mcTempImage, "TilingOverlay"), McGraphOverlay)

        ' Drops only the local reference to the application object. The overlay and image fields
        ' keep their own references.
        mcApp = Nothing
        m_mcGraphOverlay.SnapToGrid = 1

        ' Both flags are named in the index as the mask, but the value carries only
        ' mcGROFAllowOverlapping. Of the two masked flags, only overlapping is switched on.
        With CType(m_mcGraphOverlay, IMcGraphOverlayEx)
            .OptionFlags(McGraphOverlayOptionFlags.mcGROFDisableNotifyExtentsChanged Or _
            McGraphOverlayOptionFlags.mcGROFAllowOverlapping) = McGraphOverlayOptionFlags.mcGROFAllowOverlapping
        End With

        ' The tile group is created first on the overlay. GroupType must be set before
        ' NotifyCreationComplete is called on it.
        m_mcGOGroup = m_mcGraphOverlay.Add("McGraphObjGroup", 0)
        m_mcGOGroup.GroupType = McGraphObjGroupType.mcGraphObjGroupTypeNormal
        CType(m_mcGOGroup, IMcGraphObjGroup).NotifyCreationComplete()

        m_mcGORAlignment = Nothing
        m_mcGORResize = Nothing
        m_mcPMAreaSelected = Nothing
        m_mcPMAreaNear = Nothing

        m_bROIMode = False
        m_mcROIRect = Nothing

        m_mcUndoStack = New McUndoStack

        ' Called once the new undo stack exists. It runs before the option defaults below are
        ' assigned.
        Me.Backup()

        'Option defaults
        m_mcAlignMode = McAlignMode.mcaiCascade
        m_bFlipLR = False
        m_bFlipTB = False
        m_bZOrder = False
        m_iColumns = 0
        m_iRows = 0
        m_iBorder = 25
        m_iGapX = 0
        m_iGapY = 0
        ' Defaults: snap-to-edge stitching, a 25-unit border, no gaps, and 50-unit overlaps in X
        ' and Y.
        m_mcStitchingMode = McStitchingMode.mcstSnapToEdge
        m_bAutoResize = False
        m_mcFreeStitching = True

        m_mcOffsetCalculator = Nothing
        m_OffsetCalculatorThread = Nothing

        m_mcCorrelationMethod = mcCorrelationFFTMethod.mcCorrelationFFTPhaseOnly

        m_iOverlapX = 50
        m_iOverlapY = 50
        m_mcPreFilterType = mcTilingPreFilterType.mctpfYPeriodicity
        m_bUniformOverlaps = False
        m_SearchRadiusPercent = 50
        m_MatchingThreshold = 0 'disabled by default

        m_bStitchingOrder = False
        m_bWaitingStitchingOrder = False
        m_iStitchingOrder = 0
        m_bCalculating = False

        m_TilingResultType = eTilingResultType.eTilingResultImage
        m_mcBlendingMethod = mcTileStitchingMethod.mctsmMaximum
        m_bBoundaries = False

        'Trans
        m_bAllowResize = False
        m_bAspectRatio = True
        m_bTransparency = True
        m_bShowInfo = False
        m_cBackground = Color.Black

        'Text.
        With CType(m_mcGraphOverlay.Template("McGraphObjText"), McGraphObjText)
            m_Font = McCOMFontSupport.GetFont(.Font)
            m_FontColor = ColorTranslator.FromOle(.TextColor)
        End With

        'Background.
        m_BackImageType = eBackImageType.eBackImageAverage
        m_BackSmoothing = 0
        m_iID = 0
    End Sub

    Public ReadOnly Property Overlay() As McGraphOverlay
        Get
            Return m_mcGraphOverlay
        End Get
    End Property

    ''' <summary>
    ''' Each read calls GetGraphObjBitmaps again, so the count reflects the overlay at the moment of
    ''' the call.
    ''' </summary>
    Public ReadOnly Property BitmapCount() As Integer
        Get
            Return Me.GetGraphObjBitmaps.Count
        End Get
    End Property

    Public ReadOnly Property BitmapSelectedCount() As Integer
        Get
            Return Me.GetGraphObjBitmapsSelected.Count
        End Get
    End Property

    ''' <summary>
    ''' True only when at least one tile exists and every tile's McUserData reports XYValid. An
    ''' empty overlay yields False. With three tiles where the second is not XYValid, the loop stops
    ''' at the second tile and returns False.
    ''' </summary>
    Public ReadOnly Property XYZValid() As Boolean
        Get
            Dim bValid As Boolean = False
            Dim mcGOBitmaps As ArrayList = Me.GetGraphObjBitmaps()
            If mcGOBitmaps.Count > 0 Then
                bValid = True
                For Each mcGO As McGraphObj In mcGOBitmaps
                    If Not CType(mcGO.UserData, McUserData).XYValid Then
                        bValid = False
                        Exit For
                    End If
                Next
            End If
            Return bValid
        End Get
    End Property

    Public Property ROIMode() As Boolean
        Get
            Return m_bROIMode
        End Get
        Set(ByVal bROI As Boolean)
            ' Unlike the other setters there is no change check, so assigning the current value
            ' still restyles the tiles and raises OptionsChanged.
            m_bROIMode = bROI

            If m_bROIMode Then
                ' While an ROI is being drawn or edited, tiles lose grid snapping. Leaving ROI
                ' mode restores mcObjSnapToGrid on every tile.
                For Each mcGO As McGraphObj In Me.GetGraphObjBitmaps
                    mcGO.Style(mcGraphObjStyle.mcObjSnapTo) = mcGraphObjStyle.mcObjSnapToNone
                Next

                If m_mcROIRect Is Nothing Then
                    ' Only the overlay's rectangle template is styled here: no fill, a visible
                    ' green border, and no border fill style. Rectangles drawn afterwards with the
                    ' McGraphObjRect tool pick up this look.
                    Dim mcROIRect As McGraphObjRect = m_mcGraphOverlay.Template("McGraphObjRect")
                    mcROIRect.Style(mcGraphObjStyle.mcObjFillBorder) = 0
                    mcROIRect.Style(mcGraphObjStyle.mcObjVisible) = mcGraphObjStyle.mcObjVisible
                    mcROIRect.FillStyle = McGraphObjFillStyle.mcFillStyleNone
                    mcROIRect.BorderColor = RGB(0, 255, 0)
                    mcROIRect = Nothing

                    m_mcGraphOverlay.SelectTool("", "McGraphObjRect")
                Else
                    ' An existing ROI is reshown and selected under the select tool rather than
                    ' redrawn.
                    m_mcROIRect.Style(mcGraphObjStyle.mcObjVisible) = mcGraphObjStyle.mcObjVisible
                    m_mcROIRect.Selected = True
                    m_mcGraphOverlay.SelectTool("McGraphToolSelect")
                End If
            Else
                For Each mcGO As McGraphObj In Me.GetGraphObjBitmaps
                    mcGO.Style(mcGraphObjStyle.mcObjSnapTo) = mcGraphObjStyle.mcObjSnapToGrid
                Next

                If Not m_mcROIRect Is Nothing Then
                    ' Leaving ROI mode only hides the rectangle. It stays in m_mcROIRect and is
                    ' shown again the next time ROI mode is entered.
                    m_mcROIRect.Style(mcGraphObjStyle.mcObjVisible) = 0
                End If

                m_mcGraphOverlay.SelectTool("McGraphToolSelect")
            End If

            If Not m_bInit Then
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public ReadOnly Property ROIRect() As McGraphObjRect
        Get
            Return m_mcROIRect
        End Get
    End Property

    ''' <summary>
    ''' Like most setters below, this one compares before assigning, so writing the current value
    ''' back raises no OptionsChanged.
    ''' </summary>
    Public Property AlignMode() As McAlignMode
        Get
            Return m_mcAlignMode
        End Get
        Set(ByVal mcAlignModeNew As McAlignMode)
            If m_mcAlignMode <> mcAlignModeNew Then
                m_mcAlignMode = mcAlignModeNew
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property FlipLR() As Boolean
        Get
            Return m_bFlipLR
        End Get
        Set(ByVal bFlipLR As Boolean)
            If m_bFlipLR <> bFlipLR Then
                m_bFlipLR = bFlipLR
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property FlipTB() As Boolean
        Get
            Return m_bFlipTB
        End Get
        Set(ByVal bFlipTB As Boolean)
            If m_bFlipTB <> bFlipTB Then
                m_bFlipTB = bFlipTB
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property ZOrder() As Boolean
        Get
            Return m_bZOrder
        End Get
        Set(ByVal bZOrder As Boolean)
            If m_bZOrder <> bZOrder Then
                m_bZOrder = bZOrder
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property Columns() As Integer
        Get
            Return m_iColumns
        End Get
        Set(ByVal iColumns As Integer)
            If m_iColumns <> iColumns Then
                m_iColumns = iColumns
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property Rows() As Integer
        Get
            Return m_iRows
        End Get
        Set(ByVal iRows As Integer)
            If m_iRows <> iRows Then
                m_iRows = iRows
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property Border() As Integer
        Get
            Return m_iBorder
        End Get
        Set(ByVal iBorder As Integer)
            If m_iBorder <> iBorder Then
                m_iBorder = iBorder
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Gap setter raises a single OptionsChanged when either dimension differs. For example,
    ''' going from (0,0) to (10,0) raises it once and updates both fields.
    ''' </summary>
    Public Property Gap() As Size
        Get
            Return New Size(m_iGapX, m_iGapY)
        End Get
        Set(ByVal sz As Size)
            If m_iGapX <> sz.Width Or m_iGapY <> sz.Height Then
                m_iGapX = sz.Width
                m_iGapY = sz.Height
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property StitchingMode() As McStitchingMode
        Get
            Return m_mcStitchingMode
        End Get
        Set(ByVal mcStitchingModeNew As McStitchingMode)
            If m_mcStitchingMode <> mcStitchingModeNew Then
                m_mcStitchingMode = mcStitchingModeNew
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property AutoResize() As Boolean
        Get
            Return m_bAutoResize
        End Get
        Set(ByVal bAutoResize As Boolean)
            If m_bAutoResize <> bAutoResize Then
                m_bAutoResize = bAutoResize
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property CorrelationMethod() As mcCorrelationFFTMethod
        Get
            Return m_mcCorrelationMethod
        End Get
        Set(ByVal mcNewCorrelationMethod As mcCorrelationFFTMethod)
            If m_mcCorrelationMethod <> mcNewCorrelationMethod Then
                m_mcCorrelationMethod = mcNewCorrelationMethod
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same rule as Gap. The default overlap is 50 in both X and Y.
    ''' </summary>
    Public Property Overlap() As Size
        Get
            Return New Size(m_iOverlapX, m_iOverlapY)
        End Get
        Set(ByVal sz As Size)
            If m_iOverlapX <> sz.Width Or m_iOverlapY <> sz.Height Then
                m_iOverlapX = sz.Width
                m_iOverlapY = sz.Height
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property PreFilterType() As mcTilingPreFilterType
        Get
            Return m_mcPreFilterType
        End Get
        Set(ByVal mcNewPreFilterType As mcTilingPreFilterType)
            If m_mcPreFilterType <> mcNewPreFilterType Then
                m_mcPreFilterType = mcNewPreFilterType
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property UniformOverlaps() As Boolean
        Get
            Return m_bUniformOverlaps
        End Get
        Set(ByVal bUniform As Boolean)
            If m_bUniformOverlaps <> bUniform Then
                m_bUniformOverlaps = bUniform
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property SearchRadiusPercent() As Double
        Get
            Return m_SearchRadiusPercent
        End Get
        Set(ByVal dblNewSearchRadiusPercent As Double)
            ' Doubles are compared exactly, so any difference, however small, counts as a change.
            If m_SearchRadiusPercent <> dblNewSearchRadiusPercent Then
                m_SearchRadiusPercent = dblNewSearchRadiusPercent
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property MatchingThreshold() As Double
        Get
            Return m_MatchingThreshold
        End Get
        Set(ByVal dblThreshold As Double)
            If m_MatchingThreshold <> dblThreshold Then
                m_MatchingThreshold = dblThreshold
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property StitchingOrder() As Boolean
        Get
            Return m_bStitchingOrder
        End Get
        Set(ByVal bStitchingOrder As Boolean)
            If m_bStitchingOrder <> bStitchingOrder Then
                m_bStitchingOrder = bStitchingOrder
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter sorts tiles by ComparerID and keeps those with StitchingOrder &gt;= 0. It sorts
    ''' them with ComparerStitchingOrder and returns each one's index in the ID-sorted list. For
    ''' example, tiles A, B and C with orders 1, -1 and 0 give [C, A], which is returned as [2, 0].
    ''' Indices depend on the current set of tiles, so adding or removing a tile shifts them.
    ''' </summary>
    Public Property StitchingOrderList() As List(Of Integer)
        Get
            Dim orderList As New List(Of Integer)
            Dim mcGOBitmaps As ArrayList = Me.GetGraphObjBitmaps
            Dim stitchList As New ArrayList
            mcGOBitmaps.Sort(New ComparerID)
            For Each mcG0 As McGraphObj In mcGOBitmaps
                If CType(mcG0.UserData, McUserData).StitchingOrder >= 0 Then
                    stitchList.Add(mcG0)
                End If
            Next
            stitchList.Sort(New ComparerStitchingOrder)
            For Each mcG0 As McGraphObj In stitchList
                orderList.Add(mcGOBitmaps.IndexOf(mcG0))
            Next
            Return orderList
        End Get
        Set(ByVal orderList As List(Of Integer))
            ' The setter uses the same ID order as the getter, so the two round-trip. Each tile i
            ' gets orderList.IndexOf(i), so [2, 0] gives A=1, B=-1, C=0. Tiles missing from the
            ' list get -1, a duplicated index takes its first position, and a Nothing list resets
            ' every tile to -1.
            Dim mcGOBitmaps As ArrayList = Me.GetGraphObjBitmaps
            mcGOBitmaps.Sort(New ComparerID)
            If Not orderList Is Nothing Then
                For i As Integer = 0 To mcGOBitmaps.Count - 1
                    CType(CType(mcGOBitmaps.Item(i), McGraphObj).UserData, McUserData).StitchingOrder = orderList.IndexOf(i)
                Next
            Else
                For i As Integer = 0 To mcGOBitmaps.Count - 1
                    CType(CType(mcGOBitmaps.Item(i), McGraphObj).UserData, McUserData).StitchingOrder = -1
                Next
            End If
        End Set
    End Property
    Public ReadOnly Property WaitingStitchingOrder() As Boolean
        Get
            Return m_bWaitingStitchingOrder
        End Get
    End Property

    Public ReadOnly Property Calculating() As Boolean
        Get
            Return m_bCalculating
        End Get
    End Property

    Public Property AllowResize() As Boolean
        Get
            Return m_bAllowResize
        End Get
        Set(ByVal bAllowResize As Boolean)
            If m_bAllowResize <> bAllowResize Then
                m_bAllowResize = bAllowResize
                For Each mcGO As McGraphObj In Me.GetGraphObjBitmaps
                    ' When resizing is allowed, the resizable style plus horizontal and vertical
                    ' sizing are set on every tile. Otherwise the style is cleared to 0.
                    mcGO.Style(mcGraphObjStyle.mcObjIsResizable) = IIf(m_bAllowResize, _
                        mcGraphObjStyle.mcObjIsResizable Or mcGraphObjStyle.mcObjCanHorizontalSize _
                        Or mcGraphObjStyle.mcObjCanVerticalSize, 0)
                Next
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property AspectRatio() As Boolean
        Get
            Return m_bAspectRatio
        End Get
        Set(ByVal bAspectRatio As Boolean)
            If m_bAspectRatio <> bAspectRatio Then
                m_bAspectRatio = bAspectRatio
                For Each mcGO As McGraphObj In Me.GetGraphObjBitmaps
                    ' Square is reached through a late-bound Object call, resolved at run time on
                    ' each tile, to lock or free its aspect ratio.
                    CObj(mcGO).Square = m_bAspectRatio
                Next
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property Transparency() As Boolean
        Get
            Return m_bTransparency
        End Get
        Set(ByVal bTransparency As Boolean)
            If m_bTransparency <> bTransparency Then
                m_bTransparency = bTransparency
                ' The regrouping is wrapped in BeginInit and EndInit. When the value is True every
                ' tile is added to m_mcGOGroup. When it is False the whole group is ungrouped.
                Me.BeginInit()
                If m_bTransparency Then
                    For Each mcGO As McGraphObj In Me.GetGraphObjBitmaps
                        m_mcGOGroup.Group(mcGO)
                    Next
                Else
                    m_mcGOGroup.Ungroup()
                End If
                Me.EndInit()
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property ShowInfo() As Boolean
        Get
            Return m_bShowInfo
        End Get
        Set(ByVal bShowInfo As Boolean)
            If m_bShowInfo <> bShowInfo Then
                m_bShowInfo = bShowInfo
                For Each mcGO As McGraphObj In Me.GetGraphObjBitmaps
                    ' The flag is inverted onto the style: showing info clears mcObjInvisible, and
                    ' hiding it sets the flag.
                    mcGO.Style(mcGraphObjStyle.mcObjInvisible) = IIf(m_bShowInfo, 0, mcGraphObjStyle.mcObjInvisible)
                Next
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Public Property Boundaries() As Boolean
        Get
            Return m_bBoundaries
        End Get
        Set(ByVal bBoundaries As Boolean)
            If m_bBoundaries <> bBoundaries Then
                m_bBoundaries = bBoundaries
                For Each mcGO As McGraphObj In Me.GetGraphObjBitmaps
                    ' Only McGraphObjBitmap tiles carry ShowRectangle. Any other object returned
                    ' by GetGraphObjBitmaps is left unchanged.
                    If TypeOf mcGO Is McGraphObjBitmap Then
                        With CType(mcGO, McGraphObjBitmap)
                            .ShowRectangle = m_bBoundaries
                        End With
                    End If
                Next
                RaiseEvent OptionsChanged(Me)
            End If
        End Set
    End Property

    Private WithEvents m_StitchingTimer As System.Windows.Forms.Timer

#Region "Events"
    ''' <summary>
    ''' OptionsChanged is raised by the option setters above, always with this document as its
    ''' argument.
    ''' </summary>
    Public Event ImagesChanged As ImagesChangedEventHandler
    Public Event OptionsChanged As OptionsChangedEventHandler
    Public Event BackgroundChanged As BackgroundChangedEventHandler
    Public Event FontChanged As FontChangedEventHandler
#End Region

#Region " IMcDocument "

    ''' <summary>
    ''' Start at zero sources and compatible before any value has been cached.
    ''' </summary>
    Private _cachedSourcesCount As Integer = 0
    Private _cachedSourcesCompatible As Boolean = True

#End Region

End Class
