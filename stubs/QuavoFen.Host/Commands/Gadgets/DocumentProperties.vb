' Stand-in for the host's "document properties" panel command: checked opens the panel, unchecked closes it.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.Gadgets
    Public Class DocumentProperties
        Inherits McCommand

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim panels As McPanels = McApplication.ThisApplication.Panels
            If CheckState = mcCheckState.mcCommandChecked Then
                If panels.Control("DocumentProperties") Is Nothing Then panels.Add(New System.Windows.Forms.PropertyGrid(), "DocumentProperties", "Document Properties")
            Else
                panels.Remove("DocumentProperties")
            End If
        End Sub
    End Class
End Namespace
