' A toggle whose two images show or hide the overlay. After the base OnExecuted runs, the overlay
' of m_md is set from OnOff and m_md is then cleared to Nothing, so any later use needs it set
' again.
Option Explicit On
Option Strict On

Imports QuavoFen.IQL.Application
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports DevComponents.DotNetBar

Public Class ShowOverlayCommand
    Inherits ToggleMeasureCommand

    Public Sub New(parent As McCommand)
        MyBase.New(parent, My.Resources.Resources.mm_show_26, My.Resources.Resources.mm_hide_26)
    End Sub

    Sub New()
        Me.New(Nothing)
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
        MyBase.OnExecuted(commandSource, e)
        m_md.ShowOverlay(OnOff)
        m_md = Nothing
    End Sub
End Class
