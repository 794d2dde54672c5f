' A UI-thread toggle for whether the object window shows its location at the top. The constructor
' seeds Checked from an existing window, or False if there is none. On execution the base
' OnExecuted runs first, then the window saves its settings and applies Checked as the base left
' it.
Option Explicit On
Option Strict On

Imports QuavoFen.IQL.Application

<ThreadingBehavior(Behavior:=ThreadAffinity.UI)>
Public Class ObjectWindowViewTopLocationCommand
    Inherits ToggleMeasureCommand

    Public Sub New(parent As McCommand)
        MyBase.New(parent)

        Dim dw As MObjectWindow = GetObjectWindow(False)
        If Not dw Is Nothing Then
            Checked = dw.VewLocationTop
        Else
            Checked = False
        End If
    End Sub

    Sub New()
        Me.New(Nothing)
    End Sub

    Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As System.EventArgs)
        If m_md Is Nothing Then Return

        MyBase.OnExecuted(commandSource, e)

        Dim dw As MObjectWindow = GetObjectWindow(True)
        dw.SaveMySettings()
        dw.SetViewOnTop(Checked)
    End Sub
End Class
