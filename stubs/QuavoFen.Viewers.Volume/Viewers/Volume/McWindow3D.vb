' Stand-in for the host's 3D window (QuavoFen.Viewers.Volume.McWindow3D, made by part 006 by
' reflection): a view of the document's image as a volume on the 3D display stand-in (AxMcView3D),
' with the voxel size of the image, and the slicer's marker, slice thickness and crosshair kept.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager

Namespace QuavoFen.Viewers.Volume
    Public Class McWindow3D
        Inherits McDocumentViewTemplate
        Implements IMcDocumentViewMutable

        Private _document As IMcDocument

        ''' <summary>The 3D display of the volume.</summary>
        Public ReadOnly Property View3D As New QuavoFen.IQL.Display.AxViewer3D.AxMcView3D() With {.Dock = DockStyle.Fill}

        ''' <summary>Told when the user activates the window (a click in the display).</summary>
        Public Event ActivateView3D(ByVal source As IMcDocumentView)
        Public Event ViewSettingsChanged As IMcDocumentView.ViewSettingsChangedEventHandler Implements IMcDocumentView.ViewSettingsChanged

        Public Sub New(ByVal application As McApplication, ByVal document As IMcDocument, ByVal colorCompositeView As Boolean, ByVal parent As Object)
            Me.ColorCompositeView = colorCompositeView
            Controls.Add(View3D)
            AddHandler View3D.MouseDown, Sub() RaiseEvent ActivateView3D(Me)
            SetDocument(document)
        End Sub

        Public Property UseAllSlices As Boolean
        Public Property ShowInputRibbon As Boolean
        Public Property ShowCrossHair As Boolean
        Public Property CrossHairColor As Color
        Public Property CanShowColorCompositePanel As Boolean = True
        Public Property MarkerPosition As LONGPOINT3D
        Public Property SliceThickness As LONGPOINT3D

        Public Sub SetMarkerPosition(ByVal x As Integer, ByVal y As Integer, ByVal z As Integer)
            MarkerPosition = New LONGPOINT3D With {.x = x, .y = y, .z = z}
        End Sub

        Public Sub SetSliceThickness(ByVal x As Integer, ByVal y As Integer, ByVal z As Integer)
            SliceThickness = New LONGPOINT3D With {.x = x, .y = y, .z = z}
        End Sub

        ''' <summary>
        ''' The size of a voxel of the image: x and y its pixel size
        ''' in the spatial calibration's unit, z the mean of them (the frames are a pixel apart); 1 pixel
        ''' when it is not calibrated.
        ''' </summary>
        Public Function GetImageVoxelSize(ByVal data As Object, ByRef units As String) As DOUBLEPOINT3D
            Dim img As McImage = TryCast(data, McImage)
            Dim cal As QuavoFen.IQL.Calibrations.McSpatialCalib = If(img Is Nothing, Nothing, img.SpatialCalibration)
            Dim v As New DOUBLEPOINT3D With {.x = 1, .y = 1, .z = 1}
            units = "pixel"
            If cal IsNot Nothing AndAlso cal.PixelSizeX > 0 AndAlso cal.PixelSizeY > 0 Then
                v.x = cal.PixelSizeX
                v.y = cal.PixelSizeY
                v.z = (v.x + v.y) / 2
                units = cal.UnitAbbrev
            End If
            Return v
        End Function

        Public Sub SetDocument(ByVal document As IMcDocument) Implements IMcDocumentViewMutable.SetDocument
            _document = document
            View3D.SourceImage = If(document Is Nothing, Nothing, TryCast(document.Data, McImage))
            Dim units As String = Nothing
            Dim v As DOUBLEPOINT3D = GetImageVoxelSize(If(document Is Nothing, Nothing, document.Data), units)
            View3D.VoxelSizeX = v.x
            View3D.VoxelSizeY = v.y
            View3D.VoxelSizeZ = v.z
            View3D.Invalidate()
        End Sub

        Public ReadOnly Property Document As IMcDocument Implements IMcDocumentViewBase.Document
            Get
                Return _document
            End Get
        End Property

        Public ReadOnly Property ViewControl As Object Implements IMcDocumentViewBase.Control
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property DisplayName As String Implements IMcDocumentView.DisplayName
            Get
                Return If(_document Is Nothing, "", _document.DisplayName)
            End Get
        End Property

        ''' <summary>The display as it shows the volume.</summary>
        Public Function GetImage(ByVal parms As Dictionary(Of String, Object)) As Image Implements IMcDocumentView.GetImage
            Dim b As New Bitmap(Math.Max(1, View3D.Width), Math.Max(1, View3D.Height))
            View3D.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
            Return b
        End Function

        Public Sub OnActivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnActivate
        End Sub

        Public Sub OnDeactivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnDeactivate
        End Sub

        Public Sub OnClose() Implements IMcDocumentView.OnClose
            View3D.SourceImage = Nothing
            _document = Nothing
        End Sub

        Public Sub OnViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs) Implements IMcDocumentView.OnViewSettingsChanged
            RaiseEvent ViewSettingsChanged(sender, e)
        End Sub

        Public ReadOnly Property UndoStack As McUndoStack Implements IMcDocumentView.UndoStack
            Get
                Return If(_document Is Nothing, Nothing, _document.UndoStack)
            End Get
        End Property

        Public ReadOnly Property DataProvider As IMcDataProvider Implements IMcDocumentView.DataProvider
            Get
                Return If(_document Is Nothing, Nothing, _document.DataProvider)
            End Get
        End Property
    End Class
End Namespace
