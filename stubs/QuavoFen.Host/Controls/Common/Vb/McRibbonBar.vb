' Stand-in for QuavoFen.Controls.Common.Vb.McRibbonBar: a ribbon bar that shows its items as
' controls (a button item's sub-items drop down from it), with init suppression and super
' tooltips. Put on a window of the application, it is attached: ApplicationChanged, then
' LoadSettings with its settings section.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Controls.Common.Vb
    Public Class McRibbonBar
        Inherits RibbonBar
        Implements ISupportInitialize

        Public Event ApplicationChanged(ByVal mcApplication As Interop.McApplication)
        Public Event ApplicationSettingChanged(ByVal mcApplication As McApplication, ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object)

        Protected m_mcApplication As Interop.McApplication
        Protected m_bInit As Boolean
        Private ReadOnly _tooltips As New SuperTooltipContainer()

        Public Property ActiveImage As Object
        Public Property UseActiveDocument As Boolean

        Public Property Application As McApplication
            Get
                Return TryCast(m_mcApplication, McApplication)
            End Get
            Set(ByVal value As McApplication)
                m_mcApplication = value
            End Set
        End Property

        Public Overridable Sub LoadSettings(ByVal mcSettings As Interop.McSettings)
        End Sub

        Public Overridable Sub SaveSettings(ByVal mcSettings As Interop.McSettings)
        End Sub

        Public Sub OnApplicationSettingChanged(ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object)
            RaiseEvent ApplicationSettingChanged(Application, [Module], Section, Key, Value)
        End Sub

        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            MyBase.OnParentChanged(e)
            If Parent Is Nothing OrElse m_mcApplication IsNot Nothing OrElse McApplication.ThisApplication Is Nothing Then Return
            m_mcApplication = McApplication.ThisApplication
            RaiseEvent ApplicationChanged(m_mcApplication)
            LoadSettings(m_mcApplication.Settings(Me.GetType().FullName, "RibbonBar"))
            RebuildItems()
        End Sub

        ''' <summary>Shows the items again (a control for each).</summary>
        Public Sub RebuildItems()
            RecalcLayout()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_bInit = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_bInit = False
        End Sub

        Public Sub SetSuperToolTip(ByVal control As Object, Optional ByVal title As String = "DefName", Optional ByVal image As System.Drawing.Image = Nothing, Optional ByVal body As Object = "DefTooltip", Optional ByVal [module] As String = Nothing)
            Dim item As BaseItem = TryCast(control, BaseItem)
            If item IsNot Nothing Then item.Tooltip = title
            _tooltips.AddSuperTooltip(control, title, image, If(TypeOf body Is String(), String.Join(vbCrLf, CType(body, String())), TryCast(body, String)), "")
        End Sub
    End Class
End Namespace
