' Stand-in for the host's file dialogs: a save dialog of the Windows API Code Pack stand-in.
Imports Microsoft.WindowsAPICodePack.Dialogs

Namespace QuavoFen.IQL.Application
    Public Class McFileDialogs
        Public Function GetSaveFileDialog(ByVal data As Object, ByVal withFormats As Boolean) As CommonFileDialog
            Dim d As New CommonSaveFileDialog()
            If withFormats Then
                Dim ext As Object = Nothing, names As Object = Nothing
                Dim n As Integer = New QuavoFen.IQL.IO.McStream().GetAllFileFormats(QuavoFen.IQL.IO.mcfmFileMode.mcfmWrite, ext, names)
                For i As Integer = 0 To n - 1
                    d.Filters.Add(New CommonFileDialogFilter(CStr(names(i)), CStr(ext(i))))
                Next
            End If
            Return d
        End Function
        ''' <summary>Whether the file dialogs are the Vista (Code Pack) kind.</summary>
        Public Property VistaEnabled As Boolean = True

        ''' <summary>An open-file dialog (multi-select when asked).</summary>
        Public Function GetOpenFileDialog(ByVal multiSelect As Boolean) As CommonFileDialog
            Return New CommonOpenFileDialog() With {.Multiselect = multiSelect}
        End Function
    End Class
End Namespace
