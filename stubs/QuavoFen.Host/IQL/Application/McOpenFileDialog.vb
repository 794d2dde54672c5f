' Stand-in for the host's open-file dialog: a Windows Forms OpenFileDialog with the host's property names.
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application
    Public Class McOpenFileDialog
        Public Property FileDlgFilter As String = ""
        Public Property FileDlgInitialDirectory As String = ""
        Public Property FileDlgFilterIndex As Integer
        Public Property FileDlgMultiselect As Boolean
        Public Property FileDlgFilenames As String() = New String() {}

        ''' <summary>The per-format option controls (not shown by the stand-in).</summary>
        Public Sub SetFormatControls(ByVal controls As Object)
        End Sub

        Public Function ShowDialog(Optional ByVal owner As IWin32Window = Nothing) As DialogResult
            Using dlg As New OpenFileDialog With {.Filter = FileDlgFilter, .InitialDirectory = FileDlgInitialDirectory, .FilterIndex = FileDlgFilterIndex, .Multiselect = FileDlgMultiselect}
                Dim res As DialogResult = dlg.ShowDialog(owner)
                If res = DialogResult.OK Then FileDlgFilenames = dlg.FileNames
                Return res
            End Using
        End Function
    End Class
End Namespace
