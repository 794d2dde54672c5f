' Stand-in for the host's McForm: the base form of the add-ins' dialogs (a Windows Forms form).
Namespace QuavoFen.Controls.Common.Vb
    Public Class McForm
        Inherits System.Windows.Forms.Form
        Implements System.ComponentModel.ISupportInitialize

        Private _tooltip As McSuperTooltip

        ''' <summary>The tooltips of the form's controls and items.</summary>
        Public ReadOnly Property MySuperTooltip As McSuperTooltip
            Get
                If _tooltip Is Nothing Then _tooltip = New McSuperTooltip()
                Return _tooltip
            End Get
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
