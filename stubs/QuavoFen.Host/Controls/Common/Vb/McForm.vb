' Stand-in for the host's McForm: the base form of the add-ins' dialogs (a Windows Forms form).
Namespace QuavoFen.Controls.Common.Vb
    Public Class McForm
        Inherits System.Windows.Forms.Form

        Private _tooltip As McSuperTooltip

        ''' <summary>The tooltips of the form's controls and items.</summary>
        Public ReadOnly Property MySuperTooltip As McSuperTooltip
            Get
                If _tooltip Is Nothing Then _tooltip = New McSuperTooltip()
                Return _tooltip
            End Get
        End Property
    End Class
End Namespace
