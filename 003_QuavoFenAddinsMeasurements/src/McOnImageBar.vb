' Provides a semi-transparent popup form that appears near the cursor over a viewer and follows
' it. It fades toward a target opacity on a timer. A second timer polls the cursor every 500 ms
' and hides the popup, detaching it from its viewer, once the cursor leaves GetPopupTestArea.
' ShowPopupBase or SetNewParent opens it: ShowMe fades it in without activating it, and
' SetNewPosition places it at CalcPopupLocation. SetDragControl must run first; it wires
' hover-to-opaque handlers and lets one control drag the form.
Imports System.Windows.Forms

Public Class McOnImageBar

    <Runtime.InteropServices.DllImport("user32", EntryPoint:="SendMessageA", ExactSpelling:=True, SetLastError:=True, CharSet:=Runtime.InteropServices.CharSet.Ansi)> _
    Public Shared Function SendMessage(ByVal hwnd As Long, ByVal wMsg As Long, ByVal _
        wParam As Long, ByVal lParam As IntPtr) As Long
    End Function

    ''' <summary>
    ''' Opacity the fade timer moves toward, and the step it adds or subtracts on each 100 ms tick.
    ''' </summary>
    Private m_TargetOpacity As Double
    Private m_dOpacity As Double

    ''' <summary>
    ''' Resting opacity used when the popup is shown and after the mouse leaves a button.
    ''' </summary>
    Private m_IdleOpacity As Double
    Private m_StartOpacity As Double
    Private m_Position As System.Drawing.Point
    ''' <summary>
    ''' Tracks shown state separately from Form.Visible; ShowMe and HidePopup check and set it.
    ''' </summary>
    Private m_Visible As Boolean
    ''' <summary>
    ''' Viewer the popup is attached to; SetNewPosition hides the popup unless the cursor is over
    ''' this viewer's client window.
    ''' </summary>
    Private m_PopupParent As QuavoFen.IQL.Display.Viewer.McView

    Private ReadOnly HWND_BOTTOM As IntPtr
    Private ReadOnly HWND_NOTOPMOST As IntPtr
    Private ReadOnly HWND_TOP As IntPtr
    Private ReadOnly HWND_TOPMOST As IntPtr

    Public Declare Auto Function SetWindowPos Lib "user32" _
            (ByVal hWnd As IntPtr, _
            ByVal hWndInsertAfter As IntPtr, _
            ByVal X As Int32, _
            ByVal Y As Int32, _
            ByVal cx As Int32, _
            ByVal cy As Int32, _
            ByVal uFlags As UInt32) As Boolean

    Private Shared ReadOnly SWP_NOSIZE As UInt32 = Convert.ToUInt32(&H1)
    Private Shared ReadOnly SWP_NOMOVE As UInt32 = Convert.ToUInt32(&H2)
    Private Shared ReadOnly SWP_NOZORDER As UInt32 = Convert.ToUInt32(&H4)
    Private Shared ReadOnly SWP_NOREDRAW As UInt32 = Convert.ToUInt32(&H8)
    Private Shared ReadOnly SWP_NOACTIVATE As UInt32 = Convert.ToUInt32(&H10)
    Private Shared ReadOnly SWP_FRAMECHANGED As UInt32 = Convert.ToUInt32(&H20)
    Private Shared ReadOnly SWP_SHOWWINDOW As UInt32 = Convert.ToUInt32(&H40)
    Private Shared ReadOnly SWP_HIDEWINDOW As UInt32 = Convert.ToUInt32(&H80)
    Private Shared ReadOnly SWP_NOCOPYBITS As UInt32 = Convert.ToUInt32(&H100)
    Private Shared ReadOnly SWP_NOOWNERZORDER As UInt32 = Convert.ToUInt32(&H200)
    Private Shared ReadOnly SWP_NOSENDCHANGING As UInt32 = Convert.ToUInt32(&H400)

    Private WithEvents m_MousePositionTimer As New System.Windows.Forms.Timer
    Private WithEvents m_OpacityTimer As New System.Windows.Forms.Timer

    ''' <summary>
    ''' Recurses through the whole item tree so nested ribbon items also make the popup opaque on
    ''' hover.
    ''' </summary>
    Private Sub AddToAllSubitems(ByVal p As DevComponents.DotNetBar.BaseItem)
        Dim t As DevComponents.DotNetBar.BaseItem
        For Each t In p.SubItems
            AddHandler t.MouseEnter, AddressOf But_MouseEnter
            AddHandler t.MouseLeave, AddressOf But_MouseLeave
            AddToAllSubitems(t)
        Next
    End Sub

    ''' <summary>
    ''' Hover handlers reach only the form's controls and their direct children, plus ribbon items
    ''' at any depth. Showing then hiding once with a manual start position creates the window while
    ''' it stays hidden.
    ''' </summary>
    Public Sub SetDragControl(ByRef Contr As Control)
        Dim btn As Control
        AddHandler Contr.MouseDown, AddressOf ButtonX6_MouseDown
        AddHandler Contr.MouseUp, AddressOf ButtonX6_MouseUp
        AddHandler Contr.MouseMove, AddressOf ButtonX6_MouseMove
        Contr.Cursor = Cursors.Hand
        For Each btn In Me.Controls
            AddHandler btn.MouseEnter, AddressOf But_MouseEnter
            AddHandler btn.MouseLeave, AddressOf But_MouseLeave
            For Each ibtn As Control In btn.Controls
                AddHandler ibtn.MouseEnter, AddressOf But_MouseEnter
                AddHandler ibtn.MouseLeave, AddressOf But_MouseLeave
            Next
        Next
        Dim pRibbon As DevComponents.DotNetBar.RibbonBar = TryCast(Contr, DevComponents.DotNetBar.RibbonBar)
        Dim pRibbItem As DevComponents.DotNetBar.BaseItem


        If Not pRibbon Is Nothing Then
            For Each pRibbItem In pRibbon.Items
                AddToAllSubitems(pRibbItem)
            Next
        End If
        Me.StartPosition = FormStartPosition.Manual
        Me.Show()
        Me.Hide()
    End Sub

    Private Sub But_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        SetDelayedOpacity(1.0#, 0.2)
    End Sub

    Private Sub But_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        SetDelayedOpacity(m_StartOpacity, 0.1)
    End Sub

    ''' <summary>
    ''' Example: fading from 0 to 1 with step 0.2 gives about 0.2, 0.4, 0.6 and 0.8. When the
    ''' remaining change falls below the step, the tick snaps to the target and stops the timer, so
    ''' it never overshoots.
    ''' </summary>
    Private Sub m_OpacityTimer_Tick1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_OpacityTimer.Tick
        Dim dTempOpacity As Double
        dTempOpacity = Me.Opacity
        Dim dOpacityChange As Double
        dOpacityChange = m_TargetOpacity - Me.Opacity
        If Math.Abs(dOpacityChange) < m_dOpacity Then
            Me.Opacity = m_TargetOpacity
            m_OpacityTimer.Stop()
            Exit Sub
        End If
        Me.Opacity = Me.Opacity + Math.Sign(dOpacityChange) * m_dOpacity
    End Sub

    ''' <summary>
    ''' The base returns an empty rectangle, which contains no point. Without an override, the first
    ''' position tick therefore hides the popup.
    ''' </summary>
    Public Overridable Function GetPopupTestArea() As Rectangle
        Dim retRect As New Rectangle(0, 0, 0, 0)
        Return retRect
    End Function

    Private Sub m_MousePositionTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_MousePositionTimer.Tick
        ' Uses screen coordinates, so overrides must return their area in screen coordinates.
        If GetPopupTestArea.Contains(System.Windows.Forms.Cursor.Position) = False Then
            HidePopup(True)
        End If
    End Sub

    ''' <summary>
    ''' A step of zero applies the target at once. Any other step starts 100 ms ticks that move
    ''' toward it.
    ''' </summary>
    Private Sub SetDelayedOpacity(ByVal TargetOpacity As Double, ByVal dOpacity As Double)
        m_TargetOpacity = TargetOpacity
        m_dOpacity = dOpacity
        If dOpacity = 0.0# Then
            Me.Opacity = m_TargetOpacity
        Else
            m_OpacityTimer.Interval = 100
            m_OpacityTimer.Start()
        End If
    End Sub

    Public Sub ShowMe()
        If m_Visible = False Then
            SetDelayedOpacity(m_StartOpacity, 0.05)
            ' Shows the window at its current place without activating it, so focus stays on the
            ' main form.
            SetWindowPos(Me.Handle, HWND_TOP, MyBase.Location.X, MyBase.Location.Y, Me.Width, Me.Height, SWP_SHOWWINDOW Or SWP_NOACTIVATE)
            MyBase.Owner = g_pApp.MainForm
            m_Visible = True
        End If
    End Sub

    ''' <summary>
    ''' With bResetParent, it runs even when already hidden and clears the parent. The next
    ''' ShowPopupBase then treats any viewer as new. Opacity returns to 0 so the next ShowMe fades
    ''' in from transparent.
    ''' </summary>
    Public Sub HidePopup(Optional ByVal bResetParent As Boolean = False)
        If m_Visible Or bResetParent = True Then
            If bResetParent Then m_PopupParent = Nothing
            Me.Hide()
            Me.Opacity = 0.0#
            m_MousePositionTimer.Stop()
            m_OpacityTimer.Stop()

            m_Visible = False
        End If
    End Sub

    Public Sub SetNewParent(ByRef parent As QuavoFen.IQL.Display.Viewer.McView)
        m_PopupParent = parent
        m_MousePositionTimer.Interval = 500
        m_MousePositionTimer.Start()
        ShowMe()
        SetNewPosition()
    End Sub

    ''' <summary>
    ''' A new viewer goes through SetNewParent. For the same viewer, polling restarts and the popup
    ''' moves only when bNewPos is True.
    ''' </summary>
    Public Sub ShowPopupBase(ByRef parent As QuavoFen.IQL.Display.Viewer.McView, Optional ByVal bNewPos As Boolean = True)
        Dim bSameParent As Boolean
        bSameParent = m_PopupParent Is parent
        Dim p As Point = Cursor.Position
        If bSameParent = False Then
            SetNewParent(parent)
        Else
            If bNewPos = False Then
                m_MousePositionTimer.Start()
            Else
                m_MousePositionTimer.Start()
                SetNewPosition()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Overridable placement; the base puts the popup's top-left corner at the cursor.
    ''' </summary>
    Public Overridable Function CalcPopupLocation() As Point
        Return Cursor.Position
    End Function

    ''' <summary>
    ''' Shows the popup first, so the hide branch below can still close it at once when the cursor
    ''' is not over the parent's client window.
    ''' </summary>
    Public Sub SetNewPosition()
        If m_Visible = False Then ShowMe()

        m_Position = CalcPopupLocation()
        Dim pWnd As Long = WindowFromPoint(Cursor.Position.X, Cursor.Position.Y)
        If (m_PopupParent Is Nothing OrElse CLng(CType(m_PopupParent.ClientWindowHandle, IntPtr)) <> pWnd) Then
            HidePopup()
        Else
            MyBase.Location = m_Position
        End If
    End Sub

    Private Sub ButtonX6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Capturing the mouse keeps MouseMove events arriving while the cursor is dragged outside
        ' the control.
        sender.Capture() = True
        m_MouseStart = Cursor.Position
        m_BtnMouseDown = True
    End Sub

    Private Sub ButtonX6_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If m_BtnMouseDown Then
            ' Moves by the cursor delta since the last event. Example: start (100,100), cursor
            ' (105,98) moves the form by (5,-2), and the new start becomes (105,98).
            Dim aktp As Point = Cursor.Position - m_MouseStart
            Me.Location += aktp
            m_MouseStart = Cursor.Position
        End If
    End Sub

    Dim m_MouseStart As Point
    Dim m_BtnMouseDown As Boolean

    Private Sub ButtonX6_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sender.Capture() = False
        m_BtnMouseDown = False
    End Sub

End Class
