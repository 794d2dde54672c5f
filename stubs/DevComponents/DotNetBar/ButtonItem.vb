' Stand-in for DevComponents.DotNetBar.ButtonItem: a bar button item, checkable, bound to a command.
Namespace DevComponents.DotNetBar
    Public Class ButtonItem
        Inherits BaseItem
        Implements ICommandSource

        Public Event CheckedChanged As System.EventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, Optional ByVal text As String = "")
            Me.Name = name
            Me.Text = text
        End Sub

        Private _checked As Boolean
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean)
                If _checked = value Then Return
                _checked = value
                RaiseEvent CheckedChanged(Me, System.EventArgs.Empty)
            End Set
        End Property

        Public Property Image As System.Drawing.Image
        Public Property Command As Command Implements ICommandSource.Command
        Public Property CommandParameter As Object Implements ICommandSource.CommandParameter

        Protected Overrides Sub OnClick()
            MyBase.OnClick()
            If Command IsNot Nothing Then Command.Execute(Me)
        End Sub
        Public Property AutoCollapseOnClick As Boolean
        Public Property AutoExpandOnClick As Boolean
        Public Property BeginGroup As Boolean
        Public Property ButtonStyle As eButtonStyle
        Public Property CanCustomize As Boolean = True
        Public Property GlobalItem As Boolean
        Public Property ImageFixedSize As System.Drawing.Size
        Public Property ImagePosition As eImagePosition
        Public Property ImageSmall As System.Drawing.Image
        Public Property KeyTips As String = ""
        Public Property OptionGroup As String = ""
        Public ReadOnly Property Shortcuts As New ShortcutsCollection()
        Public Property SplitButton As Boolean
        Public Property UseSmallImage As Boolean
    End Class
End Namespace
