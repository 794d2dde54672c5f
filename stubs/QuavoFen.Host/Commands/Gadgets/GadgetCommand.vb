' Stand-in for the host's gadget command: a command that shows a panel (a gadget) among the
' application's panels, made once and kept under its panel name.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.Gadgets
    Public Class GadgetCommand
        Inherits McCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
        End Sub

        ''' <summary>The key of the panel among the application's panels.</summary>
        Public Overridable ReadOnly Property PanelName As String
            Get
                Return Name
            End Get
        End Property

        ''' <summary>Makes the gadget's control.</summary>
        Protected Overridable Function CreatePanel() As System.Windows.Forms.Control
            Return Nothing
        End Function

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim panels As McPanels = McApplication.ThisApplication.Panels
            Dim ctrl As System.Windows.Forms.Control = panels(PanelName)
            If ctrl Is Nothing Then
                ctrl = CreatePanel()
                If ctrl Is Nothing Then Return
                panels.Add(ctrl, PanelName, If(String.IsNullOrEmpty(Text), PanelName, Text))
            Else
                panels.ActiveControl = ctrl
            End If
        End Sub
    End Class
End Namespace
