' Stand-in for the host's command base: a named command that can be cancelled before it runs.
Imports System.ComponentModel

Namespace QuavoFen.IQL.Application

    Public Class McCommand
        Inherits DevComponents.DotNetBar.Command

        Public Event PreviewExecuted As CancelEventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal parent As McCommand)
        End Sub

        ''' <summary>The command that a ribbon item binds to: this one.</summary>
        Public ReadOnly Property Command As McCommand
            Get
                Return Me
            End Get
        End Property

        ''' <summary>A new instance of this command's class, to set up and run on its own.</summary>
        Public Overridable Function Instantiate() As McCommand
            Dim c As McCommand = CType(Activator.CreateInstance(Me.GetType()), McCommand)
            c.Name = Name
            Return c
        End Function

        Public Function Clone() As McCommand
            Return Instantiate()
        End Function

        Public Overrides Sub Execute(ByVal commandSource As DevComponents.DotNetBar.ICommandSource)
            Dim ce As New CancelEventArgs()
            OnPreviewExecuted(commandSource, ce)
            RaiseEvent PreviewExecuted(Me, ce)
            If ce.Cancel Then Return
            OnExecuted(commandSource, EventArgs.Empty)
            MyBase.Execute(commandSource)
        End Sub

        Protected Overridable Sub OnPreviewExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As CancelEventArgs)
        End Sub

        Protected Overridable Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
        End Sub

        Public Property ImageSmall As System.Drawing.Image

        ''' <summary>The McCommand behind an item's command (Nothing when it is not one).</summary>
        Public Shared Function FromCommand(ByVal command As DevComponents.DotNetBar.Command) As McCommand
            Return TryCast(command, McCommand)
        End Function
    End Class

    ''' <summary>The commands of the application, by name.</summary>
    Public Class McCommands
        Private ReadOnly _items As New Dictionary(Of String, McCommand)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(ByVal name As String) As McCommand
            Get
                Dim c As McCommand = Nothing
                If Not _items.TryGetValue(name, c) Then Throw New KeyNotFoundException("No command " & name)
                Return c
            End Get
        End Property

        Public Function Exists(ByVal name As String) As Boolean
            Return _items.ContainsKey(name)
        End Function

        Public Sub Register(ByVal name As String, ByVal command As McCommand)
            command.Name = name
            _items(name) = command
        End Sub
    End Class

End Namespace
