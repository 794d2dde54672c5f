' Stand-in for the host's docked panels: controls by key, shown in the main window's side dock
' (Container); a control that is an McUserControlPanel is handed the application as it is added, and shown there it is expanded.
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application
    Public Class McPanels
        Public Delegate Sub BeforeAddControlEventHandler(ByVal control As Control, ByVal key As String, ByRef cancel As Boolean)
        Public Event BeforeAddControl As BeforeAddControlEventHandler
        Public Event ControlAdded(ByVal control As Control, ByVal key As String)
        Public Event BeforeRemoveControl As BeforeAddControlEventHandler
        Public Event ControlRemoved(ByVal control As Control, ByVal key As String)

        Private ReadOnly _app As McApplication
        Private ReadOnly _items As New Dictionary(Of String, Control)(StringComparer.OrdinalIgnoreCase)
        Private _active As Control

        Friend Sub New(ByVal app As McApplication)
            _app = app
        End Sub

        ''' <summary>Where the panels show (the main window's side dock); Nothing keeps them unshown.</summary>
        Public Property Container As Control

        Public ReadOnly Property Control(ByVal key As String) As Control
            Get
                Dim c As Control = Nothing
                Return If(_items.TryGetValue(key, c), c, Nothing)
            End Get
        End Property

        Public ReadOnly Property Keys As String()
            Get
                Return _items.Keys.ToArray()
            End Get
        End Property

        Public Function Add(ByVal control As Control, ByVal key As String, ByVal title As String, Optional ByVal location As mcPanelLocation = mcPanelLocation.mcPanelLocationRight,
                            Optional ByVal bounds As Drawing.Rectangle = Nothing, Optional ByVal type As mcControlType = mcControlType.mcPanelControl, Optional ByVal userParams As Object = Nothing) As Boolean
            Dim cancel As Boolean = False
            RaiseEvent BeforeAddControl(control, key, cancel)
            If cancel Then Return False
            control.Text = title
            _items(key) = control
            Dim panel As QuavoFen.Controls.Common.Vb.McUserControlPanel = TryCast(control, QuavoFen.Controls.Common.Vb.McUserControlPanel)
            If panel IsNot Nothing AndAlso Container IsNot Nothing Then panel.Expanded = True
            If panel IsNot Nothing Then panel.Attach(_app, key, userParams)
            If Container IsNot Nothing Then
                control.Dock = DockStyle.Fill
                Container.Controls.Add(control)
                Container.Visible = True
            End If
            RaiseEvent ControlAdded(control, key)
            ActiveControl = control
            Return True
        End Function

        Public Function Remove(ByVal key As String) As Boolean
            Dim c As Control = Control(key)
            If c Is Nothing Then Return False
            Dim cancel As Boolean = False
            RaiseEvent BeforeRemoveControl(c, key, cancel)
            If cancel Then Return False
            _items.Remove(key)
            If c.Parent IsNot Nothing Then c.Parent.Controls.Remove(c)
            If _active Is c Then _active = Nothing
            RaiseEvent ControlRemoved(c, key)
            Return True
        End Function

        Public Property ActiveControl As Object
            Get
                Return _active
            End Get
            Set(ByVal value As Object)
                _active = TryCast(value, Control)
                If _active Is Nothing Then Return
                _active.BringToFront()
                Dim panel As QuavoFen.Controls.Common.Vb.McUserControlPanel = TryCast(_active, QuavoFen.Controls.Common.Vb.McUserControlPanel)
                If panel IsNot Nothing Then panel.Activate()
            End Set
        End Property

        Public Sub SetTabIcon(ByVal key As String, ByVal image As Drawing.Image)
            Dim c As Control = Control(key)
            If c IsNot Nothing Then c.Tag = image
        End Sub

        ''' <summary>The control under this key, or Nothing when it is not open.</summary>
        Default Public ReadOnly Property Item(ByVal key As String) As Control
            Get
                Return Control(key)
            End Get
        End Property
    End Class
End Namespace
