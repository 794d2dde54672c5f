' Holds the state that Acquire and Preview share: an input argument, an image output argument and
' a Visible parameter that defaults to True. It also keeps a success flag and error text that
' derived commands set during execution. The Run overload wraps the generic run, so callers can
' pass an input and get the output image back. SaveParametersAsCode adds Visible to the recorded
' parameters.
Imports System.ComponentModel

Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.IQL.Engine

Public MustInherit Class CaptureCommand
    Inherits Settings
#Region " Properties "
    Public Property Input As McCommandInputArgument(Of Object)
    Public Property Output As McCommandOutputArgument(Of McImage)
    ''' <summary>
    ''' Calls OnRunning, stores the input, runs the command, then copies whatever Output holds back
    ''' into the ByRef output.
    ''' </summary>
    Public Overridable Overloads Sub Run(ByVal input As Object, _
                                         ByRef output As McImage)
        Me.OnRunning()
        Me.Input.Value = input

        Me.Run()

        output = Me.Output.Value
    End Sub
    <CommandParameter(), DefaultValue(True)> _
    Public Property Visible() As Boolean

    Public Sub New()
        Me.New(Nothing)
    End Sub
    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        Me.Input = New McCommandInputArgument(Of Object)(Me, False)
        Me.Output = New McCommandOutputArgument(Of McImage)(Me)
        Me.Visible = True

        ' A command that never reaches a failure path reports Success = True with an empty
        ' ErrorString.
        m_bSuccess = True
        m_strLastError = ""
    End Sub
#End Region

#Region " Param Properties "
    Protected m_bSuccess As Boolean
    Public ReadOnly Property Success() As Boolean
        Get
            Return m_bSuccess
        End Get
    End Property
    Protected m_strLastError As String
    Public ReadOnly Property ErrorString() As String
        Get
            Return m_strLastError
        End Get
    End Property

#End Region

#Region " Methods "
    Public Overrides Sub SaveParametersAsCode(ByVal writer As System.IO.TextWriter, ByVal tabs As String, Optional ByVal Flags As McCommand.RecordingFlags = McCommand.RecordingFlags.None)
        MyBase.SaveParametersAsCode(writer, tabs, Flags)
        ' Visible is written with the Forced flag when RecordAllProperties is set, and with no
        ' flags otherwise.
        Me.SaveParameterAsCode(writer, tabs, Me.GetPropertyDescriptor("Visible"), CInt(IIf(Me.RecordAllProperties, McCommand.RecordingFlags.Forced, McCommand.RecordingFlags.None)))
    End Sub
#End Region
End Class
