' Stand-in for the Windows API Code Pack's common file dialog: a Windows Forms file dialog with
' extra controls (check boxes), places, default name and extension.
Imports System.Windows.Forms

Namespace Microsoft.WindowsAPICodePack.Dialogs
    Public MustInherit Class CommonFileDialog
        Implements IDisposable

        Public ReadOnly Property Controls As New List(Of Controls.CommonFileDialogControl)
        Public ReadOnly Property Places As New List(Of String)
        Public Property DefaultExtension As String = ""
        Public Property InitialDirectory As String = ""
        Public Property DefaultFileName As String = ""
        Public Property FileName As String = ""

        Protected MustOverride Function CreateDialog() As FileDialog

        Public Sub AddPlace(ByVal path As String, ByVal location As Microsoft.WindowsAPICodePack.Shell.FileDialogAddPlaceLocation)
            Places.Add(path)
        End Sub

        Public Function ShowDialog() As DialogResult
            Using d As FileDialog = CreateDialog()
                d.InitialDirectory = InitialDirectory
                d.FileName = DefaultFileName
                d.DefaultExt = DefaultExtension
                Dim r As DialogResult = d.ShowDialog()
                If r = DialogResult.OK Then FileName = d.FileName
                Return r
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
