Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets

Partial Public Class McSeqView

    ''' <summary>
    ''' Puts an image into the viewer (Nothing empties it), at the cross position's frame for a
    ''' slicer pane (the slicer moves a pane's frame through SetMarkerPosition) and at the image's
    ''' active frame otherwise.
    ''' </summary>
    Private Sub SetViewerImage(ByVal image As McImage)
        If image Is Nothing Then
            AxMcView.SetImageToDisplay(Nothing)
            Return
        End If
        If m_SeqViewerType <> SeqViewerType.SingleView Then
            AxMcView.SetImageToDisplay(image, Math.Max(0, Math.Min(image.FrameCount - 1, m_CrossPosition.z)))
        Else
            AxMcView.SetImageToDisplay(image)
        End If
    End Sub

    ''' <summary>
    ''' Shows the pane's sequence image, or its slab composition (minimum or maximum of the frames
    ''' around the cross position, or of all frames) when the composition needs more than one
    ''' frame. In colour-composite view of a multi-channel set the composite document takes the
    ''' (composed) set and the viewer shows the composite.
    ''' </summary>
    Private Sub SetCompositionImage(Optional ByVal bFramesChanged As Boolean = False)
        m_bCompositeView = Me.ColorCompositeView AndAlso IsMultichannelSet()
        If m_bCompositeView Then
            Dim mapFrameRange As MappedFrameRangeClass = Nothing
            Dim srcSet As McImageSet = LocalImageSet(mapFrameRange)
            _mappedFrameRange = mapFrameRange
            Dim shownSet As McImageSet = srcSet
            If Not UseThinSlices() Then
                Dim composed As McImageSet = CreateSliceCompositionSet(Composition, srcSet)
                If composed IsNot Nothing Then
                    If _displayImageSet IsNot Nothing Then _application.Engine.ImageSets.Remove(_displayImageSet)
                    _displayImageSet = composed
                    shownSet = composed
                End If
            End If
            ' The composite host takes the set's channels as its sources and the document lists
            ' them (for its panel), so the viewer shows the host's composite.
            ColorCompositeDocument.CompositeHost.SourceImageSet = shownSet
            ColorCompositeDocument.TakeHostSources()
            SetViewerImage(ColorCompositeDocument.CompositeHost.ExecuteComposite(QuavoFen.IQL.Operations.mcCompositeHostExecuteFlags.mcchefNone))
        Else
            Dim shown As McImage = _SeqImage
            If shown IsNot Nothing AndAlso Not UseThinSlices() Then
                Dim composed As McImage = CreateSliceCompositionImage(Composition, shown)
                If composed IsNot Nothing Then shown = composed
            End If
            SetViewerImage(shown)
        End If
        m_bCompositionChanged = False
    End Sub

    ''' <summary>
    ''' The view's settings as the host's zoom controls read them: the viewer's zoom mode and
    ''' magnification (percent), the image size and the size of the docked sequence toolbar.
    ''' </summary>
    Private Function GetViewSettings() As ViewSettingsChangedEventArgs
        Dim vsc As New ViewSettingsChangedEventArgs
        vsc.AutoZoomMode = CInt(AxMcView.AutoZoomMode)
        vsc.MagnificationValue = CInt(Math.Round(AxMcView.Magnification * 100))
        If _image IsNot Nothing Then vsc.DocumentSize = New Size(_image.Width, _image.Height)
        If PanelBottomDecoration IsNot Nothing AndAlso PanelBottomDecoration.Visible Then vsc.DecorationSize = New Size(0, PanelBottomDecoration.Height)
        Return vsc
    End Function

    ''' <summary>The start values of a pane's pan and scroll (the slicer sets them before the first zoom).</summary>
    Public Enum PanType
        Pan = 0
    End Enum

    Public Enum ScrollType
        None = 0
    End Enum

    ''' <summary>
    ''' The viewer frame of a view frame index: in colour-composite view of a set, the composite's
    ''' frame at that index (as Globals maps it); otherwise the index itself.
    ''' </summary>
    Private Function ConvertToCompositeViewFrameIndex(ByVal ind As Long) As Long
        If Me.ColorCompositeView AndAlso ColorCompositeDocument IsNot Nothing AndAlso ColorCompositeDocument.CompositeHost IsNot Nothing Then
            Return Globals.ConvertToCompositeViewFrameIndex(ColorCompositeDocument.CompositeHost, ind, True)
        End If
        Return ind
    End Function

End Class
