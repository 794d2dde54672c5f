' Lets the user edit a view's sequence playback: first and last frame, frame rate and end
' behaviour. SetParent must be called first, since it stores the view and image host and fills the
' controls. Edits go back to the image host's ActiveFrameRange or to the view. The m_Busy flag
' keeps updates made by code from being echoed back as user edits. Ranges are zero-based, but the
' start and end controls show them one-based.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.ObjectManager

Public Class SeqOptions

    Private WithEvents _image As IMcFramesHost
    Private WithEvents _view As McView
    Private m_FrameRange As LONGRANGE
    ''' <summary>
    ''' Starts True so control events raised before InitControls finishes are ignored.
    ''' </summary>
    Private m_Busy As Boolean = True

    Public Sub SetParent(ByVal View As McView, ByVal imageHost As IMcFramesHost)

        If View IsNot Nothing Then
            _view = View
            _image = imageHost
            ' InitControls runs only with a view; a null view clears the image host and leaves the
            ' controls as they are.
            InitControls()
        Else
            _view = View
            _image = Nothing
        End If

    End Sub

    Private Sub InitControls()

        m_Busy = True

        ReadFrameRange()

        tbSeqStart.Minimum = 1
        tbSeqStart.Maximum = _image.FrameCount
        ' A zero-based range is shown one-based, so frames 0 to 9 appear as 1 to 10.
        tbSeqStart.Value = m_FrameRange.start + 1

        tbSeqEnd.Minimum = 1
        tbSeqEnd.Maximum = _image.FrameCount
        tbSeqEnd.Value = m_FrameRange.end + 1

        tbSeqRate.Minimum = 0.01
        tbSeqRate.Maximum = 100
        tbSeqRate.DecimalPlaces = 2
        tbSeqRate.Value = _view.SequenceFrameRate


        ComboBoxItemLoop.SelectedIndex = _view.SequenceEndBehavior

        m_Busy = False

    End Sub

    ''' <summary>
    ''' Copies the first and last elements of the displayed image's ActiveFrameRange array into
    ''' m_FrameRange. If that is not an array, the whole image, 0 to FrameCount - 1, is used. With
    ''' no displayed image, the cached range is kept.
    ''' </summary>
    Public Sub ReadFrameRange()

        If _view.ImageToDisplay IsNot Nothing Then
            If IsArray(_view.ImageToDisplay.ActiveFrameRange) Then
                m_FrameRange.start = _view.ImageToDisplay.ActiveFrameRange(_view.ImageToDisplay.ActiveFrameRange.GetLowerBound(0))
                m_FrameRange.end = _view.ImageToDisplay.ActiveFrameRange(_view.ImageToDisplay.ActiveFrameRange.GetUpperBound(0))
            Else
                m_FrameRange.start = 0
                m_FrameRange.end = _image.FrameCount - 1
            End If
        End If

    End Sub

    Private Sub SetButtonState()

        If _view Is Nothing Then Return

        ReadFrameRange()
        tbSeqStart.Value = m_FrameRange.start + 1
        tbSeqEnd.Value = m_FrameRange.end + 1

    End Sub

    Private Sub SetFrameRange(ByVal lStart As Integer, ByVal lEnd As Integer)

        If _view Is Nothing Then Return

        ReadFrameRange()
        ' A negative argument keeps that end of the current range, so callers change one end by
        ' passing -1 for the other.
        If lStart >= 0 Then
            m_FrameRange.start = lStart
        End If
        If lEnd >= 0 Then
            m_FrameRange.end = lEnd
        End If

        If _image IsNot Nothing Then
            ' The previous flag is restored rather than cleared, so a call made while InitControls
            ' runs does not end its busy period early.
            Dim bBusy As Boolean = m_Busy
            m_Busy = True
            _image.ActiveFrameRange = m_FrameRange
            m_Busy = bBusy
        End If

    End Sub

    Private Sub ButtonItemSetStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemSetStart.Click

        If _image Is Nothing Then Return
        ' ActiveFrameIndex is used as a zero-based index like the range; SetButtonState then
        ' reloads the range into both controls.
        SetFrameRange(_image.ActiveFrameIndex, -1)
        SetButtonState()

    End Sub

    Private Sub ButtonItemSetEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemSetEnd.Click

        If _image Is Nothing Then Return
        SetFrameRange(-1, _image.ActiveFrameIndex)
        SetButtonState()

    End Sub

    Private Sub tbSeqStart_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSeqStart.ValueChanged

        If m_Busy = True Then Return
        SetFrameRange(tbSeqStart.Value - 1, -1)
    End Sub

    Private Sub tbSeqEnd_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSeqEnd.ValueChanged
        If m_Busy = True Then Return
        SetFrameRange(-1, tbSeqEnd.Value - 1)
    End Sub

    Private Sub tbSeqRate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSeqRate.ValueChanged
        If m_Busy = False Then
            If _view Is Nothing Then Return
            ' The value is clamped to 0.01, which is also the control's minimum.
            _view.SequenceFrameRate = Math.Max(0.01, tbSeqRate.Value)
            SyncFrameRate(_view, _view.ImageToDisplay, True)
        End If
    End Sub

    Private Sub ComboBoxItemLoop_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxItemLoop.SelectedIndexChanged
        If m_Busy = True Then Return
        If _view Is Nothing Then Return
        _view.SequenceEndBehavior = ComboBoxItemLoop.SelectedIndex
    End Sub

    Private Sub _image_PropertyChanged(ByVal Image As IQL.Engine.McImage, _
                                       ByVal [Property] As Integer) _
                       Handles _image.PropertyChanged
        ' This is skipped while SetFrameRange writes the range, because that write sets m_Busy.
        If m_Busy = True Then Return

        If [Property] = 5138 Then
            SetButtonState()
        End If
    End Sub

End Class
