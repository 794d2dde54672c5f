' Shows one image of an image set in a 3D viewer control and keeps the application engine's active
' image in step with it. The constructor configures the viewer. Assigning SetLocation runs
' UpdateView, which finds the set's source at that location, makes its image the engine's active
' image, and limits the active frames to those at each time point. It then hands the image to the
' viewer. Activation re-syncs the engine's active image to the set's current location, and closing
' the last window clears it.
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Engine
Imports System
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports System.Windows.Forms.Form
Imports QuavoFen.IQL.Display
Imports QuavoFen.IQL.Display.Viewer3D
Imports QuavoFen.IQL.ObjectManager
Public Class McSetView3D
    Implements IMcDocumentView
    Implements IMcDocumentViewFlags

#Region "crap"
    Dim m_IgnoreChange As Boolean
    Private WithEvents _application As McApplication
    Private _document As IMcDocument
    Private m_SlicerPosition As LONGPOINT3D
    ''' <summary>
    ''' Groups pan, scroll and magnification; a new instance starts with all three at zero through
    ''' SetAll.
    ''' </summary>
    Class PanScrollZoom
        Public Pan As Integer
        Public Scroll As Integer
        Public Magnification As Double
        Public Sub SetAll(ByVal iPan As Integer, ByVal iScroll As Integer, ByVal dMagn As Double)
            Pan = iPan
            Scroll = iScroll
            Magnification = dMagn
        End Sub
        Public Sub New()
            SetAll(0, 0, 0)
        End Sub
    End Class
    Private m_PanScrollZoom As New PanScrollZoom
    Private m_AllSlices As Boolean
    ''' <summary>
    ''' Per-axis thickness that SetSliceThickness copies into the viewer's VoxelSizeX, VoxelSizeY
    ''' and VoxelSizeZ.
    ''' </summary>
    Private m_SliceThickness As LONGPOINT3D
    Private m_ShowCrossHair As Boolean
    Private m_CrossHairColor As Drawing.Color
    Private m_VoxelSize As DOUBLEPOINT3D
    Private m_ZScale As Double = 1
    Private m_OldTabName As String
    Private Const sView3DPanel As String = "SlicerPanel"
    Private Const sView3DTab As String = "SlicerTab"

#End Region

    Private _SuperTooltip As New SuperTooltipContainer
    Private m_Location As McImageSetLocations
    Private m_bCreating As Boolean
    Private m_IsActive As Boolean

    ''' <summary>
    ''' InitializeComponent must run first because it creates AxMcView3D1, which every later line
    ''' configures.
    ''' </summary>
    Public Sub New(ByVal application As McApplication, ByVal document As SetDocument)
        InitializeComponent()
        _application = application
        _document = document
        AxMcView3D1.AutoSpin = False
        AxMcView3D1.BackgroundColor = System.Drawing.Color.DarkGray
        AxMcView3D1.OrthogonalMode = False
        AxMcView3D1.DrawAxes = True
        AxMcView3D1.VolumeComposition = mcView3DCompTypes.mcView3DCompSingleChannel
        AxMcView3D1.AutoSubsampling = False
        ' Gives voxel sizes of X=1, Y=1, Z=2.
        SetSliceThickness(1, 1, 2)

    End Sub
    Public Property UseAllSlices() As Boolean
        Get
            Return m_AllSlices
        End Get
        Set(ByVal value As Boolean)
            m_AllSlices = value
        End Set
    End Property

    Public ReadOnly Property SliceThickness() As LONGPOINT3D
        Get
            Return m_SliceThickness
        End Get
    End Property

    ''' <summary>
    ''' A negative argument, including the default -1, leaves that axis unchanged, yet all three
    ''' sizes are written to the viewer on every call. For example, after the constructor,
    ''' SetSliceThickness(Z:=4) yields 1, 1, 4. CInt throws OverflowException for values outside the
    ''' Integer range.
    ''' </summary>
    Public Sub SetSliceThickness(Optional ByVal X As Long = -1, Optional ByVal Y As Long = -1, Optional ByVal Z As Long = -1)
        If X >= 0 Then
            m_SliceThickness.x = CInt(X)
        End If
        If Y >= 0 Then
            m_SliceThickness.y = CInt(Y)
        End If
        If Z >= 0 Then
            m_SliceThickness.z = CInt(Z)
        End If
        AxMcView3D1.VoxelSizeX = m_SliceThickness.x
        AxMcView3D1.VoxelSizeY = m_SliceThickness.y
        AxMcView3D1.VoxelSizeZ = m_SliceThickness.z

    End Sub
    ''' <summary>
    ''' Returns the underlying ActiveX object from GetOcx rather than the wrapper control.
    ''' </summary>
    ReadOnly Property Control() Implements IMcDocumentView.Control
        Get
            Return AxMcView3D1.GetOcx()
        End Get
    End Property
    ReadOnly Property Document() As IMcDocument Implements IMcDocumentView.Document
        Get
            Return _document
        End Get
    End Property
    ''' <summary>
    ''' The setter redraws through UpdateView on every assignment, even when the value is unchanged.
    ''' </summary>
    Public Property SetLocation() As McImageSetLocations
        Get
            Return m_Location
        End Get
        Set(ByVal value As McImageSetLocations)
            m_Location = value
            UpdateView()
        End Set
    End Property
    ''' <summary>
    ''' Does nothing unless a document with data is attached. The source lookup and the per-time
    ''' lookups all require an exact location match.
    ''' </summary>
    Private Sub UpdateView()
        If _document IsNot Nothing AndAlso _document.Data IsNot Nothing Then
            Dim source As McImageSetSource
            source = TryCast(_document.Data, McImageSet).GetSourceAtLocation(m_Location, mcImageSetLocationMatchTypes.mcImageSetLocationMatchSame)
            If source IsNot Nothing Then
                ' The frame index is set on the image before the engine makes it active, so it
                ' becomes active at that frame.
                DirectCast(source.Image, IMcImage).ActiveFrameIndex = source.FrameIndex
                _application.Engine.ActiveImage = source.Image
                Dim iTP As Integer = 0
                Dim count As Integer
                Dim locs As McImageSetLocations
                ' Number of time points along the time dimension at the current location.
                count = TryCast(_document.Data, McImageSet).GetDimensionLength(mcImageSetDimensions.mcImageSetDimensionTime, m_Location)
                locs = m_Location
                ' One entry per time point that has a source; time points without one are left
                ' out. A count of 0 gives an empty range and the loop is skipped.
                Dim frames As New List(Of Object)
                For iTP = 0 To count - 1
                    ' Only the time entry is changed, so every other dimension of the location
                    ' stays fixed while the loop walks the time axis.
                    locs(mcImageSetDimensions.mcImageSetDimensionTime).Location = iTP
                    Dim src2 As McImageSetSource = TryCast(_document.Data, McImageSet).GetSourceAtLocation(locs, mcImageSetLocationMatchTypes.mcImageSetLocationMatchSame)
                    ' With count 3 and sources only at t=0 (frame 5) and t=2 (frame 7), frames
                    ' ends as {5, 7}.
                    If src2 IsNot Nothing Then
                        frames.Add(src2.FrameIndex)
                    End If
                Next iTP
                ' Applies the range to source.Image, which the engine made active above.
                _application.Engine.ActiveImage.ActiveFrameRange = frames.ToArray()
                ' The viewer receives the image only after its frame range is set, then Refresh
                ' redraws it.
                AxMcView3D1.SourceImage = source.Image
                AxMcView3D1.Refresh()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the set's own current location, not m_Location, and DirectCast requires the data to be
    ''' an McImageSet. m_IsActive becomes True even when no document is attached.
    ''' </summary>
    Public Sub OnActivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnActivate
        If _document IsNot Nothing Then
            Dim set1 As McImageSet = DirectCast(_document.Data, McImageSet)
            Dim loc As McImageSetLocations = set1.GetCurrentLocation()
            Dim source As McImageSetSource = set1.GetSourceAtLocation(loc, mcImageSetLocationMatchTypes.mcImageSetLocationMatchSame)
            If source IsNot Nothing Then
                DirectCast(source.Image, IMcImage).ActiveFrameIndex = source.FrameIndex
                _application.Engine.ActiveImage = source.Image
            End If
            m_bCreating = False
        End If
        m_IsActive = True

    End Sub
    ''' <summary>
    ''' Runs only when this is the sole remaining window. Any exception from clearing the active
    ''' image is swallowed so closing continues.
    ''' </summary>
    Public Sub OnClose() Implements IMcDocumentView.OnClose
        If _application.Windows.Count = 1 Then
            Try
                _application.Engine.ActiveImage = Nothing
            Catch e As Exception
            End Try
        End If
    End Sub
    Public Sub OnDeactivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnDeactivate

    End Sub

    ''' <summary>
    ''' Always returns Nothing, whatever the parameters.
    ''' </summary>
    Public Function GetImage(ByVal parms As System.Collections.Generic.Dictionary(Of String, Object)) As System.Drawing.Image Implements IMcDocumentView.GetImage
        Return Nothing
    End Function

    Public ReadOnly Property DisplayName() As String Implements IMcDocumentView.DisplayName
        Get
            Return _document.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Gives Nothing when no document is attached.
    ''' </summary>
    Public ReadOnly Property UndoStack() As McUndoStack Implements IMcDocumentView.UndoStack
        Get
            If _document IsNot Nothing Then
                Return _document.UndoStack
            End If
            Return Nothing
        End Get
    End Property

    Public Event ViewSettingsChanged As IMcDocumentView.ViewSettingsChangedEventHandler Implements IMcDocumentView.ViewSettingsChanged

    Public Sub OnViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs) Implements IMcDocumentView.OnViewSettingsChanged

    End Sub

    Private Sub McSetView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
    Private Sub _application_SettingChanged(ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object) Handles _application.SettingChanged

    End Sub


    ''' <summary>
    ''' Always Nothing.
    ''' </summary>
    ReadOnly Property DataProvider() As IMcDataProvider Implements IMcDocumentView.DataProvider
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Reports only FlagShowLocation. Because the property is Overridable, a derived view can
    ''' report other flags.
    ''' </summary>
    Public Overridable ReadOnly Property DocumentViewFlags() As mcDocumentViewFlags Implements IMcDocumentViewFlags.DocumentViewFlags
        Get
            Return mcDocumentViewFlags.FlagShowLocation
        End Get
    End Property
End Class
