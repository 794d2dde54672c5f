' Stand-in for the host's file dialogs: a save dialog of the Windows API Code Pack stand-in.
Imports Microsoft.WindowsAPICodePack.Dialogs

Namespace QuavoFen.IQL.Application
    Public Class McFileDialogs
        Public Function GetSaveFileDialog(ByVal data As Object, ByVal withFormats As Boolean) As CommonFileDialog
            Return New CommonSaveFileDialog()
        End Function
    End Class
End Namespace
