' Stand-in for the host's QuavoFen.Controls.Common.Vb.Common: time formatting, bitmap resizing and the file dialog of commands.
Imports System.Drawing
Imports System.Windows.Forms

Namespace QuavoFen.Controls.Common.Vb
    Public Module Common
        Public Function FormatTime(ByVal time As DateTime) As String
            Return time.ToString("yyyy-MM-dd HH:mm:ss.fff")
        End Function

        Public Function ResizeBitmap(ByVal bmp As Bitmap, ByVal width As Integer, ByVal height As Integer) As Bitmap
            Return New Bitmap(bmp, width, height)
        End Function

        ''' <summary>
        ''' Asks for a file to open (or save) and returns True with the chosen name and filter; False when cancelled.
        ''' </summary>
        Public Function GetFileName(ByRef fileName As String, ByVal extension As String, ByVal filter As String, ByRef filterIndex As Integer,
                                    ByVal initialDirectory As String, ByVal loadElseSave As Boolean, ByVal app As Object,
                                    ByVal title As String, ByVal settingsKey As String) As Boolean
            Using dlg As FileDialog = If(loadElseSave, CType(New OpenFileDialog With {.CheckFileExists = True}, FileDialog), New SaveFileDialog())
                dlg.FileName = fileName
                dlg.DefaultExt = extension
                dlg.Filter = filter
                dlg.FilterIndex = filterIndex
                dlg.InitialDirectory = initialDirectory
                dlg.Title = title
                If dlg.ShowDialog() <> DialogResult.OK Then Return False
                fileName = dlg.FileName
                filterIndex = dlg.FilterIndex
                Return True
            End Using
        End Function
    End Module
End Namespace
