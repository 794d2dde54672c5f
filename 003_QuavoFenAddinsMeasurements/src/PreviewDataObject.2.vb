Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Features

Partial Public Class PreviewDataObject
    ''' <summary>
    ''' Takes the window's display, the image the preview is counted on and its source image, and the
    ''' offset of the preview in the source. With a smart-segmentation mask on the image the preview
    ''' counts the mask's regions instead of thresholding.
    ''' </summary>
    Private Sub Init(ByVal wnd As Global.QuavoFen.IQL.Application.Interop.McWindow, ByVal im As McImage, ByVal origIm As McImage, ByVal left As Integer, ByVal top As Integer, ByVal opt As McMMOptions)
        m_Image = im
        m_SrcImage = If(origIm, im)
        TopLeft = New Point(left, top)
        Dim w As Global.QuavoFen.IQL.Application.McWindow = TryCast(wnd, Global.QuavoFen.IQL.Application.McWindow)
        If w IsNot Nothing AndAlso w.View IsNot Nothing Then Display = w.View.Display
        PreviewRegions = CType(g_pApp.CreateOperator("McRegions", im), McRegions)
        Dim mask As McImage = Nothing
        If g_pApp.Commands.Exists("Measure.SmartSegmentation.GetPreviewMask") Then mask = Globals.GetSmartSegmentationMask(m_SrcImage)
        m_bSmartSegmentationMode = mask IsNot Nothing
        If m_bSmartSegmentationMode Then m_SrcRegoins = CType(mask.RegionFeatures, McRegions)
    End Sub
End Class
