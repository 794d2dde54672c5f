' Tracks an on/off state for a measurement-related toolbar command and reflects it either by
' switching between two images or through the base Checked flag. Each execution either flips the
' state or sets it from CheckState, then copies it to the command registered under the same name.
' The preview step resets CheckState for a plain button click so that click toggles, or reads the
' state from the command parameter.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.Commands
Imports QuavoFen.Commands.Image
Imports DevComponents.DotNetBar
Imports System.ComponentModel


Public Class ToggleMeasureCommand
    Inherits MeasurementsCommand

    Sub New()
        Me.New(Nothing)
    End Sub

    Sub New(ByVal parent As McCommand)
        MyBase.New(parent, "")
    End Sub

    Sub New(ByVal parent As McCommand, ByVal im1 As System.Drawing.Image, ByVal im2 As System.Drawing.Image)
        MyBase.New(parent)
        _onImage = im1
        _offImage = im2
        SetState()
    End Sub
    ''' <summary>
    ''' These images are set only by the three-argument constructor; when the on image is Nothing,
    ''' SetState uses the base Checked flag instead.
    ''' </summary>
    Private _onImage As System.Drawing.Image = Nothing
    Private _offImage As System.Drawing.Image = Nothing
    ''' <summary>
    ''' The state starts as on, so the first plain toggle turns it off.
    ''' </summary>
    Private _checked As Boolean = True
    Private Sub SetState()
        If Me._onImage IsNot Nothing Then
            If _checked Then Me.Image = _onImage Else Me.Image = _offImage
        Else
            MyBase.Checked = _checked
        End If

    End Sub

    <CommandParameter(), DefaultValue(McCommand.mcCheckState.mcUnchecked)>
    Public Shadows Property CheckState() As McCommand.mcCheckState
        Get
            Return MyBase.CheckState
        End Get
        Set(ByVal value As McCommand.mcCheckState)
            MyBase.CheckState = value
        End Set
    End Property

    Public Property OnOff() As Boolean
        Set(ByVal value As Boolean)
            _checked = value
            SetState()
        End Set
        Get
            Return _checked
        End Get
    End Property

    Public Overloads Property [Checked]() As Boolean
        Get
            Return _checked
        End Get
        Set(ByVal value As Boolean)
            _checked = value
            SetState()
        End Set
    End Property

    ''' <summary>
    ''' An unchecked CheckState flips the state, so OnOff True becomes False; any other CheckState
    ''' sets OnOff True only for mcChecked.
    ''' </summary>
    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As System.EventArgs)
        If Me.CheckState = McCommand.mcCheckState.mcUnchecked Then
            OnOff = Not OnOff
        Else

            OnOff = (Me.CheckState = McCommand.mcCheckState.mcChecked)
        End If
        ' set the checkmark on the command
        ' using new scheme to set checkmark - the old method caused and error
        Dim cmd1 As McCommand = McCommand.FromName(Me.Name)
        If cmd1 IsNot Nothing Then
            cmd1.Checked = Me.Checked
        End If

    End Sub

    Protected Overrides Sub OnPreviewExecuted(ByVal commandSource As ICommandSource, ByVal e As CancelEventArgs)

        MyBase.OnPreviewExecuted(commandSource, e)
        ' A click from a bar item with no parameter sets CheckState to unchecked, so OnExecuted
        ' toggles. Any other source with a parameter has it parsed, which can set CheckState to
        ' force the state.
        If TypeOf (commandSource) Is BaseItem AndAlso commandSource.CommandParameter Is Nothing Then
            CheckState = McCommand.mcCheckState.mcUnchecked
        ElseIf commandSource IsNot Nothing Then
            If commandSource.CommandParameter IsNot Nothing Then
                ParseCommandParameters(commandSource.CommandParameter)
            End If

        End If
    End Sub
End Class
