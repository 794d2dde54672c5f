' Stand-in for the extensible file dialog: a user control that adds itself to a Windows Forms
' file dialog (MSDialog). ShowDialog sets the dialog up from the FileDlg properties, lets the
' derived control prepare it (OnPrepareMSDialog), tells of the chosen filter (EventFilterChanged)
' and keeps the chosen file name.
Imports System.Windows.Forms

Namespace QuavoFen.Controls.Common.Cs
    Public Class FileDialogControlBase
        Inherits UserControl

        Public Delegate Sub FilterChangedEventHandler(ByVal sender As IWin32Window, ByVal index As Integer)
        Public Event EventFilterChanged As FilterChangedEventHandler

        Public Property FileDlgCaption As String = ""
        Public Property FileDlgCheckFileExists As Boolean
        Public Property FileDlgDefaultExt As String = ""
        Public Property FileDlgOkCaption As String = ""
        Public Property FileDlgStartLocation As AddonWindowLocation
        Public Property FileDlgType As Win32Types.FileDialogType
        Public Property FileDlgFilter As String = ""
        Public Property FileDlgFilterIndex As Integer = 1
        Public Property FileDlgInitialDirectory As String = ""
        Public Property FileDlgFileName As String = ""

        ''' <summary>The file dialog this control extends (made by ShowDialog).</summary>
        Public Property MSDialog As FileDialog

        Protected Overridable Sub OnPrepareMSDialog()
        End Sub

        Public Overloads Function ShowDialog(Optional ByVal owner As IWin32Window = Nothing) As DialogResult
            If FileDlgType = Win32Types.FileDialogType.FileSave Then
                MSDialog = New SaveFileDialog()
            Else
                MSDialog = New OpenFileDialog()
            End If
            Using MSDialog
                MSDialog.Title = FileDlgCaption
                MSDialog.CheckFileExists = FileDlgCheckFileExists
                MSDialog.DefaultExt = FileDlgDefaultExt
                MSDialog.Filter = FileDlgFilter
                MSDialog.FilterIndex = FileDlgFilterIndex
                MSDialog.InitialDirectory = FileDlgInitialDirectory
                MSDialog.FileName = FileDlgFileName
                OnPrepareMSDialog()
                Dim r As DialogResult = MSDialog.ShowDialog(owner)
                If r = DialogResult.OK Then
                    FileDlgFileName = MSDialog.FileName
                    If MSDialog.FilterIndex <> FileDlgFilterIndex Then
                        FileDlgFilterIndex = MSDialog.FilterIndex
                        RaiseEvent EventFilterChanged(owner, FileDlgFilterIndex)
                    End If
                End If
                Return r
            End Using
        End Function
    End Class
End Namespace
