Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets

Partial Public Class McGalleryView

    ''' <summary>
    ''' Rebuilds the list of frames shown. On init the image (or set) comes from the document, and
    ''' its size, first date and frame count are read. The list keeps the frames in the range
    ''' (1-based, when ShowRange is on) and, with ShowEvery, every n-th of them from the range
    ''' start. For a set the frames are those along the dimension chosen (the set's active one
    ''' when "Active" is chosen) at the current location. The active frame stays the image's
    ''' active frame, and the selection keeps only frames still shown.
    ''' </summary>
    Private Sub SetFrames(ByVal bInit As Boolean)
        If bInit OrElse (m_mcImage Is Nothing AndAlso m_mcImageSet Is Nothing) Then
            m_mcImageSet = TryCast(m_mcDocument.Data, McImageSet)
            If m_mcImageSet IsNot Nothing Then
                Dim src As McImageSetSource = m_mcImageSet.GetSourceAtLocation(m_mcImageSet.GetCurrentLocation())
                m_mcImage = If(src Is Nothing, Nothing, src.Image)
            Else
                m_mcImage = TryCast(m_mcDocument.Data, McImage)
            End If
        End If

        Dim all As New List(Of McFrame)
        If m_mcImageSet IsNot Nothing Then
            For Each src As McImageSetSource In m_mcImageSet.GetSourcesAlongDimension(m_mcImageSet.GetCurrentLocation(), If(m_mcDimension = mcImageSetDimensions.None, m_mcImageSet.ActiveDimension, m_mcDimension), -1)
                If src.Image IsNot Nothing Then all.Add(src.Image.Frame(src.FrameIndex))
            Next
        ElseIf m_mcImage IsNot Nothing Then
            all.AddRange(m_mcImage.Frames())
        End If

        m_iFramesCount = all.Count
        If m_mcImage IsNot Nothing Then
            m_sImageSize = New Size(m_mcImage.Width, m_mcImage.Height)
            If m_mcImage.FrameCount > 0 Then m_dStartDate = m_mcImage.Frame(0).Date
        End If

        Dim first As Integer = 1, last As Integer = m_iFramesCount
        If m_bShowRange Then
            first = Math.Max(1, m_iRangeStart)
            last = Math.Min(m_iFramesCount, m_iRangeEnd)
        End If
        Dim stepSize As Integer = If(m_bShowEvery, Math.Max(1, m_iShowEvery), 1)
        m_alFrames = New ArrayList
        For i As Integer = first To last Step stepSize
            m_alFrames.Add(all(i - 1))
        Next

        If m_mcImage IsNot Nothing AndAlso m_mcImage.FrameCount > 0 Then m_mcActiveFrame = m_mcImage.Frame(m_mcImage.ActiveFrameIndex)
        For Each f As Object In New ArrayList(m_alSelectedFrames)
            If Not m_alFrames.Contains(f) Then m_alSelectedFrames.Remove(f)
        Next
    End Sub

End Class
