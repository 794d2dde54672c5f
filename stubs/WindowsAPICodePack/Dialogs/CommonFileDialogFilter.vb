' Stand-in for the Windows API Code Pack's filter of a file dialog: a name and its extensions.
Namespace Microsoft.WindowsAPICodePack.Dialogs
    Public Class CommonFileDialogFilter
        Public Property DisplayName As String = ""
        Public ReadOnly Property Extensions As New List(Of String)

        Public Sub New()
        End Sub

        ''' <summary>A filter of a name and extensions ("*.tif;*.tiff" or "tif,tiff").</summary>
        Public Sub New(ByVal displayName As String, ByVal extensionList As String)
            Me.DisplayName = displayName
            For Each e As String In extensionList.Split(";"c, ","c)
                If e.Trim() <> "" Then Extensions.Add(e.Trim().TrimStart("*"c, "."c))
            Next
        End Sub
    End Class
End Namespace
