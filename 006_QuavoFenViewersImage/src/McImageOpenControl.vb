' Option panel that binds two checkboxes to the "Application"/"FileOpen" settings section. The
' constructor loads OpenAsSequence (default False) and BestFitMode (default True), and each
' CheckedChanged handler writes the new state straight back.
Imports QuavoFen.IQL.Application
Public Class McImageOpenControl
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        chkOpenAsSequence.Checked = McApplication.ThisApplication.Settings("Application", "FileOpen").Get("OpenAsSequence", False)
        chkOpenBestFit.Checked = McApplication.ThisApplication.Settings("Application", "FileOpen").Get("BestFitMode", True)
    End Sub

    ''' <summary>
    ''' The handler is already wired when the constructor sets Checked, so loading a value that
    ''' differs from the designer default writes it back immediately.
    ''' </summary>
    Private Sub chkOpenAsSequence_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOpenAsSequence.CheckedChanged
        McApplication.ThisApplication.Settings("Application", "FileOpen").Set("OpenAsSequence", chkOpenAsSequence.Checked)
    End Sub

    Private Sub chkOpenBestFit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOpenBestFit.CheckedChanged
        McApplication.ThisApplication.Settings("Application", "FileOpen").Set("BestFitMode", chkOpenBestFit.Checked)
    End Sub
End Class
