' Drives one dimension of an image-set navigator: a scrollbar-backed track with a row of painted
' position bars, a dimension label, a metadata label and a reset-selection button. Mouse clicks on
' the bar box are turned into positions by Track_to_Position, which moves TrackValue; TrackValue
' mirrors the position into the scrollbar and raises ValueChanged, and the scrollbar's own
' ValueChanged feeds back into TrackValue. Selections live in the scrollbar's FrameRange, where a
' negative integer stands for all positions and an array holds explicit ranges; changes to it are
' reported through SelectNotify or SelectRangeNotify. TrackMaxValue must be set before positions
' are used, because it sizes activePos, which IsActivePos and the painting depend on.
Option Explicit On

Imports QuavoFen.Controls.Common.Cs.McHScrollBarAdv
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports QuavoFen.IQL.Application
Imports DevComponents.DotNetBar

Public Class DimensionArr

#Region "PublicTypes"
    Public Enum controlTypes
        controlUnknown
        controlLabel
        controlReset
        controlSlider
        controlMetadata
    End Enum

    ''' <summary>
    ''' Shadows the base Enabled so the scrollbar is enabled and disabled together with the control;
    ''' ButtonBox_Paint also reads this to decide whether bars and the current-position marker are
    ''' filled.
    ''' </summary>
    Public Overloads Property Enabled() As Boolean
        Get
            Enabled = MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
            ScrollBarTrack.Enabled = value
        End Set
    End Property

#End Region

#Region "Private parts"

    'Track related info
    Private m_DimensionType As IQL.Sets.mcImageSetDimensions = -1


    ''' <summary>
    ''' Inclusive bounds of the track; trackMax is one less than the count given to TrackMaxValue.
    ''' </summary>
    Private trackMin As Integer
    Private trackMax As Integer
    Private trackPos As Integer

    ''' <summary>
    ''' maxBarSize caps the pixel width of one position bar; currBarSize is the width actually used,
    ''' recomputed on every paint and read back by Track_to_Position.
    ''' </summary>
    Private maxBarSize As Integer
    Private currBarSize As Single

    Private positionLabel As String
    Private _metaDataLabel As String

    ''' <summary>
    ''' Both are set from mouse presses; shiftAnchor is the position where a shift-click started
    ''' and, with TrackValue, bounds the highlighted range while painting.
    ''' </summary>
    Private trackState As Boolean
    Private shiftState As Boolean
    Private shiftAnchor As Integer

    ''' <summary>
    ''' One flag per position, -1 meaning active and 0 inactive, indexed directly by position;
    ''' Ctrl-clicks flip single entries with Not.
    ''' </summary>
    Private activePos() As Integer
    ''' <summary>
    ''' Holds the list of every position that SelectionList returns when the whole track is
    ''' selected.
    ''' </summary>
    Private m_positionList() As Integer

    Private m_Selected As Boolean = False

    Private _application As McApplication
#End Region

#Region "Public events"
    Public Delegate Sub ValueChangedDel(ByVal newValue As Integer, _
       ByVal dimension As IQL.Sets.mcImageSetDimensions)
    Public Delegate Sub ButtonHitDel(ByVal dimension As IQL.Sets.mcImageSetDimensions)
    Public Delegate Sub PlayDel(ByVal forward As Boolean, _
                            ByVal dimension As IQL.Sets.mcImageSetDimensions)
    Public Delegate Sub SelectDel(ByRef selArr As Object, _
                              ByVal dimension As IQL.Sets.mcImageSetDimensions)
    Public Delegate Sub SelectRangeDel(ByVal start As Long, _
                                   ByVal extent As Long, _
                                   ByVal dimension As IQL.Sets.mcImageSetDimensions)
    Public Delegate Sub ShowPositionDel()

    Public Event ValueChanged As ValueChangedDel
    Public Event ButtonHitNotify As ButtonHitDel
    Public Event PlayNotify As PlayDel
    Public Event SelectNotify As SelectDel
    Public Event SelectRangeNotify As SelectRangeDel
    Public Event ShowPositionNotify As ShowPositionDel
#End Region

#Region "Public Interface"

    ''' <summary>
    ''' Marks this dimension as the chosen one by giving its label the checked gradient; clearing
    ''' resets the background style and makes the label transparent. BeginUpdate and EndUpdate batch
    ''' the style changes, and Update forces the repaint at once.
    ''' </summary>
    Public Property SelectedDim() As Boolean
        Get
            Return m_Selected
        End Get
        Set(ByVal value As Boolean)
            m_Selected = value
            LabelDimension.BeginUpdate()
            If m_Selected Then
                LabelDimension.BackgroundStyle.BackColor = LabelDimension.ColorScheme.ItemCheckedBackground
                LabelDimension.BackgroundStyle.BackColor2 = LabelDimension.ColorScheme.ItemCheckedBackground2
                LabelDimension.BackgroundStyle.BackColorGradientAngle = 90
            Else
                LabelDimension.BackgroundStyle.Reset()
                LabelDimension.BackColor = Color.Transparent
            End If
            LabelDimension.EndUpdate()
            LabelDimension.Update()
        End Set
    End Property

    ''' <summary>
    ''' Keeps the text in a field as well as in the label, whereas MetadataLabel writes only the
    ''' label, so after MetadataLabel is set the two getters can return different text.
    ''' </summary>
    Public Property Metadata() As String
        Get
            Return _metaDataLabel
        End Get
        Set(ByVal Value As String)
            _metaDataLabel = Value
            LabelMetadata.Text = _metaDataLabel
        End Set
    End Property

    Public Property MetadataLabel() As String
        Get
            Return LabelMetadata.Text
        End Get
        Set(ByVal Value As String)
            LabelMetadata.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the string only; nothing in this class displays or reads it.
    ''' </summary>
    Public Property Position() As String
        Get
            Return positionLabel
        End Get
        Set(ByVal Value As String)
            positionLabel = Value
        End Set
    End Property

    ''' <summary>
    ''' When set, names are passed through the application's Localized lookup; when Nothing, the raw
    ''' resource strings are used.
    ''' </summary>
    Public WriteOnly Property Application() As McApplication
        Set(ByVal Value As McApplication)
            _application = Value
        End Set
    End Property
    Public ReadOnly Property DimensionLabel() As String
        Get
            Return LabelDimension.Text
        End Get
    End Property

    ''' <summary>
    ''' Long display name of the dimension type; cases 5 and 6 and unknown values give fixed text
    ''' whether or not an application is set.
    ''' </summary>
    Public ReadOnly Property DimensionName() As String
        Get
            If _application Is Nothing Then
                Select Case m_DimensionType
                    Case 0
                        DimensionName = My.Resources.Resources.sLongNameChannel
                    Case 2
                        DimensionName = My.Resources.Resources.sLongNameScan
                    Case 3
                        DimensionName = My.Resources.Resources.sLongNameSite
                    Case 4
                        DimensionName = My.Resources.Resources.sLongNameTime
                    Case 1
                        DimensionName = My.Resources.Resources.sLongNameFocus
                    Case 5
                        DimensionName = "User1"
                    Case 6
                        DimensionName = "User2"
                    Case Else
                        DimensionName = "Unknown"
                End Select
                Exit Property
            End If

            Select Case m_DimensionType
                Case 0
                    DimensionName = _application.Localized(My.Resources.Resources.sLongNameChannel, "")
                Case 2
                    DimensionName = _application.Localized(My.Resources.Resources.sLongNameScan, "")
                Case 3
                    DimensionName = _application.Localized(My.Resources.Resources.sLongNameSite, "")
                Case 4
                    DimensionName = _application.Localized(My.Resources.Resources.sLongNameTime, "")
                Case 1
                    DimensionName = _application.Localized(My.Resources.Resources.sLongNameFocus, "")
                Case 5
                    DimensionName = "User1"
                Case 6
                    DimensionName = "User2"
                Case Else
                    DimensionName = "Unknown"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Besides storing the type, sets the short label text, localized when an application is
    ''' present; an unmatched type leaves the label text as it was.
    ''' </summary>
    Public Property DimensionType() As IQL.Sets.mcImageSetDimensions
        Get
            DimensionType = m_DimensionType
        End Get
        Set(ByVal mcDimension As IQL.Sets.mcImageSetDimensions)
            m_DimensionType = mcDimension

            If _application Is Nothing Then
                Select Case m_DimensionType
                    Case 0
                        LabelDimension.Text = My.Resources.Resources.nameChannel
                    Case 2
                        LabelDimension.Text = My.Resources.Resources.nameScan
                    Case 3
                        LabelDimension.Text = My.Resources.Resources.nameSite
                    Case 4
                        LabelDimension.Text = My.Resources.Resources.nameTime
                    Case 1
                        LabelDimension.Text = My.Resources.Resources.nameFocus
                    Case 5
                        LabelDimension.Text = "User1"
                    Case 6
                        LabelDimension.Text = "User2"
                    Case Else
                End Select
                Return
            End If

            Select Case m_DimensionType
                Case 0
                    LabelDimension.Text = _application.Localized(My.Resources.Resources.nameChannel, "")
                Case 2
                    LabelDimension.Text = _application.Localized(My.Resources.Resources.nameScan, "")
                Case 3
                    LabelDimension.Text = _application.Localized(My.Resources.Resources.nameSite, "")
                Case 4
                    LabelDimension.Text = _application.Localized(My.Resources.Resources.nameTime, "")
                Case 1
                    LabelDimension.Text = _application.Localized(My.Resources.Resources.nameFocus, "")
                Case 5
                    LabelDimension.Text = "User1"
                Case 6
                    LabelDimension.Text = "User2"
                Case Else
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Takes a count of positions and stores the last index, so setting 10 gives trackMax 9,
    ''' scrollbar Maximum 9, a FrameRange of -1 (all selected) and ten activePos flags 0..9, each
    ''' -1; the getter returns 10 again.
    ''' </summary>
    Public Property TrackMaxValue() As Integer
        Get
            TrackMaxValue = trackMax + 1

        End Get
        Set(ByVal value As Integer)
            trackMax = value - 1
            ScrollBarTrack.Maximum = trackMax
            ScrollBarTrack.FrameRange = -1
            ' one flag per position, every position active
            ReDim activePos(Math.Max(trackMax, 0))
            For i As Integer = 0 To UBound(activePos)
                activePos(i) = -1
            Next
        End Set
    End Property

    Public Property TrackMinValue() As Integer
        Get
            TrackMinValue = trackMin
        End Get
        Set(ByVal value As Integer)
            trackMin = value
            ScrollBarTrack.Minimum = trackMin
        End Set
    End Property

    ''' <summary>
    ''' Number of positions between the bounds inclusive, e.g. trackMin 0 and trackMax 9 give 10.
    ''' </summary>
    Public ReadOnly Property TrackRange() As Integer
        Get
            TrackRange = trackMax - trackMin + 1
        End Get
    End Property

    ''' <summary>
    ''' Accepts values from TrackMinValue up to but excluding TrackMaxValue, moves the scrollbar and
    ''' raises ValueChanged even when the value is unchanged; an out-of-range value that equals the
    ''' current position raises ButtonHitNotify instead, and any other out-of-range value is
    ''' ignored.
    ''' </summary>
    Public Property TrackValue() As Integer
        Get
            TrackValue = trackPos
        End Get
        Set(ByVal value As Integer)

            If value >= TrackMinValue And value < TrackMaxValue Then
                trackPos = value
                ScrollBarTrack.Value = trackPos
                RaiseEvent ValueChanged(trackPos, m_DimensionType)
            ElseIf value = trackPos Then
                RaiseEvent ButtonHitNotify(m_DimensionType)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Several ranges go out whole through SelectNotify; a single range goes out as start and
    ''' extent, so a range from 2 to 5 reports start 2 and extent 4. The reset button stays usable
    ''' only while part of the track is excluded.
    ''' </summary>
    Private Sub ScrollBarTrack_FrameRangeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrollBarTrack.FrameRangeChanged
        Dim LONGRANGE As IQL.ObjectManager.LONGRANGE() = ScrollBarTrack.FrameRange
        If LONGRANGE.Length > 1 Then
            RaiseEvent SelectNotify(LONGRANGE, m_DimensionType)
        Else
            RaiseEvent SelectRangeNotify(LONGRANGE(0).start, LONGRANGE(0).end - LONGRANGE(0).start + 1, _
                             m_DimensionType)
        End If
        ResetSel.Enabled = Not AllActive
    End Sub

    ''' <summary>
    ''' Routes scrollbar movement through TrackValue so the range check and ValueChanged apply to it
    ''' as well.
    ''' </summary>
    Private Sub ScrollBarTrack_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrollBarTrack.ValueChanged
        TrackValue = ScrollBarTrack.Value
    End Sub

    ''' <summary>
    ''' Returns the scrollbar's FrameRange, except that the negative-integer form meaning everything
    ''' is expanded into an explicit list 0..trackMax, e.g. 0,1,2,3 for trackMax 3.
    ''' </summary>
    Public Property SelectionList() As Object
        Get
            Dim LONGRANGE As Object = ScrollBarTrack.FrameRange
            Select Case Type.GetTypeCode(LONGRANGE.GetType())
                Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64
                    If LONGRANGE < 0 Then
                        ReDim m_positionList(trackMax)
                        For i As Integer = 0 To trackMax
                            m_positionList(i) = i
                        Next
                        Return m_positionList
                    End If
            End Select
            Return ScrollBarTrack.FrameRange
        End Get
        Set(ByVal value As Object)
            ScrollBarTrack.FrameRange = value
        End Set
    End Property

    ''' <summary>
    ''' True when FrameRange is a negative integer, or an array whose upper bound equals trackMax,
    ''' or a single range covering trackMin to trackMax; for a range 0..9 with trackMax 9 the last
    ''' rule applies. If the check throws, a message is shown and the property returns its default
    ''' False.
    ''' </summary>
    Public ReadOnly Property AllActive() As Boolean
        Get
            Dim LONGRANGE As Object = ScrollBarTrack.FrameRange
            Try
                Select Case Type.GetTypeCode(LONGRANGE.GetType())
                    Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64
                        If LONGRANGE < 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    Case Else
                        ' An array counts as all active when its upper bound equals trackMax, or
                        ' when it is a single range covering trackMin to trackMax.
                        If UBound(LONGRANGE) = trackMax OrElse (TypeOf LONGRANGE Is IQL.ObjectManager.LONGRANGE() AndAlso UBound(LONGRANGE) = 0 AndAlso DirectCast(LONGRANGE, IQL.ObjectManager.LONGRANGE())(0).start <= trackMin AndAlso DirectCast(LONGRANGE, IQL.ObjectManager.LONGRANGE())(0).end >= trackMax) Then
                            Return True
                        Else
                            Return False
                        End If
                End Select
            Catch ex As Exception
                Globals.MsgBox("McAddinMVCSet::AllActive Failed:" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, Nothing)
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Positions below trackMin or beyond the flag array are inactive; otherwise the result comes
    ''' from the position's flag.
    ''' </summary>
    Default Public ReadOnly Property IsActivePos(ByVal pos As Integer) As Boolean
        Get
            If pos < trackMin Or pos > UBound(activePos) Then Return False
            If pos < 0 And pos >= trackMin Then Return True
            Return activePos(pos) <> 0
        End Get
    End Property

    ''' <summary>
    ''' Compares by reference to tell which child control a caller is holding, e.g. for a shared
    ''' click or tooltip handler.
    ''' </summary>
    Public ReadOnly Property IsMyControl(ByVal control As Object) As controlTypes
        Get
            If control Is LabelDimension Then Return controlTypes.controlLabel
            If control Is ResetSel Then Return controlTypes.controlReset
            If control Is ScrollBarTrack Then Return controlTypes.controlSlider
            If control Is LabelMetadata Then Return controlTypes.controlMetadata
            Return controlTypes.controlUnknown
        End Get
    End Property

    ''' <summary>
    ''' The tooltip container is optional; with Nothing no tooltips are attached.
    ''' </summary>
    Public Sub New(ByVal _SuperTooltip As QuavoFen.Controls.Common.Vb.SuperTooltipContainer)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        shiftState = 0
        trackMin = 0
        trackMax = 0

        LabelDimension.Text = ""

        ' Starts bars at the 100-pixel cap; the first paint shrinks currBarSize if the box is too
        ' narrow.
        maxBarSize = 100
        currBarSize = maxBarSize
        trackState = 0

        If _SuperTooltip IsNot Nothing Then
            _SuperTooltip.AddSuperTooltip(LabelDimension, My.Resources.sImageSetNavigationTitle, Nothing, My.Resources.sPlaceholderText, My.Resources._sModule)
            _SuperTooltip.AddSuperTooltip(ResetSel, My.Resources.sImageSetNavigationTitle, My.Resources.reload_32, My.Resources.sPlaceholderText, My.Resources._sModule)
            _SuperTooltip.AddSuperTooltip(ScrollBarTrack, My.Resources.sImageSetNavigationTitle, Nothing, My.Resources.sPlaceholderText, My.Resources._sModule)
            _SuperTooltip.AddSuperTooltip(LabelMetadata, My.Resources.sImageSetNavigationTitle, Nothing, My.Resources.sPlaceholderText, My.Resources._sModule)
        End If
    End Sub
#End Region

#Region "Private functions"
    ''' <summary>
    ''' Maps an x coordinate in the bar box to a position: the first ButtonBox.Height pixels are
    ''' skipped, the rest is divided by currBarSize and offset by TrackMinValue. With height 20, bar
    ''' size 10 and minimum 0, x 45 gives 2.5 and position 2, while x 39 gives 1.9 and position 1.
    ''' Returns -1 outside the track, and with bIgnore set it reports the position without moving
    ''' TrackValue.
    ''' </summary>
    Private Function Track_to_Position(ByVal x As Integer, Optional ByVal bIgnore As Boolean = False) As Integer
        Dim lastXPos As Single = (CSng(x) - ButtonBox.Height) / currBarSize + TrackMinValue
        Dim newPos As Integer = CInt((lastXPos) - 0.5)
        If lastXPos >= TrackMinValue And lastXPos < TrackMaxValue Then
            Track_to_Position = newPos
            If Not bIgnore Then
                TrackValue = newPos
            End If
        Else
            Track_to_Position = -1
        End If
    End Function
#End Region

#Region "Handles"
    ''' <summary>
    ''' Ctrl plus left click, without Shift, flips the active flag of the clicked position (-1 to 0
    ''' or back) and then reports the scrollbar's current selection through SelectNotify.
    ''' </summary>
    Private Sub ButtonBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ButtonBox.MouseClick
        Dim pos As Integer

        If My.Computer.Keyboard.CtrlKeyDown And Not My.Computer.Keyboard.ShiftKeyDown Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                pos = Track_to_Position(e.X, True)
                If pos >= 0 Then
                    activePos(pos) = Not activePos(pos)
                    RaiseEvent SelectNotify(SelectionList, m_DimensionType)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' While Ctrl is held the position is only computed, not applied, so Ctrl-clicks toggle without
    ''' moving the track. A Shift-only left press records the anchor for range highlighting, and any
    ''' left press without Ctrl on a valid position sets trackState.
    ''' </summary>
    Private Sub ButtonBox_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ButtonBox.MouseDown
        Dim pos As Integer
        pos = Track_to_Position(e.X, My.Computer.Keyboard.CtrlKeyDown)

        If My.Computer.Keyboard.ShiftKeyDown And Not My.Computer.Keyboard.CtrlKeyDown Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If pos >= 0 Then
                    shiftState = True
                    shiftAnchor = pos
                End If
            End If
        End If
        If e.Button = Windows.Forms.MouseButtons.Left And Not My.Computer.Keyboard.CtrlKeyDown Then
            If pos >= 0 Then
                trackState = True
            End If
        End If
    End Sub

    Private Sub ButtonBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ButtonBox.MouseUp
    End Sub

    Private Sub ButtonBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ButtonBox.MouseMove
    End Sub

    ''' <summary>
    ''' Recomputes currBarSize first so Track_to_Position uses the same geometry as the last paint,
    ''' then draws one bar per position after a square gap of ButtonBox.Height pixels, and finally
    ''' an enlarged marker on the current position when enabled.
    ''' </summary>
    Private Sub ButtonBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ButtonBox.Paint
        Dim g As Graphics
        Dim backB As New SolidBrush(System.Drawing.SystemColors.Control)
        Dim hotB As New SolidBrush(System.Drawing.SystemColors.ControlDark)
        Dim selB As New SolidBrush(System.Drawing.SystemColors.HotTrack)
        Dim i As Integer
        Dim w As Integer
        Dim framePen As New Pen(System.Drawing.SystemColors.WindowFrame)
        Dim emptyPen As New Pen(System.Drawing.SystemColors.ControlLightLight)
        Dim disabledB As New SolidBrush(System.Drawing.SystemColors.ControlLight)
        Dim r As Rectangle
        Dim shiftMin As Integer, shiftMax As Integer
        ' Orders the anchor and current value so the range test below works whichever direction
        ' the shift selection was made.
        If shiftState Then
            If TrackValue < shiftAnchor Then
                shiftMin = TrackValue
                shiftMax = shiftAnchor
            Else
                shiftMin = shiftAnchor
                shiftMax = TrackValue
            End If
        End If
        g = e.Graphics
        ' Bars stay at 100 pixels while they fit; otherwise the free width is shared, e.g. width
        ' 520, height 20 and 10 positions give (520 - 20 - 2) / 10 = 49.8 pixels each.
        If ButtonBox.Width - ButtonBox.Height >= maxBarSize * (TrackMaxValue - TrackMinValue) Then
            currBarSize = maxBarSize
        Else
            currBarSize = CSng(ButtonBox.Width - ButtonBox.Height - 2) / (TrackMaxValue - TrackMinValue)
        End If
        g.FillRectangle(backB, New Rectangle(0, 0, ButtonBox.Width, ButtonBox.Height))
        r = New Rectangle(0, 0, ButtonBox.Height, ButtonBox.Height)
        r.Inflate(-3, -3)

        For i = 0 To TrackMaxValue - TrackMinValue - 1
            ' Width comes from the difference of the rounded left edges of this bar and the next,
            ' so fractional bar sizes tile without gaps or overlaps.
            w = CInt(CSng((i + 1) * currBarSize)) - CInt(CSng(i * currBarSize))
            r = New Rectangle(CInt(CSng(i * currBarSize) + ButtonBox.Height), _
                               2, w, ButtonBox.Height - 4)
            r.Inflate(0, -1)
            ' Bars inside the shift range get a hot-track gradient when active or a solid
            ' hot-track fill otherwise; outside it, active bars get a plain gradient and inactive
            ' or disabled ones only an outline.
            If shiftState And i >= shiftMin And i <= shiftMax Then
                If Enabled And IsActivePos(i + TrackMinValue) Then
                    Dim customBrush As New LinearGradientBrush(r, _
                                                               System.Drawing.SystemColors.HotTrack, _
                                                               System.Drawing.SystemColors.ControlDark, _
                                                               LinearGradientMode.Vertical)
                    g.FillRectangle(customBrush, r)
                    customBrush.Dispose()
                    g.DrawRectangle(framePen, r)
                Else
                    g.FillRectangle(selB, r)
                    g.DrawRectangle(emptyPen, r)
                End If
            ElseIf Enabled And IsActivePos(i + TrackMinValue) Then
                Dim customBrush As New LinearGradientBrush(r, _
                                                           System.Drawing.SystemColors.Control, _
                                                           System.Drawing.SystemColors.ControlDark, _
                                                           LinearGradientMode.Vertical)
                g.FillRectangle(customBrush, r)
                customBrush.Dispose()
                g.DrawRectangle(framePen, r)
            Else
                g.DrawRectangle(emptyPen, r)
            End If
        Next
        ' The marker reuses the width w of the last bar drawn and is grown by one pixel on each
        ' side so it stands out over its bar.
        If Enabled Then
            r = New Rectangle(CInt(CSng((TrackValue - TrackMinValue) * currBarSize) _
                                   + ButtonBox.Height), 2, _
                                    w, ButtonBox.Height - 4)
            r.Inflate(1, 1)
            If IsActivePos(TrackValue) Then
                Dim customBrush As New LinearGradientBrush( _
                       r, _
                       System.Drawing.SystemColors.Control, _
                       System.Drawing.SystemColors.ActiveCaptionText, _
                       LinearGradientMode.Vertical)
                g.FillRectangle(customBrush, r)
                customBrush.Dispose()
            Else
                g.FillRectangle(hotB, r)
            End If
            g.DrawRectangle(framePen, r)
        End If
        backB.Dispose()
        hotB.Dispose()
        selB.Dispose()
        framePen.Dispose()
        emptyPen.Dispose()
        disabledB.Dispose()
    End Sub


    Private Sub VCRFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        TrackValue = TrackMinValue
    End Sub

    ''' <summary>
    ''' Steps back one position and wraps to the last, so with minimum 0 and a count of 10, stepping
    ''' back from 0 lands on 9.
    ''' </summary>
    Private Sub VCRPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim newvalue As Integer
        newvalue = TrackValue - 1
        If newvalue < TrackMinValue Then
            newvalue = TrackMaxValue - 1
        End If
        TrackValue = newvalue
    End Sub

    ''' <summary>
    ''' Playback itself is left to listeners; these two only report the direction and dimension.
    ''' </summary>
    Private Sub VCRBack_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent PlayNotify(False, m_DimensionType)
    End Sub

    Private Sub VCRPlay_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent PlayNotify(True, m_DimensionType)
    End Sub

    ''' <summary>
    ''' Steps forward and wraps to the first position, so from 9 with a count of 10 it goes to 0.
    ''' </summary>
    Private Sub VCRNext_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim newvalue As Integer
        newvalue = TrackValue + 1
        If newvalue >= TrackMaxValue Then
            newvalue = TrackMinValue
        End If
        TrackValue = newvalue
    End Sub

    Private Sub VCRLast_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TrackValue = TrackMaxValue - 1
    End Sub

    ''' <summary>
    ''' Lets listeners show the hovered position, then passes the hover on to the control's own
    ''' MouseHover handling.
    ''' </summary>
    Private Sub ButtonBox_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonBox.MouseHover
        RaiseEvent ShowPositionNotify()
        MyBase.OnMouseHover(e)
    End Sub

    ''' <summary>
    ''' Assigning the current value back raises ValueChanged again, which re-announces this
    ''' dimension's position to listeners.
    ''' </summary>
    Private Sub LabelDimension_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelDimension.Click
        TrackValue = TrackValue
    End Sub

    Private Sub PanelExLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelExLabel.Click
        TrackValue = TrackValue
    End Sub

    ''' <summary>
    ''' Replaces the selection with one range spanning the scrollbar's minimum to maximum, e.g. 0..9
    ''' reported as start 0 and extent 10; AllActive then sees a full single range, which disables
    ''' the button again.
    ''' </summary>
    Private Sub ResetSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetSel.Click
        Dim sRange(0) As IQL.ObjectManager.LONGRANGE
        sRange(0).start = ScrollBarTrack.Minimum
        sRange(0).end = ScrollBarTrack.Maximum
        ScrollBarTrack.FrameRange = sRange
        RaiseEvent SelectRangeNotify(sRange(0).start, sRange(0).end - sRange(0).start + 1, _
              m_DimensionType)
        ResetSel.Enabled = Not AllActive
    End Sub

#End Region
End Class
