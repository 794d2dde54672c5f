' Copies the measurement histogram gadget to the clipboard, opening the gadget first if it is not
' showing.
Imports QuavoFen.IQL.Application
Imports DevComponents.DotNetBar
Imports QuavoFen.Commands


Public Class HistogramToClipboardCommand
    Inherits MeasurementsCommand

    Sub New()
        Me.New(Nothing)
    End Sub

    Sub New(ByVal parent As McCommand)
        MyBase.New(parent, "Measure.FalseColorRules.Gadgets.Histogram.CopyToClipboard")
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As EventArgs)
        Dim md As McMMData = m_md


        ' With no measurement data from the preview step, nothing is copied and the base
        ' OnExecuted is skipped.
        If md Is Nothing Then
            Exit Sub
        End If

        Dim hist As DataHistogramDlg
        hist = Me.GetHistogram(True)
        hist.CopyToClipboard()
        MyBase.OnExecuted(commandSource, e)
    End Sub


End Class
