' Holds the state of a measurement preview: summary values, the preview regions, and the display,
' images and source regions they come from. GeneratePreviewFeatures builds features from a copy of
' the stored source regions offset by TopLeft when smart segmentation mode is on, and from the
' image's threshold settings otherwise. ResetOverlay removes the overlay and masking image. Clear
' runs ResetOverlay and then drops every reference, so GeneratePreviewFeatures needs
' PreviewRegions set and must not follow Clear.
Imports System.Drawing
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Display.Overlays.Tools

Partial Public Class PreviewDataObject
    Public Minimum As Double
    Public Maximum As Double
    Public Count As Integer
    Private _objectsInRange As Integer
    Public Values() As Double
    Public PreviewRegions As McRegions
    Public MeasName As String

    ''' <summary>
    ''' Each step is skipped when its object is Nothing, so this can run before the regions or
    ''' display exist.
    ''' </summary>
    Public Sub ResetOverlay()
        If (PreviewRegions IsNot Nothing) Then
            PreviewRegions.AutoDisplayOverlay.RemoveAll(False)
            PreviewRegions.Reset()
        End If
        If (m_Display IsNot Nothing) Then m_Display.MaskingImage = Nothing
    End Sub

    Private m_Display As McDisplay
    Property Display() As McDisplay
        Get
            Return m_Display
        End Get
        Set(ByVal Value As McDisplay)
            ' The old display's masking image is cleared only when a different display replaces
            ' it, so assigning the same display keeps its mask.
            If (Not m_Display Is Nothing) AndAlso (Not m_Display Is Value) Then
                m_Display.MaskingImage = Nothing
            End If
            m_Display = Value
        End Set
    End Property


    Private m_Image As McImage
    Private m_SrcImage As McImage
    Private m_bSmartSegmentationMode As Boolean
    Private m_SrcRegoins As McRegions = Nothing
    Public TopLeft As Point
    Public Function GeneratePreviewFeatures(ByVal opt As McMMOptions, ByVal meas As MeasEntry) As McFeatures
        Dim m As McFeatures = Nothing
        If (Me.m_bSmartSegmentationMode = True) Then
            PreviewRegions.CopyFrom(m_SrcRegoins)
            ' The move is skipped when both offsets are 0, since the copied regions already sit
            ' where they should.
            If (Me.TopLeft.X <> 0) OrElse (Me.TopLeft.Y <> 0) Then
                PreviewRegions.Move(Me.TopLeft.X, Me.TopLeft.Y)
            End If
            ' Smart mode passes 0 and Nothing where the threshold branch passes the image's
            ' interpretation and thresholds, and False where that branch passes True.
            m = ExecutePreviewCount(opt, meas, PreviewRegions, McMMData.NewFeaturesShape.nfsDefault, opt.Segmentation.AutoFindPhase, 0, Nothing, False, True, m_SrcImage)
        Else
            m = ExecutePreviewCount(opt, meas, PreviewRegions, McMMData.NewFeaturesShape.nfsDefault, opt.Segmentation.AutoFindPhase, MyThresholdTool.Interpretation(m_Image), MyThresholdTool.Thresholds(m_Image), True, True, m_SrcImage)
        End If

        Return m
    End Function
    Public Sub New(ByVal wnd As Global.QuavoFen.IQL.Application.Interop.McWindow, ByVal im As McImage, ByVal origIm As McImage, ByVal left As Integer, ByVal top As Integer, ByVal opt As McMMOptions)
        Init(wnd, im, origIm, left, top, opt)
    End Sub
    Public Sub Clear()
        ResetOverlay()

        ' ResetOverlay must run before these lines, because it reads PreviewRegions and m_Display.
        m_Display = Nothing
        m_Image = Nothing
        m_SrcImage = Nothing
        m_SrcRegoins = Nothing
        PreviewRegions = Nothing
        Values = Nothing
    End Sub

    Event SelectionChanged()

    Property ObjectsInRange() As Integer
        Get
            Return Me._objectsInRange
        End Get
        Set(ByVal Value As Integer)
            ' The event is raised on every assignment, even when the value does not change.
            Me._objectsInRange = Value
            RaiseEvent SelectionChanged()
        End Set
    End Property
End Class
