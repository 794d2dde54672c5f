' Serves as the base for tiling commands. Before execution it resolves m_Tiling from Input and
' cancels when Input is not a McTilingDocument. After execution it clears m_Tiling, so no document
' reference is kept between runs.
Imports QuavoFen.Commands
Imports QuavoFen.Commands.Utils
Imports System.ComponentModel
Imports DevComponents.DotNetBar

Public Class TilingCommand
    Inherits OneInputCommand(Of Object)

    Protected m_Tiling As McTilingDocument

    Public Sub New()
    End Sub

    Public Sub New(parent As QuavoFen.IQL.Application.McCommand)
        MyBase.New(parent)
    End Sub


    Protected Overrides Sub OnExecuted(commandSource As ICommandSource, e As EventArgs)
        MyBase.OnExecuted(commandSource, e)
        ' Cleared after the base processing of execution, so derived handlers must not use
        ' m_Tiling outside a run.
        m_Tiling = Nothing
    End Sub

    Private Sub TilingCommand_PreviewExecuted(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyClass.PreviewExecuted

        ' For a registered command, the active document overrides whatever Input was set to,
        ' including a value set by CreateFrom.
        If Me.Application.Commands.Exists(Me) Then
            'assign the active document to the Input parameter
            Input.Value = Me.Application.ActiveDocument
        End If

        m_Tiling = TryCast(Input.Value, McTilingDocument)
        If m_Tiling Is Nothing Then e.Cancel = True

    End Sub

End Class
