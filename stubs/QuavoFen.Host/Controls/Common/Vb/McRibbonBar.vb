' Stand-in for the host's McRibbonBar: a ribbon bar that knows the application. The control that holds it hands the
' application over; a bar put straight into the main window takes the application itself when it gets a parent (a bar
' that a designer puts into a merge container waits until the container's bars are placed).
Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Controls.Common.Vb
    Public Class McRibbonBar
        Inherits RibbonBar

        Public Event ApplicationChanged(ByVal mcApplication As Interop.McApplication)
        Public Event ApplicationSettingChanged(ByVal mcApplication As McApplication, ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object)

        Protected m_mcApplication As Interop.McApplication
        Protected m_bInit As Boolean
        Private ReadOnly _tooltips As New SuperTooltipContainer()

        ''' <summary>How the bar scales (kept; the bar lays its items out itself).</summary>
        Public Property AutoScaleMode As AutoScaleMode

        Public Overrides Sub BeginInit()
            m_bInit = True
        End Sub

        Public Overrides Sub EndInit()
            m_bInit = False
        End Sub

        Public Property ActiveImage As QuavoFen.IQL.Engine.McImage
        Public Property UseActiveDocument As Boolean

        Public Property Application As McApplication
            Get
                Return TryCast(m_mcApplication, McApplication)
            End Get
            Set(ByVal value As McApplication)
                m_mcApplication = value
                RaiseEvent ApplicationChanged(value)
                If value IsNot Nothing Then LoadSettings(value.Settings(Me.GetType().FullName, "RibbonBar"))
            End Set
        End Property

        Public Overridable Sub LoadSettings(ByVal mcSettings As Interop.McSettings)
        End Sub

        Public Overridable Sub SaveSettings(ByVal mcSettings As Interop.McSettings)
        End Sub

        ''' <summary>Tells the bar that a setting of the application changed.</summary>
        Public Sub OnApplicationSettingChanged(ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object)
            RaiseEvent ApplicationSettingChanged(Application, [Module], Section, Key, Value)
        End Sub

        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            MyBase.OnParentChanged(e)
            If Parent Is Nothing OrElse TypeOf Parent Is McUserControl OrElse TypeOf Parent Is RibbonBarMergeContainer OrElse m_mcApplication IsNot Nothing OrElse McApplication.ThisApplication Is Nothing Then Return
            Application = McApplication.ThisApplication
        End Sub

        ''' <summary>Shows the items' controls again, in the items' order.</summary>
        Public Sub RebuildItems()
            Controls.Clear()
            For Each item As BaseItem In Items
                Controls.Add(item.ItemControl)
            Next
        End Sub

        Public Sub SetSuperToolTip(ByVal control As Object, Optional ByVal title As String = "DefName", Optional ByVal image As System.Drawing.Image = Nothing, Optional ByVal body As Object = "DefTooltip", Optional ByVal [module] As String = Nothing)
            Dim item As BaseItem = TryCast(control, BaseItem)
            If item IsNot Nothing Then item.Tooltip = title
            _tooltips.AddSuperTooltip(control, title, image, If(TypeOf body Is String(), String.Join(vbCrLf, CType(body, String())), TryCast(body, String)), "")
        End Sub
    End Class
End Namespace
