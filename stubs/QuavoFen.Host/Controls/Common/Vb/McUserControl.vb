' Stand-in for the host's McUserControl: a control of an add-in that the host hands the application to; the
' application goes on to the ribbon bars and controls inside it.
Imports System.Windows.Forms
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Controls.Common.Vb
    Public Class McUserControl
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Public Event ApplicationChanged(ByVal mcApplication As Interop.McApplication)

        Protected m_mcApplication As Interop.McApplication
        Private _tooltip As McSuperTooltip

        Private _given As Boolean

        ''' <summary>A new control works with the running application; the host hands it on again when it places the control.</summary>
        Public Sub New()
            m_mcApplication = McApplication.ThisApplication
        End Sub

        Public Property Application As McApplication
            Get
                Return TryCast(m_mcApplication, McApplication)
            End Get
            Set(ByVal value As McApplication)
                ' ApplicationChanged is raised on a change only, and on the first hand-over (the designer sets Nothing on a new control).
                If value Is Nothing AndAlso Not _given Then Return
                If value Is m_mcApplication AndAlso _given Then Return
                _given = True
                m_mcApplication = value
                PassApplication(Me, value)
                OnApplicationChanged(value)
            End Set
        End Property

        Private Shared Sub PassApplication(ByVal parent As Control, ByVal app As McApplication)
            For Each c As Control In parent.Controls
                If TypeOf c Is McUserControl Then
                    CType(c, McUserControl).Application = app
                ElseIf TypeOf c Is McRibbonBar Then
                    CType(c, McRibbonBar).Application = app
                Else
                    PassApplication(c, app)
                End If
            Next
        End Sub

        Protected Overridable Sub OnApplicationChanged(ByVal app As McApplication)
            RaiseEvent ApplicationChanged(app)
        End Sub

        Private _activeImage As QuavoFen.IQL.Engine.McImage

        ''' <summary>The image the control works on: the one set, else the application's active image.</summary>
        Public Property ActiveImage As QuavoFen.IQL.Engine.McImage
            Get
                If _activeImage IsNot Nothing Then Return _activeImage
                Return If(Application Is Nothing, Nothing, Application.ActiveImage)
            End Get
            Set(ByVal value As QuavoFen.IQL.Engine.McImage)
                _activeImage = value
            End Set
        End Property

        Public ReadOnly Property MySuperTooltip As McSuperTooltip
            Get
                If _tooltip Is Nothing Then _tooltip = New McSuperTooltip()
                Return _tooltip
            End Get
        End Property

        ''' <summary>Gives a control or item a tooltip: a title and a body (text or lines).</summary>
        Public Sub SetSuperToolTip(ByVal control As Object, Optional ByVal title As String = "DefName", Optional ByVal image As System.Drawing.Image = Nothing, Optional ByVal body As Object = "DefTooltip", Optional ByVal [module] As String = Nothing)
            Dim text As String = If(TypeOf body Is String(), String.Join(vbCrLf, CType(body, String())), CStr(body))
            MySuperTooltip.AddSuperTooltip(control, If(title = "DefName", "", title), image, text, [module])
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
        ''' <summary>Whether the control loads and saves its settings itself.</summary>
        Public Property LoadSaveSettings As Boolean
        ''' <summary>Whether the control follows the active document.</summary>
        Public Property UseActiveDocument As Boolean
    End Class
End Namespace
