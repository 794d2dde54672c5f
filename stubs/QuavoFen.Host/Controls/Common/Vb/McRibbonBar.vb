' Stand-in for the host's McRibbonBar: a ribbon bar that knows the application (set by the control that holds it).
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Controls.Common.Vb
    Public Class McRibbonBar
        Inherits DevComponents.DotNetBar.RibbonBar

        Public Event ApplicationChanged(ByVal mcApplication As McApplication)

        Private _application As McApplication

        Public Property Application As McApplication
            Get
                Return _application
            End Get
            Set(ByVal value As McApplication)
                _application = value
                RaiseEvent ApplicationChanged(value)
            End Set
        End Property

        Public Property ActiveImage As QuavoFen.IQL.Engine.McImage
        Public Property UseActiveDocument As Boolean
    End Class
End Namespace
