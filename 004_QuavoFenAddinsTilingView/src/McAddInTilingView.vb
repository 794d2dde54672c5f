Imports System.Drawing
Imports Extensibility
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Calibrations

'Custom user data class for graph objects
Public Class McUserData
    Implements ICloneable, IDisposable

    Private m_mcImage As McImage
    Private m_iFrame As Int32
    Private m_iID As Int32
    Private m_iStitchingOrder As Int32
    Private m_iDrawingOrder As Int32
    Private m_bSelected As Boolean
    Private m_sX1 As Single, m_sY1 As Single, _
            m_sX5 As Single, m_sY5 As Single

    Private m_OffsetInfo As String

    Public Sub New(ByVal mcImage As McImage, _
                   ByVal iFrame As Int32, _
                   ByVal iID As Int32)
        m_mcImage = mcImage
        m_iFrame = iFrame
        m_iID = iID
        m_iStitchingOrder = -1 'Initialize as not used
        m_OffsetInfo = ""
    End Sub

    Public Property OffsetInfo As String
        Get
            Return m_OffsetInfo
        End Get
        Set(value As String)
            m_OffsetInfo = value
        End Set
    End Property

    Public ReadOnly Property Image As McImage
        Get
            Return m_mcImage
        End Get
    End Property

    Public ReadOnly Property Frame As McFrame
        Get
            Return m_mcImage.Frame(m_iFrame)
        End Get
    End Property

    Public ReadOnly Property FrameIndex As Int32
        Get
            Return m_iFrame
        End Get
    End Property

    Public ReadOnly Property ID As Int32
        Get
            Return m_iID
        End Get
    End Property

    Public ReadOnly Property Key As String
        Get
            ' The parts are joined without a separator. Name "a", frame 12, ID 3 and name
            ' "a1", frame 2, ID 3 both give "a123".
            Return String.Format("{0}{1}{2}", m_mcImage.Name, m_iFrame, m_iID)
        End Get
    End Property

    Public ReadOnly Property Time As Date
        Get
            Return m_mcImage.Frame(m_iFrame).Date
        End Get
    End Property

    Public ReadOnly Property XYValid As Boolean
        Get
            Return m_mcImage.Frame(m_iFrame).IsXYPositionValid
        End Get
    End Property

    Public ReadOnly Property ZValid As Boolean
        Get
            Return m_mcImage.Frame(m_iFrame).IsZPositionValid
        End Get
    End Property

    Public ReadOnly Property XValue As Double
        Get
            Return m_mcImage.Frame(m_iFrame).XPosition
        End Get
    End Property

    Public ReadOnly Property YValue As Double
        Get
            Return m_mcImage.Frame(m_iFrame).YPosition
        End Get
    End Property

    Public ReadOnly Property ZValue As Double
        Get
            Return m_mcImage.Frame(m_iFrame).ZPosition
        End Get
    End Property

    Public Property StitchingOrder As Int32
        Get
            Return m_iStitchingOrder
        End Get
        Set(ByVal value As Int32)
            m_iStitchingOrder = value
        End Set
    End Property

    Public ReadOnly Property DrawingOrder() As Int32
        Get
            Return m_iDrawingOrder
        End Get
    End Property

    Public ReadOnly Property Selected() As Boolean
        Get
            Return m_bSelected
        End Get
    End Property

    Public ReadOnly Property X1() As Single
        Get
            Return m_sX1
        End Get
    End Property

    Public ReadOnly Property Y1() As Single
        Get
            Return m_sY1
        End Get
    End Property

    Public ReadOnly Property X5() As Single
        Get
            Return m_sX5
        End Get
    End Property

    Public ReadOnly Property Y5() As Single
        Get
            Return m_sY5
        End Get
    End Property

    Public ReadOnly Property Location As System.Drawing.PointF
        Get
            ' Index 0 holds X and index 1 holds Y. The values are read back from this same
            ' array after uncalibration. Without a spatial calibration, the raw stage values
            ' are used as pixel coordinates.
            Dim coord1(1) As Single
            coord1(0) = XValue
            coord1(1) = YValue

            ' Transforming into Image coordinate (from Micron)
            If (Me.Image.SpatialCalibration IsNot Nothing) Then
                With Me.Image.SpatialCalibration
                    .UnCalibrateFloatPoints(coord1)
                End With
            End If

            Dim loc As PointF
            loc = New PointF(coord1(0), coord1(1))

            Return loc
        End Get
    End Property

    Public ReadOnly Property LocationTL As System.Drawing.PointF
        Get
            Dim loc As PointF
            loc = Me.Location

            'adjust so it's in the Top Left corner rather than the center coord.
            Dim width As Single, height As Single
            ' The operator / gives a floating result, so an odd width of 101 gives 50.5 rather
            ' than 50.
            width = Image.Width / 2
            height = Image.Height / 2

            Dim topLeftOffset As New SizeF(width, height)
            Return PointF.Subtract(loc, topLeftOffset)
        End Get
    End Property

    ''' <summary>
    ''' The clone shares the same McImage reference, and disposing either object only clears its
    ''' own field.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim ud As New McUserData(m_mcImage, m_iFrame, m_iID)
        ud.m_iStitchingOrder = m_iStitchingOrder
        ud.m_iDrawingOrder = m_iDrawingOrder
        ud.m_bSelected = m_bSelected
        ud.m_sX1 = m_sX1
        ud.m_sY1 = m_sY1
        ud.m_sX5 = m_sX5
        ud.m_sY5 = m_sY5
        ud.m_OffsetInfo = m_OffsetInfo
        Return ud
    End Function

    Private disposedValue As Boolean = False        ' To detect redundant calls
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only the reference is dropped; the image itself is not disposed, because clones may
        ' still hold it. After Dispose, members that read frame data throw because the image
        ' is Nothing.
        If Not Me.disposedValue Then
            If disposing Then
                m_mcImage = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' X1, Y1, X5, Y5, DrawingOrder and Selected stay at their defaults until this is called
    ''' with the matching graph object.
    ''' </summary>
    Public Sub Update(ByVal go As McGraphObj)
        m_iDrawingOrder = go.DrawingOrder
        m_bSelected = go.Selected
        go.GetHandle(1, m_sX1, m_sY1)
        go.GetHandle(5, m_sX5, m_sY5)
    End Sub
End Class

'''<summary>
'''The Tiling View add-in class.
'''</summary>
Public Class McAddInTilingView
    Implements IDTExtensibility2
    Implements IMcDocumentController
    Implements IRibbonExtensibility

    Private WithEvents _application As McApplication
    Private c_TilingHintAutoTile As String = "_MCTilingHintAutoTile"
    Private c_TilingHintXOverlap As String = "_MCTilingHintXOverlap"
    Private c_TilingHintYOverlap As String = "_MCTilingHintYOverlap"
    Private c_TilingHintFlipTB As String = "_MCTilingHintFlipTopBottom"
    Private c_TilingHintFlipLR As String = "_MCTilingHintFlipLeftRight"
    Private WithEvents m_Timer As New Timers.Timer

    Private _SetXOverlap As Boolean = False
    Private _XOverlap As Double = 0
    Private _SetYOverlap As Boolean = False
    Private _YOverlap As Double = 0
    Private _FlipTB As Boolean = False
    Private _FlipLR As Boolean = False

#Region "IDTExtensibility2 Members"

    '''<summary>
    '''Tiling Add-in is updated.
    '''</summary>
    '''<param name="custom">Not used.</param>
    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements IDTExtensibility2.OnAddInsUpdate
    End Sub

    '''<summary>
    '''Tiling Add-in is being unloaded.
    '''</summary>
    '''<param name="custom">Not used.</param>
    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements IDTExtensibility2.OnBeginShutdown
    End Sub

    '''<summary>
    '''Add-in is loaded in IQ2x.
    '''</summary>
    '''<param name="Application">Reference to the IQ2x application.</param>
    '''<param name="ConnectMode">Unused.</param>
    '''<param name="AddInInst">Unused.</param>
    '''<param name="custom">Unused.</param>
    Public Sub OnConnection(ByVal Application As Object, ByVal ConnectMode As Extensibility.ext_ConnectMode, ByVal AddInInst As Object, ByRef custom As System.Array) Implements IDTExtensibility2.OnConnection
        ' The Object is converted to McApplication here, and a host object of another type
        ' throws InvalidCastException.
        _application = Application
    End Sub

    '''<summary>
    '''The Add-in is unloaded from IQ2x.
    '''</summary>
    '''<param name="RemoveMode">Unused.</param>
    '''<param name="custom">Unused.</param>
    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements IDTExtensibility2.OnDisconnection
        _application = Nothing
    End Sub

    '''<summary>
    '''IQ2x started without problem.
    '''</summary>
    '''<param name="custom">Unused.</param>
    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements IDTExtensibility2.OnStartupComplete
    End Sub

#End Region

#Region "IMcDocumentController Members"

    '''<summary>
    '''Interface not be used by this add-in.
    '''</summary>
    '''<param name="data">Unused.</param>
    '''<returns>Not used.</returns>
    Public Function CreateDocument(ByVal data As Object) As IMcDocument Implements IMcDocumentController.CreateDocument
        Return Nothing
    End Function

    '''<summary>
    '''Creates our custom tiling view for the given parameters.
    '''</summary>
    '''<param name="Document">The document upon which the new view is based on.</param>
    '''<param name="view">The name of the view.</param>
    '''<returns></returns>
    Public Function CreateDocumentView(ByVal Document As IMcDocument, Optional ByVal view As String = "") As IMcDocumentView Implements IMcDocumentController.CreateDocumentView
        ' A tiling document always gets a tiling view. A request for "McTilingView" on any
        ' other document gets a view over a new, empty tiling document. Anything else returns
        ' Nothing.
        If TypeOf (Document) Is McTilingDocument Then
            Return New McTilingView(_application, Document)
        ElseIf view = "McTilingView" Then
            Return New McTilingView(_application, New McTilingDocument(Nothing))
        End If
        Return Nothing
    End Function

    '''<summary>
    '''We are not using this interface.
    '''</summary>
    '''<param name="typeOrObject">Not used.</param>
    '''<param name="mode">Not used.</param>
    '''<param name="formats">Output: not used.</param>
    '''<param name="controls">Output: not used.</param>
    Public Sub GetDocumentFormats(ByVal typeOrObject As Object, ByVal mode As IMcDocumentController.mcDocumentControllerMode, ByRef formats As System.Collections.Generic.Dictionary(Of String, String), ByRef controls As System.Collections.Generic.Dictionary(Of String, Object)) Implements IMcDocumentController.GetDocumentFormats
    End Sub

    '''<summary>
    '''Not used.
    '''</summary>
    '''<param name="source">Not used.</param>
    '''<param name="type">Not used.</param>
    '''<returns></returns>
    Public Function LoadDocument(ByVal source As Object, Optional ByVal type As String = "") As IMcDocument Implements IMcDocumentController.LoadDocument
        Return Nothing
    End Function

    '''<summary>
    '''The priority is set to very high for this interface.
    '''</summary>
    Public ReadOnly Property Priority() As IMcDocumentController.mcDocumentControllerPriority Implements IMcDocumentController.Priority
        Get
            Return IMcDocumentController.mcDocumentControllerPriority.mcdcVeryHigh
        End Get
    End Property

    '''<summary>
    '''A document window is activated: the tiling view takes its own activation, so the window is
    '''left to the other controllers.
    '''</summary>
    Public Sub OnActivate(ByVal Window As Interop.IMcWindow, ByRef bHandled As Boolean) Implements IMcDocumentController.OnActivate
    End Sub

#End Region

#Region "IQL Ribbon Extensibility"

    '''<summary>
    '''Provides the custom ribbon bar UI for IQ2x.
    '''</summary>
    '''<param name="RibbonID">The name of the ribbon bar child that we are in.</param>
    '''<returns>The custom UI that is to be drawn.</returns>
    Public Function GetCustomUI(ByVal RibbonID As String) As String Implements IRibbonExtensibility.GetCustomUI
        Return My.Resources.QuavoFen_Addins_TilingView
    End Function

#End Region

    Private Sub _application_SelectedDataChanged(ByVal Flags As IMcData.DataTypes) Handles _application.SelectedDataChanged

        Dim img As McImage = Nothing
        ' Without an active document, the timer handler would have nothing to name or add the
        ' tiled result to.
        If _application.ActiveDocument Is Nothing Then
            Exit Sub
        End If
        ' Only image selections can carry the tiling hints.
        If _application.SelectedData.DataType <> 0 Then ' 0 -> mcdocImage
            Exit Sub
        End If
        img = _application.SelectedData.Image
        If img Is Nothing Then
            Exit Sub
        End If
        If Not (img.Properties.Exists(c_TilingHintAutoTile)) Then
            Exit Sub
        End If

        ' The hint is removed before anything else so that later selection changes on this
        ' image do not build a second tiled document. If a later conversion throws, the hint
        ' is already gone and tiling is not retried.
        img.Properties.Remove(c_TilingHintAutoTile)


        Dim props As McProperties = CType(img.Properties, McProperties)
        ' The overlap and flip flags are cleared here, so an image without these hints keeps the
        ' default Overlap and Gap values and is not flipped.
        _SetXOverlap = False
        _SetYOverlap = False
        _FlipTB = False
        _FlipLR = False


        If img.Properties.Exists(c_TilingHintXOverlap) Then
            ' If the property can't convert, CDbl throws before the flag is set and before the
            ' timer starts.
            _XOverlap = CDbl(img.Properties.Item(c_TilingHintXOverlap))
            _SetXOverlap = True
        End If
        If img.Properties.Exists(c_TilingHintYOverlap) Then
            _YOverlap = CDbl(img.Properties.Item(c_TilingHintYOverlap))
            _SetYOverlap = True
        End If
        If img.Properties.Exists(c_TilingHintFlipTB) Then
            _FlipTB = CBool(img.Properties.Item(c_TilingHintFlipTB))
        End If
        If img.Properties.Exists(c_TilingHintFlipLR) Then
            _FlipLR = CBool(img.Properties.Item(c_TilingHintFlipLR))
        End If


        ' Tiling runs outside this event handler, once, 200 ms later. SynchronizingObject
        ' makes Elapsed run on the main form's thread, and AutoReset False gives one run for
        ' each hint found.
        m_Timer.Interval = 200
        m_Timer.AutoReset = False
        m_Timer.SynchronizingObject = _application.MainForm
        m_Timer.Start()

    End Sub

    Private Sub m_Timer_Elapsed(sender As Object, e As EventArgs) Handles m_Timer.Elapsed


        Dim doc As IMcDocument
        Dim tile As McTilingDocument = Nothing

        doc = _application.ActiveDocument

        With New Create
            .Execute()
            tile = .Output.Value
        End With

        ' The tiled document is named after the document that was active when the timer fired.
        tile.SetName(doc.DisplayName + My.Resources.sTiled)

        With StitchingOptions.CreateFrom(tile)

            .Mode = McStitchingMode.mcstPatternMatching

            If _SetXOverlap Or _SetYOverlap Then
                Dim overlapSize As Size
                ' Starts from the current overlap, so an axis without a hint keeps its
                ' existing value.
                overlapSize = .Overlap
                If _SetXOverlap Then
                    ' CInt rounds halves to even, so 12.5 becomes 12 and 13.5 becomes 14.
                    overlapSize.Width = CInt(_XOverlap)
                End If
                If _SetYOverlap Then
                    overlapSize.Height = CInt(_YOverlap)
                End If
                .Overlap = overlapSize
            End If

            .Execute()

        End With

        ' Needed to update the Data Explorer
        With New Add
            ' Add runs before Align, so the tiled document is already registered when the
            ' tiles are moved.
            .Run(tile, doc)
        End With

        ' Align the tiles per the direction
        With New Align
            ' The alignment uses the stage XYZ positions, and the flip settings come from the
            ' image's hints.
            .Mode = McAlignMode.mcaiXYZ
            .FlipLeftRight = _FlipLR
            .FlipTopBottom = _FlipTB
            .ZOrder = False
            .Columns = 0
            .Rows = 0
            .Border = 25
            Dim gapSize As Size
            ' Each hinted overlap becomes a negative gap, so aligned tiles overlap by the same
            ' pixels used for stitching. For example, an overlap of 40 gives a gap of -40. An
            ' axis without a hint keeps its current gap.
            gapSize = .Gap
            If _SetXOverlap Then
                gapSize.Width = CInt(-_XOverlap)
            End If
            If _SetYOverlap Then
                gapSize.Height = CInt(-_YOverlap)
            End If
            .Gap = gapSize
            .Run(tile)
        End With
    End Sub
End Class
