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

        Public Function ShowDialog(Optional ByVal ownerHandle As Object = Nothing) As DialogResult
            Using d As FileDialog = CreateDialog()
                d.InitialDirectory = InitialDirectory
                d.FileName = DefaultFileName
                d.DefaultExt = DefaultExtension
                If Filters.Count > 0 Then
                    d.Filter = String.Join("|", Filters.Select(Function(f) f.DisplayName & "|" & String.Join(";", f.Extensions.Select(Function(x) "*." & x))))
                    d.FilterIndex = Math.Max(1, SelectedFileTypeIndex)
                End If
                AddHandler d.FileOk, Sub(s, e)
                                         FileName = d.FileName
                                         SelectedFileTypeIndex = d.FilterIndex
                                         RaiseEvent FileOk(Me, e)
                                     End Sub
                Dim r As DialogResult = d.ShowDialog()
                If r = DialogResult.OK Then FileName = d.FileName
                Return r
            End Using
        End Function

        ''' <summary>The file type filters; SelectedFileTypeIndex (1-based) is the one chosen.</summary>
        Public ReadOnly Property Filters As New List(Of CommonFileDialogFilter)
        Public Property SelectedFileTypeIndex As Integer = 1
        ''' <summary>The user chose a file; a handler may cancel (the dialog stays).</summary>
        Public Event FileOk As System.ComponentModel.CancelEventHandler

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
