Imports System.Runtime.InteropServices
Imports QuavoFen.IQL.Application

Partial Public Class McOnScreenTemplate
#Region "OpacityTimerControl"
	'This class works in conjunction with an opacity timer, (SetTimer(.,.,.,..), in order
	'To change the opacity of a control with base 0.2 seconds and take a variable time of up to the "popup"
	'timer value until in time "popuptimer" the value decays to the leaveopacity value
	<ComVisible(False)> _
	Public Class OpacityTimeProfile
		Private m_NumIntervals As Integer
		Private m_Opasities() As Double
		Private m_Intervals() As Double
		Private m_starttime As Date
		Private m_DTime As TimeSpan
		Public Shared QuckTime As Double = 0.5

		Public ReadOnly Property TickTime() As Double
			Get
				Return 0.1
			End Get
		End Property

		''' <summary>
		''' Requires at least one interval; the last entry is the value the profile settles at.
		''' </summary>
		Public Function FinalTargetOpacity() As Double
			Return m_Opasities(m_NumIntervals - 1)
		End Function

		''' <summary>
		''' Intervals run back to back from the moment the profile was built. Returns the opacity of
		''' the first segment whose end is still ahead, and stores the time left in that segment in
		''' m_DTime. Once every segment has passed, m_DTime is zero and the last opacity is
		''' returned.
		''' </summary>
		Public Function CurrentTargetOpacity(Optional ByVal dt As Double = 0) As Double
			Dim [cDate] As Date = m_starttime
			Dim i As Integer

			For i = 0 To m_NumIntervals - 1
				[cDate] = [cDate].AddSeconds(m_Intervals(i))
				If [cDate] > Date.Now Then
					m_DTime = [cDate] - Date.Now
					Return m_Opasities(i)
				End If
			Next

			m_DTime = System.TimeSpan.FromSeconds(0)
			Return m_Opasities(m_NumIntervals - 1)
		End Function

		'Get the opacity next change desired in tick time (default no set by Current opacity)
		'The function also gives when it reaches the final target value
		Public Function GetNextOpacity(ByVal CurOpacity As Double, ByRef bFinish As Boolean) As Double
			'Given a time interval and current Opacity find the next Opacity change
			Dim T As Double = CurrentTargetOpacity()
			' Moves linearly so the target is reached as the segment ends. For example, at 0.5
			' with target 0.9 and 0.5 s left: 0.5 + 0.4 / 0.5 * 0.1 = 0.58 this tick.
			Dim dOpacity As Double = T - CurOpacity
			Dim dT As Double = m_DTime.TotalSeconds
			Dim O As Double
			' With less than one tick left, snap to the target. Finish is reported only when that
			' target equals the final opacity.
			If dT < TickTime Then
				'Final value
				If T = FinalTargetOpacity() Then
					bFinish = True
				End If
				Return T
			End If
			O = CurOpacity + dOpacity / dT * TickTime
			Return O
		End Function

		Private Sub RedimBuffers()
			ReDim m_Opasities(m_NumIntervals - 1)
			ReDim m_Intervals(m_NumIntervals - 1)
		End Sub

		''' <summary>
		''' Setting the count also restarts the profile clock, so timing always starts when the
		''' profile is constructed.
		''' </summary>
		Private WriteOnly Property NumIntervals() As Integer
			Set(ByVal Value As Integer)
				m_NumIntervals = Value
				RedimBuffers()
				m_starttime = Date.Now
			End Set
		End Property

		Public Sub New(ByVal iNumIntervals As Integer)
			Me.NumIntervals = iNumIntervals
			RedimBuffers()
		End Sub

		Public Sub New(ByVal FinalOpacity As Double, ByVal Interval As Double)
			Me.NumIntervals = 1
			Me.SetOpacityInterval(0, FinalOpacity, Interval)
		End Sub

		''' <summary>
		''' For a closing profile with PopupTime 8 and QuckTime 0.5: reach StartOpacity in 0.5 s,
		''' hold it for 4 s, then fade to LeaveOpacity over 4 s.
		''' </summary>
		Public Sub New(ByVal bClosing As Boolean, ByVal StartOpacity As Double, ByVal LeaveOpacity As Double, ByVal PopupTime As Double)
			If bClosing Then
				Me.NumIntervals = 3
				Me.SetOpacityInterval(0, StartOpacity, QuckTime)
				Me.SetOpacityInterval(1, StartOpacity, PopupTime / 2)
				Me.SetOpacityInterval(2, LeaveOpacity, PopupTime / 2)
			Else
				Me.NumIntervals = 1
				Me.SetOpacityInterval(0, StartOpacity, QuckTime)
			End If
		End Sub

		Public Sub SetOpacityInterval(ByVal Index As Integer, ByVal Opacity As Double, ByVal Interval As Double)
			m_Opasities(Index) = Opacity
			m_Intervals(Index) = Interval
		End Sub
	End Class
#End Region
#Region "Private member variables"
	 Private WithEvents m_OpacityTimer As New Timer ' Timer used for the various visibility timers for this form.
    Private WithEvents m_MousePositionTimer As New Timer 
   Private m_StartOpacity As Double = 0.5 'The opacity of the window when just opened
	Private m_MaxOpacity As Double = 0.9
	Private m_LeaveOpacity As Double = 0.0 'The opacity of the window when the mouse leaves
	Private m_PopupTime As Double = 8.0 ' The time in seconds before its completely facing out when the mouse leaves
	Private m_Position As Point
	Private m_IgnoreLeave As Boolean
	Private m_PositionSet As Boolean = False
	Private m_AutoClose As Boolean = False
	Private m_starttime As DateTime
    Private WithEvents m_Application As McApplication
	Private m_Name As String
	Private m_Parent As IMcOnScreenFormHost
	'Checking for clicks is needed about a second after moving
	'the mouse into the window, so we keep track of whether
	'the mouse left the window or not to run the click check.
	Private m_MouseIsOver As Boolean
	Private m_CheckMousePosition As Boolean
	Private m_FormClosing As Boolean

	' ****************************************
	' Windows API stuff used for moving a form
	' ****************************************
	Private Declare Auto Function SetWindowPos Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal flags As Integer) As Boolean
	Private Const SWP_NOSIZE As Integer = &H1 ' Don't change the size.
	Private Const SWP_NOMOVE As Integer = &H2 ' Don't move the window.
	Private Const SWP_NOZORDER As Integer = &H4 ' Keep the Z-order as it is.
	Private Const SWP_NOREDRAW As Integer = &H8 ' Don't redraw the window.
	Private Const SWP_NOACTIVATE As Integer = &H10 ' Do not activate the window.
	Private Const SWP_FRAMECHANGED As Integer = &H20 ' A frame has changed.
	Private Const SWP_SHOWWINDOW As Integer = &H40 ' Show the window.
	Private Const SWP_HIDEWINDOW As Integer = &H80 ' Hide the window.
	Private Const SWP_NOCOPYBITS As Integer = &H100 ' Don't preserve client area.
	Private Const SWP_NOOWNERZORDER As Integer = &H200 ' Don't change the owners Z-order.
	Private Const SWP_NOSENDCHANGING As Integer = &H400 ' Prevent the window from sending WM_WINDOWPOSCHANGING.
	Private Const SWP_DRAWFRAME As Integer = SWP_FRAMECHANGED ' Draw the frame (used in Visual Basic 5, not documented by MSDN).
	Private Const SWP_NOREPOSITION As Integer = SWP_NOOWNERZORDER ' Docs say avoid; does nothing.
	Private Const SWP_DEFERERASE As Integer = &H2000 ' Prevents generation of WM_SYNCPAINT.
	Private Const SWP_ASYNCWINDOWPOS As Integer = &H4000 ' The calling thread won't wait for SetWindowPos to finish.
#Region "UI Dragging implementation"
	' *****************************************
	' Events attached to allow form to be moved
	' *****************************************
	Private m_MouseStart As Point
    Private m_BtnMouseDown As Boolean

#Region "Windows API"
	<DllImport("user32.dll")> _
	Private Shared Function WindowFromPoint(ByVal Point As System.Drawing.Point) As IntPtr
	End Function
	Public Declare Function SetCapture Lib "user32" (ByVal hwnd As IntPtr) As IntPtr
	Public Declare Function ReleaseCapture Lib "user32" () As IntPtr
#End Region
#End Region
#End Region

#Region "Creation/Destruction/Initialization"
	Public Sub New()
		' Call InitializeComponent
        InitializeComponent()
		' Initialize member variables
		Me.m_Application = Nothing
		Me.m_Parent = Nothing
    End Sub
	Dim _Handle As Int64

	Public Sub New(ByVal App As QuavoFen.IQL.Application.McApplication, ByVal cParent As QuavoFen.IQL.Application.IMcOnScreenFormHost, ByVal winHande As Int64)
		' Set before the form is shown so it appears invisible and the popup profile fades it in.
		Me.Opacity = 0
		InitializeComponent()
		m_Parent = cParent
		_Handle = winHande
		Me.Application = App

		' Polls every 500 ms because the form cannot rely on MouseLeave alone to notice the cursor
		' has left.
		m_MousePositionTimer.Interval = 500
		m_MousePositionTimer.Start()
		m_MouseIsOver = False
		m_CheckMousePosition = True

		Me.Owner = App.MainForm

	End Sub

#Region "XProperties"
	' Reference to the application object
	Public Property Application() As QuavoFen.IQL.Application.McApplication
		Get
			Return Me.m_Application
		End Get
		Set(ByVal Value As QuavoFen.IQL.Application.McApplication)
			' Disconnect from the current application
			If Value IsNot Me.m_Application Then
				If Value IsNot Nothing Then
					Me.m_Application = Value
					Reset()
                Else
                    Cleanup()
                End If
            End If
        End Set
    End Property

    ' Shortcut for the settings object belonging to this context
    Public ReadOnly Property TemplateSettings() As QuavoFen.IQL.Application.McSettings
        Get
            Return CType(Me.m_Application.Settings("TemplateWindow", Me.m_Name), QuavoFen.IQL.Application.McSettings)
        End Get
    End Property

    'Allow mouse positioncheck at quit
    Public Property CheckMousePosition() As Boolean
        Get
            Return m_CheckMousePosition
        End Get
        Set(ByVal Value As Boolean)
            m_CheckMousePosition = Value
        End Set
    End Property

    'The set property assumes that the default opacity for the forms is
    'the minimum one and forces the base opacity to be that level
    Public Property BaseOpacity() As Double
        Get
            Return m_StartOpacity
        End Get
        Set(ByVal Value As Double)
            ' Values above m_MaxOpacity are clamped so hovering still makes the form more opaque.
            m_StartOpacity = Math.Min(m_MaxOpacity, Value)
            Me.Opacity = m_StartOpacity
        End Set
    End Property
	Public Sub ShowForm()
		If Not m_PositionSet Then
			Dim Rect As Rectangle = Screen.GetWorkingArea(Me)
			Dim P As Point = Cursor.Position
			Dim pg As Point = New Point(0, 0)
			Dim winsize As Rectangle = New Rectangle(m_Parent.Control.PointToScreen(pg), m_Parent.Control.Size)
			' Centred on the host control with its bottom edge on the host's bottom edge. For
			' example, a host at left 100 and width 800 with this 193-wide form gives 100 + 607 /
			' 2 = 403.5, which CType rounds to 404.
			Dim pos As Point = New Point(CType((winsize.Left + (winsize.Width - Me.Width) / 2), Integer), CType((winsize.Bottom - Me.Height), Integer))
			Me.Location = pos
            If Not Rect.Contains(Me.Location) Then
                Me.Location = New Point(Math.Max(Rect.Left, Math.Min(pos.X, Rect.Right - Me.Width)), Math.Max(Rect.Top, Math.Min(pos.Y, Rect.Bottom - Me.Height)))
            End If

            ' The position is computed only on the first show; later shows keep wherever the user
            ' dragged it.
            m_PositionSet = True
        End If
        If Not Me.Visible Then
            ' SWP_NOACTIVATE shows the form without taking focus from the viewer. Visible is then
            ' set so Windows Forms agrees with the real window state.
            SetWindowPos(Me.Handle, IntPtr.Zero, Location.X, Location.Y, Me.Size.Width, Me.Size.Height, SWP_NOZORDER Or SWP_NOACTIVATE Or SWP_SHOWWINDOW Or SWP_NOOWNERZORDER)
            Me.Visible = True
            SetDelayedOpacity(New OpacityTimeProfile(m_AutoClose, m_StartOpacity, m_LeaveOpacity, m_PopupTime))
        End If
    End Sub

#End Region

    'Everything needs a mouseEnter leave event
    Private Sub AddToAllSubitems(ByRef p As Control, ByVal AllowDrag As Boolean)
        AddHandler p.MouseEnter, AddressOf But_MouseEnter
        AddHandler p.MouseLeave, AddressOf But_MouseLeave
        If AllowDrag Then
            AddHandler p.MouseDown, AddressOf ButtonX6_MouseDown
            AddHandler p.MouseUp, AddressOf ButtonX6_MouseUp
            AddHandler p.MouseMove, AddressOf ButtonX6_MouseMove
        End If

        Dim cP As Control
        ' Hooks only the controls present at the time of the call; controls added later get no
        ' handlers.
        For Each cP In p.Controls
            AddToAllSubitems(cP, AllowDrag)
        Next
    End Sub
    Sub SetDragControl(ByRef Contr As Windows.Forms.Control, Optional ByVal AllowDrag As Boolean = True)
        AddToAllSubitems(Contr, AllowDrag)
    End Sub
    Private Sub But_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        'Set the delayed appearance of the function
        If m_MouseIsOver Then
            Return
        End If
        SetDelayedOpacity(New OpacityTimeProfile(m_MaxOpacity, OpacityTimeProfile.QuckTime))
        m_MouseIsOver = True
    End Sub

    Private Sub But_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not m_MouseIsOver Then
            Return
        End If
        If m_IgnoreLeave Then
            Exit Sub
        End If
        SetDelayedOpacity(New OpacityTimeProfile(m_AutoClose, m_StartOpacity, m_LeaveOpacity, m_PopupTime))
        m_MouseIsOver = False
    End Sub

    ''' <summary>
    ''' Once CloseForm has started the fade-out, no later enter or leave may replace it.
    ''' </summary>
    Private Sub SetDelayedOpacity(ByRef otp As OpacityTimeProfile)
        If m_FormClosing Then
            Exit Sub
        End If
        ' Already at the target, so any running profile is cancelled instead of started.
        If otp.CurrentTargetOpacity() = Me.Opacity AndAlso otp.FinalTargetOpacity() = Me.Opacity Then
            m_OpacityTimer.Tag = Nothing
            m_OpacityTimer.Stop()
            Exit Sub
        End If
        m_OpacityTimer.Interval = CInt(otp.TickTime * 1000)
        m_OpacityTimer.Tag = otp
        m_OpacityTimer.Start()
    End Sub

    Private Sub m_OpacityTimer_Tick1(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_OpacityTimer.Tick
        Dim bFinish As Boolean
        Dim otp As OpacityTimeProfile = CType(m_OpacityTimer.Tag, OpacityTimeProfile)
        bFinish = False
        Me.Opacity = otp.GetNextOpacity(Me.Opacity, bFinish)
        If bFinish Then
            m_OpacityTimer.Stop()
            m_OpacityTimer.Tag = Nothing
            ' Reaching zero opacity closes the form, so a LeaveOpacity of 0 makes every completed
            ' fade-out dispose the toolbar.
            If Me.Opacity = 0 Then
                Me.Cleanup()
            End If
        End If
    End Sub
#Region "UI Dragging implementation"
    Private Sub ButtonX6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Capture keeps MouseMove arriving when the cursor moves faster than the form follows (the control's own capture: user32 is not at hand).
        sender.Capture = True
        m_MouseStart = Cursor.Position
        m_BtnMouseDown = True
    End Sub

    Private Sub ButtonX6_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If m_BtnMouseDown Then
            Dim dDelta As Point
            ' Screen coordinates are used because the form moves under the cursor, and client
            ' coordinates would shift with it.
            dDelta = Cursor.Position - m_MouseStart
            Me.Location = Me.Location + dDelta
            m_MouseStart = Cursor.Position
        End If
    End Sub

    Private Sub ButtonX6_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.Capture = False
        ' Position is saved under the settings keyed by "TemplateWindow" and m_Name.
        TemplateSettings.Set("WindowPositionX", Me.Location.X)
        TemplateSettings.Set("WindowPositionY", Me.Location.Y)
        m_BtnMouseDown = False
        Me.TopMost = True
    End Sub
#End Region
    Friend Sub Cleanup()
        ' m_Parent is cleared before Close, so the Cleanup call made from Dispose during Close
        ' does nothing the second time.
        If Me.m_Parent IsNot Nothing Then
            m_OpacityTimer.Stop()
            m_MousePositionTimer.Stop()
            Me.m_Parent.RemoveOnScreenToolbar()
            Me.m_Parent = Nothing
            Me.m_Application = Nothing
            Me.Close()
        End If

    End Sub
	Private Sub m_Application_BeforeShutdown(ByRef Cancel As Boolean) Handles m_Application.BeforeShutdown
		Me.Close()
	End Sub

	Private Sub m_MousePositionTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_MousePositionTimer.Tick
		Dim P As Point = Cursor.Position
		Dim pg As Point = New Point(0, 0)
		Dim winsize As Rectangle = New Rectangle(Me.PointToScreen(pg), Me.Size)
		If winsize.Contains(P) Then
			Me.But_MouseEnter(Nothing, New EventArgs)
		Else
			Me.But_MouseLeave(Nothing, New EventArgs)
			If Not m_CheckMousePosition Then
				Return
			End If
			' The fade-out starts only once the cursor is over a window other than the host handle
			' given at construction. Polling stops so it is not restarted.
			' The window under the cursor is the host's while the cursor is inside the host control (user32's WindowFromPoint is not at hand).
			Dim host As Control = Control.FromHandle(New IntPtr(_Handle))
			If host Is Nothing OrElse Not host.RectangleToScreen(host.ClientRectangle).Contains(P) Then
				m_MousePositionTimer.Stop()
				Try
					Me.SetDelayedOpacity(New OpacityTimeProfile(m_LeaveOpacity, OpacityTimeProfile.QuckTime))
				Catch ex As Exception

				End Try
			End If
		End If
    End Sub

    Public Sub CloseForm(Optional ByVal bCloseImmidiatelly As Boolean = True)
        If Not bCloseImmidiatelly Then
            ' The fade must be set before m_FormClosing, because SetDelayedOpacity ignores
            ' requests once closing is flagged.
            SetDelayedOpacity(New OpacityTimeProfile(m_LeaveOpacity, OpacityTimeProfile.QuckTime))
            m_FormClosing = True
        Else
            Cleanup()
        End If
    End Sub
#End Region

End Class
