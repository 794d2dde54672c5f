' Copies the contents of the object window to the clipboard. Without measurement data nothing
' runs, not even the base OnExecuted, and GetObjectWindow is called with True before copying.
Option Explicit On
Option Strict On

Imports QuavoFen.IQL.Application

Public Class ObjectWindowToClipboardCommand
    Inherits MeasurementsCommand

    Public Sub New(parent As McCommand)
        MyBase.New(parent, "")
    End Sub

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As System.EventArgs)
        If m_md Is Nothing Then Return

        Dim dw As MObjectWindow = GetObjectWindow(True)
        dw.CopyToClipboard()
        MyBase.OnExecuted(commandSource, e)
    End Sub
End Class
