' Reads a zip archive named by FileName, extracts its entries into the system temp folder, then
' loads up to three known files from there: lenses, spatial calibrations and lens calibrations.
' Each file is loaded only if present and is deleted right after loading. Afterwards the add-in is
' told that the lens list changed. The lens step goes through the shared Lenses and LensCals
' accessors in Globals, so an import replaces the application-wide lens list and fills the active
' camera's lens calibrations.
#Region "Imports"

Imports System.IO

Imports Ionic.Zip

Imports QuavoFen.Addins.SCalibration

Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Calibrations
#End Region

Namespace Commands
Public Class Import
    Inherits ExportImport

#Region "Creator/Destructor"
    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        Title = My.Resources.ImportCalibrationsAndLenses
        LoadElseSave = True
    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' Reports only the archive being imported as this command's configuration file.
    ''' </summary>
    Public Overrides ReadOnly Property ConfigFiles() As String()
        Get
            Dim result As String() = {FileName}
            Return result
        End Get
    End Property

#End Region

#Region "Overrides"

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal eva As System.EventArgs)
        If Not String.IsNullOrEmpty(FileName) Then
            Dim strTempPath As String = Path.GetTempPath
            Dim lensPath As String
            Dim calibsPath As String
            Dim lcalibsPath As String
            ' The full path with a trailing separator is the prefix that every extracted entry
            ' must resolve under; without the separator, a sibling folder such as "Temp2" would
            ' also match "Temp".
            Dim basePath As String = Path.GetFullPath(strTempPath)
            If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                basePath &= Path.DirectorySeparatorChar
            End If
            Using zip As ZipFile = ZipFile.Read(FileName)
                Dim e As ZipEntry
                For Each e In zip
                    ' An entry named "..\x.xml" under base "C:\Tmp\" resolves to "C:\x.xml", fails
                    ' the prefix test and is not extracted.
                    Dim targetPath As String = Path.GetFullPath(Path.Combine(basePath, e.FileName))
                    If targetPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then
                        e.Extract(strTempPath, ExtractExistingFileAction.OverwriteSilently)
                    End If
                Next
            End Using
            lensPath = Path.Combine(strTempPath, _lensName)
            calibsPath = Path.Combine(strTempPath, _calsName)
            lcalibsPath = Path.Combine(strTempPath, _lcalsName)
            'open lenses:
            If File.Exists(lensPath) Then
                ' Clearing the list first makes the archive's lenses replace the current ones
                ' instead of merging with them.
                Lenses.RemoveAll()
                Lenses.Open(lensPath)
                File.Delete(lensPath)
            End If
            'open calibrations
            If File.Exists(calibsPath) Then
                ' Calibrations are loaded by running the SCalibration Open command on the
                ' extracted file, so its own loading rules apply.
                Dim openCalibs As SCalibration.Commands.Open = New SCalibration.Commands.Open
                openCalibs.FileName = calibsPath
                openCalibs.Execute()
                openCalibs = Nothing
                File.Delete(calibsPath)
            End If
            'open lensCalibs
            If File.Exists(lcalibsPath) Then
                ' With no camera name, LensCals returns the active camera's list, so lens
                ' calibrations always go to the active camera.
                LensCals.Load(lcalibsPath, False)
                File.Delete(lcalibsPath)
            End If
            ' Runs even if none of the three files was in the archive.
            McSystemSettings.ThisAddin.OnLensListChanged()
        End If
    End Sub
#End Region
End Class
End Namespace
