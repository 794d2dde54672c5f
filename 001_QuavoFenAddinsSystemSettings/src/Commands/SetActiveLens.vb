' Makes a lens active through the add-in, and cancels when it is already the active one.
Imports QuavoFen.IQL.Application
Imports System.ComponentModel
Imports QuavoFen.IQL.Microscopy.Info
Namespace Commands
    Public Class SetActiveLens
        Inherits LensInputCommand
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
        End Sub

        Protected Overrides Sub OnPreviewExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As CancelEventArgs)
            Dim ln As McLens = Input.Value
            ' ln starts as the input and is overwritten by reference with the active lens. A match
            ' by reference means nothing would change, so preview cancels.
            McSystemSettings.ThisAddin().OnGetActiveLens(ln)
            e.Cancel = (ln Is Input.Value)
        End Sub

        Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As EventArgs)
            If Not CheckLensVariable(Application, Input.Value) Then
                Exit Sub
            End If
            McSystemSettings.ThisAddin().OnActivateLens(Input.Value)
        End Sub
    End Class
End Namespace
