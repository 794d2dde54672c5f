' Stand-in for the host's ribbon bar base: a DotNetBar ribbon bar with init suppression and super tooltips.
Imports System.ComponentModel

Namespace QuavoFen.Controls.Common.Vb
    Public Class McRibbonBar
        Inherits DevComponents.DotNetBar.RibbonBar
        Implements ISupportInitialize

        Protected m_bInit As Boolean
        Private ReadOnly _tooltips As New SuperTooltipContainer()

        Public Property Application As Object
        Public Property ActiveImage As Object
        Public Property UseActiveDocument As Boolean

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_bInit = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_bInit = False
        End Sub

        Public Sub SetSuperToolTip(ByVal item As DevComponents.DotNetBar.BaseItem, ByVal title As String, ByVal image As System.Drawing.Image, ByVal body As String, ByVal footer As String)
            _tooltips.AddSuperTooltip(item, title, image, body, footer)
        End Sub
    End Class
End Namespace
