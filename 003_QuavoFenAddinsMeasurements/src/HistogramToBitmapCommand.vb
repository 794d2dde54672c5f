' Renders the measurement histogram gadget into a bitmap of BitmapSize, opening the gadget if it
' is not showing, and returns the bitmap through Output.
Imports QuavoFen.IQL.Application
Imports DevComponents.DotNetBar
Imports QuavoFen.Commands

Public Class HistogramToBitmapCommand
    Inherits MeasurementsCommand

    Sub New()
        Me.New(Nothing)
    End Sub

    Sub New(ByVal parent As McCommand)
        MyBase.New(parent, "Measure.FalseColorRules.Gadgets.Histogram.CopyToClipboard")

    End Sub

    <CommandParameter()>
    Property BitmapSize As Size = New Size(600, 400)


    Public Property Output() As New McCommandOutputArgument(Of Bitmap)(Me)
    ''' <summary>
    ''' OnRunning is called after Input is set, and the base Run fires the preview and execute steps
    ''' that fill Output before it is copied to output.
    ''' </summary>
    Public Overloads Sub Run(ByVal input As Object, ByRef output As Bitmap)
        Me.Input.Value = input
        Me.OnRunning()
        MyBase.Run()

        output = Me.Output.Value
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As EventArgs)
        Dim md As McMMData = m_md

        ' m_md is filled during the preview step; when it is Nothing, nothing is rendered and the
        ' base OnExecuted is not called.
        If md Is Nothing Then
            Exit Sub
        End If

        Dim hist As DataHistogramDlg
        hist = Me.GetHistogram(True)
        Output.Value = hist.GetBitmap(BitmapSize)

        MyBase.OnExecuted(commandSource, e)
    End Sub

End Class
