' Computes an automatic threshold range from the sampled histogram of m_md's image and returns it
' as a DOUBLERANGE. When invoked with an array parameter, the preview step unpacks it as input,
' channel, bright flag and options. After the base preview, options come from a tracking
' document's measurement options, or from measurement data resolved from the input image.
' Execution is cancelled when that data cannot be found.
Imports System.ComponentModel
Imports QuavoFen.IQL.Application
Imports System.Math
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Framework

Public Class GetAutoThresholdRangeCommand
    Inherits MeasurementsCommand

    Sub New()
        Me.New(Nothing)
    End Sub

    Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    Public Property Output() As McCommandOutputArgument(Of DOUBLERANGE) = New McCommandOutputArgument(Of DOUBLERANGE)(CType(Me, McCommandExtended))

    <CommandParameter()> Public Property Channel() As Integer = -1
    <CommandParameter()> Public Property IsBright() As Boolean = True
    <CommandParameter()> Public Property Options() As McMMOptions

    Protected Overrides Sub OnPreviewExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.ComponentModel.CancelEventArgs)
        If commandSource IsNot Nothing AndAlso IsArray(commandSource.CommandParameter) Then
            ' Array layout: element 0 is the input, 1 the channel, 2 the bright flag, and 3 the
            ' options.
            Input.Value = commandSource.CommandParameter(0)
            Me.Channel = CInt(commandSource.CommandParameter(1))
            Me.IsBright = CBool(commandSource.CommandParameter(2))
            Me.Options = CType(commandSource.CommandParameter(3), McMMOptions)
        End If

        MyBase.OnPreviewExecuted(commandSource, e)

        If Not e.Cancel AndAlso commandSource IsNot Nothing AndAlso IsArray(commandSource.CommandParameter) Then
            Dim doc As IMcDocument = Me.Application.ActiveDocument
            ' A tracking document is recognised by its type name, and its options are read
            ' late-bound.
            If doc IsNot Nothing AndAlso doc.GetType().Name = "McTrackingDocument" Then
                Options = CType(CObj(doc).Options.MeasOptions, McMMOptions)
            Else
                Input.Value = commandSource.CommandParameter(0)
                Dim img As IQL.Engine.McImage = QuavoFen.Commands.Image.Common.GetImage(Input.Value)
                If img IsNot Nothing Then
                    ' GetMD is called with True for the input image. If this yields Nothing and
                    ' m_md was not already set, execution is cancelled.
                    m_md = modGlobals.GetMD(img, True)
                End If
                If m_md Is Nothing Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            ' Options passed in the array take precedence. m_md's options are used only when none
            ' were given.
            If Options Is Nothing Then
                Options = m_md.Options
            End If
        End If
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        Dim threshold As Double = 0
        ' threshold is passed to GetAutoThresholdRange, but this command does not use it
        ' afterwards. Only the range goes to Output.
        Output.Value = modGlobals.GetAutoThresholdRange(CType(CObj(m_md.Image).HistogramSampled, IQL.Operations.McHistogram), IsBright, Channel, Options, threshold)
    End Sub
End Class
