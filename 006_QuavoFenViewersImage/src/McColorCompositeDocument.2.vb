Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine

Partial Public Class McColorCompositeDocument

    ''' <summary>
    ''' The colour of an image of the document, as ImageColor gives it.
    ''' </summary>
    Public ReadOnly Property Item(ByVal mcImage As McImage) As McColor
        Get
            Return ImageColor(mcImage)
        End Get
    End Property

    ''' <summary>
    ''' Adds the images with their settings (same order in both lists). An image whose settings
    ''' carry no colour gets the next default colour. Callers record the undo step around it.
    ''' </summary>
    Private Sub AddImages(ByVal alImages As ArrayList, ByVal alInfos As ArrayList)
        Dim added As New ArrayList
        For i As Integer = 0 To alImages.Count - 1
            Dim image As McImage = CType(alImages(i), McImage)
            Dim info As McColorCompositeInfo = CType(alInfos(i), McColorCompositeInfo)
            If m_dcImages.ContainsKey(image) Then Continue For
            If info.Color.Color.IsEmpty Then
                Dim color As McColor = info.Color
                color.Init(color.ChannelName, color.Emission, GetDefaultColor(m_dcImages.Count))
                info.Color = color
            End If
            m_dcImages.Add(image, info)
            added.Add(image)
        Next
        If added.Count > 0 Then RaiseEvent ImagesAdded(Me, added)
    End Sub

    ''' <summary>
    ''' Removes an image from the document as one undo step; the background is cleared if it
    ''' was that image.
    ''' </summary>
    Public Sub Remove(ByVal mcImage As McImage)
        If Not CanRemove(mcImage) Then Return
        Push(String.Format(My.Resources.sDeleteFormat, mcImage.DisplayName))
        If m_mcBackImage Is mcImage Then BackImage = Nothing
        m_dcImages.Remove(mcImage)
        RaiseEvent ImageRemoved(Me, mcImage)
        Backup()
    End Sub

    ''' <summary>
    ''' The host took a set's channels as its sources: the document lists those images, each with
    ''' the settings the host holds for it, and tells of the list emptied and refilled (ImagesCleared, ImagesAdded), as its
    ''' panel follows them.
    ''' </summary>
    Friend Sub TakeHostSources()
        m_dcImages.Clear()
        RaiseEvent ImagesCleared(Me)
        Dim added As New ArrayList
        For i As Integer = 0 To m_mcCompositeHost.SourceCount - 1
            Dim image As McImage = CType(m_mcCompositeHost.Sources(i)(0), McImage)
            m_dcImages.Add(image, GetInfoFromHost(i, image))
            added.Add(image)
        Next
        RaiseEvent ImagesAdded(Me, added)
    End Sub

    ''' <summary>
    ''' The view is closing: pending updates stop and the composite lets go of its images.
    ''' </summary>
    Public Sub OnClose() Implements IMcDocument.OnClose
        m_updateTimer.Stop()
        m_mcCompositeHost.RemoveSource(-1)
        m_dcImages.Clear()
        m_mcBackImage = Nothing
    End Sub

End Class
