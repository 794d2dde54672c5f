' Builds the gallery view that shows an image document's frames as a grid of thumbnails. The
' constructor runs inside the ISupportInitialize batch the class implements. It takes the
' application's image collection, adding image sets only for the Label product tier, and reads
' frame and display options from the "Application"/"GalleryView" settings. It then loads the
' frames and derives the magnification limits from the frame size. The frames panel, context bar,
' dimension combo box and other controls are built last, because they read the state set up
' earlier.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Sets
Imports QuavoFen.Viewers.Surfaceplot
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Calibrations

Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D


Partial Public Class McGalleryView
    Inherits QuavoFen.IQL.Application.McDocumentViewTemplate
    Implements QuavoFen.IQL.Application.IMcDocumentView
    Implements QuavoFen.IQL.Application.IMcDocumentViewContextBar
    Implements System.ComponentModel.ISupportInitialize
    Implements QuavoFen.IQL.Application.IMcFramesHost

#Region " Windows Form Designer generated code "
#End Region


#Region "Private fields"
#End Region

#Region "Initialization"

    Public Sub New(ByVal mcApplication As McApplication, ByVal mcDocument As IMcDocument)

        ' BeginInit comes before InitializeComponent, so the designer setup and everything below
        ' run inside one initialization batch.
        BeginInit()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        '----------------------------------------------------------------------------------
        ' Application
        '----------------------------------------------------------------------------------

        m_mcApplication = mcApplication
        m_rControl = Nothing

        '----------------------------------------------------------------------------------
        ' Document
        '----------------------------------------------------------------------------------

        m_mcDocument = mcDocument

        '----------------------------------------------------------------------------------
        ' Images
        '----------------------------------------------------------------------------------

        m_mcImages = m_mcApplication.Engine.Images

        ' Image sets are only requested when the Label tier flag is set; every other tier leaves
        ' m_mcImageSets empty.
        If McApplication.ThisApplication.Info.ProductTier.HasFlag(McApplication.McInformation.ProductTiers.Label) Then
            Try
                ' CObj makes the ImageSets access late-bound, so a missing member or failed cast
                ' only shows up at run time; the Catch then leaves image sets as Nothing instead
                ' of failing construction.
                m_mcImageSets = CType(CObj(m_mcApplication.Engine).ImageSets, McImageSets)
            Catch ex As Exception
                m_mcImageSets = Nothing
            End Try
        Else
            m_mcImageSets = Nothing
        End If

        ' For this product code the Edit and Close ribbon buttons are hidden, so those actions are
        ' not offered from the gallery.
        If McApplication.ThisApplication.Info.ProductCode = McApplication.McInformation.ProductCodes.ViewerHP3D Then
            Me.rbEdit.Visible = False
            Me.rbClose.Visible = False
        End If

        '----------------------------------------------------------------------------------
        ' Image & ImageSet
        '----------------------------------------------------------------------------------

        Me.m_mcImage = Nothing
        Me.m_mcImageSet = Nothing

        '----------------------------------------------------------------------------------
        ' Frames
        '----------------------------------------------------------------------------------

        Me.m_sImageSize = Nothing

        ' The frame and selection lists are created empty here rather than left as Nothing, so
        ' later code can add to them straight away.
        Me.m_alFrames = New ArrayList
        ' Nothing for an Integer is 0, so the count stays zero until SetFrames fills it.
        Me.m_iFramesCount = Nothing

        Me.m_mcActiveFrame = Nothing
        Me.m_alSelectedFrames = New ArrayList

        '----------------------------------------------------------------------------------
        ' Frames options (view)
        '----------------------------------------------------------------------------------

        Me.m_bAddActiveFrameOnly = CBool(DirectCast(m_mcApplication.Settings("Application", "GalleryView"), IMcSettings).Get("m_bAddActiveFrameOnly", False))

        ' Each option falls back to the second argument given to Get, here 5, when the setting has
        ' no stored value.
        Me.m_iAddLocation = CInt(DirectCast(m_mcApplication.Settings("Application", "GalleryView"), IMcSettings).Get("m_iAddLocation", 5))
        ' DiffSeqOption 
        Me.m_mcDiffSeqOpt = CType(DirectCast(m_mcApplication.Settings("Application", "GalleryView"), IMcSettings).Get("m_mcDiffSeqOpt", mcDiffSeqOpt.ShowAllDiffsPadWrap), mcDiffSeqOpt)
        ' ShowRange
        Me.m_bShowRange = Nothing

        ' Both range ends start at 1 (ranges are 1-based); the end is widened to the full frame
        ' count once SetFrames has run.
        Me.m_iRangeStart = 1
        Me.m_iRangeEnd = 1

        ' ShowEvery
        Me.m_bShowEvery = Nothing

        Me.m_iShowEvery = CInt(DirectCast(m_mcApplication.Settings("Application", "GalleryView"), IMcSettings).Get("m_iShowEvery", 2))
        ' frame numbers
        m_bFrameNumber = CBool(DirectCast(m_mcApplication.Settings("Application", "GalleryView"), IMcSettings).Get("m_bFrameNumber", True))
        m_bFrameAbsTime = CBool(DirectCast(m_mcApplication.Settings("Application", "GalleryView"), IMcSettings).Get("m_bFrameAbsTime", False))
        m_bFrameRelTime = CBool(DirectCast(m_mcApplication.Settings("Application", "GalleryView"), IMcSettings).Get("m_bFrameRelTime", False))


        '----------------------------------------------------------------------------------
        ' View filtering options
        '----------------------------------------------------------------------------------
        Me.m_mcDimension = mcImageSetDimensions.None

        '----------------------------------------------------------------------------------
        ' Set options
        '----------------------------------------------------------------------------------
        Me.m_bShowEmpty = CBool(DirectCast(m_mcApplication.Settings("Application", "GalleryView"), IMcSettings).Get("m_bShowEmpty", False))

        ' SetFrames is the only call between clearing m_sImageSize and the magnification maths
        ' below, so that maths relies on the size being known by then.
        SetFrames(True)
        ' A range of 1 to m_iFramesCount covers every frame, so by default no frames are filtered
        ' out.
        Me.m_iRangeEnd = Me.m_iFramesCount

        Me.m_sFrameSize = Nothing

        Me.m_ViewSettings = New QuavoFen.IQL.Application.ViewSettingsChangedEventArgs

        Me.m_ViewSettings.AutoZoomMode = QuavoFen.IQL.Application.ViewSettingsChangedEventArgs.mcAutoZoomMode.Disabled
        ' Auto zoom is turned off, and each And Not clears one CanAutoZoomMode flag while keeping
        ' the others, so width, both, plane and height fitting are all unavailable.
        Me.m_ViewSettings.CanAutoZoomMode = Me.m_ViewSettings.CanAutoZoomMode And Not QuavoFen.IQL.Application.ViewSettingsChangedEventArgs.mcCanAutoZoomMode.Width
        Me.m_ViewSettings.CanAutoZoomMode = Me.m_ViewSettings.CanAutoZoomMode And Not QuavoFen.IQL.Application.ViewSettingsChangedEventArgs.mcCanAutoZoomMode.Both
        Me.m_ViewSettings.CanAutoZoomMode = Me.m_ViewSettings.CanAutoZoomMode And Not QuavoFen.IQL.Application.ViewSettingsChangedEventArgs.mcCanAutoZoomMode.Plane
        Me.m_ViewSettings.CanAutoZoomMode = Me.m_ViewSettings.CanAutoZoomMode And Not QuavoFen.IQL.Application.ViewSettingsChangedEventArgs.mcCanAutoZoomMode.Height

        Me.m_ViewSettings.HandleMagnification = True
        'The bug occurs when the Po3D sample image is first opened in the Gallery View. The frame size is 2240x1760 pixels. 
        'The Gallery View now displays fuzzy images. 
        'Reason: The combination of the default display settings and this "if you then zoom to 100%" produces image magnification 0.22x. 
        'That is why your code reverts to 0.2x default first value.
        Me.m_ViewSettings.MagnificationMinimum = Math.Max(CInt(32 / 10 * 1000 / Math.Max(Me.m_sImageSize.Width, Me.m_sImageSize.Height)), 1)
        ' The maximum works out to 20 / 10 * 1000 = 2000, on the same scale as the minimum and the
        ' value.
        Me.m_ViewSettings.MagnificationMaximum = 20 / 10 * 1000
        ' The default shrinks as frames get larger. For a 2240-pixel side, 12800 / 2240 ≈ 5.71 and
        ' CInt rounds it to 6. The minimum on the line above gives 3200 / 2240 ≈ 1.43, which
        ' rounds to 1, and Math.Max keeps it at least 1.
        Me.m_ViewSettings.MagnificationValue = CInt(128 / 10 * 1000 / Math.Max(Me.m_sImageSize.Width, Me.m_sImageSize.Height))
        ' The panel is laid out after the magnification limits and value are assigned.
        SetFramesPanel()

        '----------------------------------------------------------------------------------
        ' IMcToolBarFrameReference
        '----------------------------------------------------------------------------------
        m_rControl = Nothing
        Me.m_sLastTab = Nothing
        ' The context bar gets this view and the application, so it can act on the gallery's
        ' current state.
        Me.m_mcContextBar = New McContextBar(Me.m_mcApplication, Me)
        Me.m_bActive = False

        '----------------------------------------------------------------------------------
        ' McGallery.AddBlank
        ' 2012.01.31
        '----------------------------------------------------------------------------------
        Me.m_dFrameCollector = Nothing

        m_mcApplication.Ribbon.ActivateContextualTab = True

        ' The dimension combo box and the other controls are filled last, once the frames,
        ' settings and context bar exist.
        InitDimensionsComboBox()
        InitControls()

    End Sub

#End Region

End Class
